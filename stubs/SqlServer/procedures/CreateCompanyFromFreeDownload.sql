-- params: @CompanyName, @StreetAddr1, @StreetAddr2, @City, @State, @Zip, @CompanyPhone, @CompanyFax, @CompanyFullName, @EMail, @WebAddress, @CompanySyncID, @FranchiseID
-- A new SupportCenter company for a free download; returns its Company_ID.
INSERT INTO Companies (CompanyName, StreetAddr1, StreetAddr2, City, State, Zip, CompanyPhone, CompanyFax,
    CompanyFullName, EMail, WebAddress, CompanySyncID, FranchiseID)
VALUES (@CompanyName, @StreetAddr1, @StreetAddr2, @City, @State, @Zip, @CompanyPhone, @CompanyFax,
    @CompanyFullName, @EMail, @WebAddress, @CompanySyncID, @FranchiseID);
SELECT last_insert_rowid() AS Company_ID;
