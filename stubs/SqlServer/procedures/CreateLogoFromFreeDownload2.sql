-- params: @CompanyName, @CompanyAddress, @CompanyAddress2, @CompanyCity, @CompanyState, @CompanyPhone, @CompanyFax, @CompanyEmail, @CompanyURL, @CompanyZip, @DisplayCompanyName, @DisplayCompanyAddress, @DisplayCompanyAddress2, @DisplayCompanyCity, @DisplayCompanyState, @DisplayCompanyZip, @DisplayCompanyPhone, @DisplayCompanyFax, @DisplayCompanyEmail, @RegistrationKey, @AdminFirstName, @AdminLastName
-- A new Logos row for a free download; returns its Company_ID.
INSERT INTO Logos ([Company Name], [Company Address], [Company Address2], [Company City], [Company State],
    [Company Phone], [Company Fax], [Company Email], [Company URL], [Company Zip], DisplayCompanyName,
    DisplayCompanyAddress, DisplayCompanyAddress2, DisplayCompanyCity, DisplayCompanyState, DisplayCompanyZip,
    DisplayCompanyPhone, DisplayCompanyFax, DisplayCompanyEmail, RegistrationKey, AdminFirstName, AdminLastName)
VALUES (@CompanyName, @CompanyAddress, @CompanyAddress2, @CompanyCity, @CompanyState, @CompanyPhone, @CompanyFax,
    @CompanyEmail, @CompanyURL, @CompanyZip, @DisplayCompanyName, @DisplayCompanyAddress, @DisplayCompanyAddress2,
    @DisplayCompanyCity, @DisplayCompanyState, @DisplayCompanyZip, @DisplayCompanyPhone, @DisplayCompanyFax,
    @DisplayCompanyEmail, @RegistrationKey, @AdminFirstName, @AdminLastName);
SELECT last_insert_rowid() AS Company_ID;
