' The rules and error paths the jobs rest on.
Imports System.Windows.Forms

<TestFixture, Order(1), Apartment(Threading.ApartmentState.STA)>
Public Class RulesTests
    <Test>
    Public Sub RC4_MatchesTheKnownVectorAndRoundTrips()
        Dim oCrypt As New RC4Crypt
        ' Encrypt returns uppercase hex, two digits per byte, so the nine characters of
        ' "Plaintext" give 18 digits. Decrypt takes that hex back to the text.
        Assert.AreEqual("BBF316E8D940AF0AD3", oCrypt.RC4("Plaintext", "Key", RC4Crypt.RC4EncryptOptions.Encrypt))
        Assert.AreEqual("Plaintext", oCrypt.RC4("BBF316E8D940AF0AD3", "Key", RC4Crypt.RC4EncryptOptions.Decrypt))
        ' Input that is not hex decrypts to an empty string instead of throwing.
        Assert.AreEqual("", oCrypt.RC4("not hex!", "Key", RC4Crypt.RC4EncryptOptions.Decrypt))
    End Sub

    <Test>
    Public Sub ValidateForm_MarksMissingAndInvalidFields()
        ForgetRegistration()
        Using f As New Register
            f.Show()
            ' Moves to the Register page while every field is still empty.
            f.SelectTab(1)
            Assert.IsFalse(f.ValidateForm())
            For Each oLabel As Label In {Member(f, "lblCompanyNameError"), Member(f, "lblAddress1Error"), Member(f, "lblCityError"), Member(f, "lblStateError"), Member(f, "lblZipError"),
                                         Member(f, "lblPhoneError"), Member(f, "lblFaxError"), Member(f, "lblEmailError"), Member(f, "lblHttpError"), Member(f, "lblFranchiseError"),
                                         Member(f, "lblFirstNameError"), Member(f, "lblLastNameError")}
                Assert.AreEqual("* (Missing)", oLabel.Text, oLabel.Name)
            Next
            Assert.IsTrue(Member(f, "lblWarning").Visible)
            ' Each of these four values is present but breaks a rule, so its label turns from
            ' Missing to Invalid. For example, the phone starts with 1 and the email has no dot
            ' after the @.
            Member(f, "tbCompanyName").Text = "Acme"
            Member(f, "tbFirstName").Text = "Al"
            Member(f, "tbPhone").Text = "1234567890"
            Member(f, "tbEmail").Text = "al@acme"
            Assert.IsFalse(f.ValidateForm())
            For Each oLabel As Label In {Member(f, "lblCompanyNameError"), Member(f, "lblFirstNameError"), Member(f, "lblPhoneError"), Member(f, "lblEmailError")}
                Assert.AreEqual("* (Invalid)", oLabel.Text, oLabel.Name)
            Next
        End Using
    End Sub

    <Test>
    Public Sub PhoneAndEmailRules()
        Using f As New Register
            Assert.IsTrue(f.isValidPhone("5551234567"))
            Assert.IsFalse(f.isValidPhone("1551234567"), "starts with 1")
            Assert.IsFalse(f.isValidPhone("5555555555"), "one digit throughout")
            Assert.IsTrue(f.isValidPhone("(555) 123-4567"), "the (123) 456-7890 form")
            Assert.IsTrue(f.isValidEmail("ann.lake@mail.lakeside.com"))
            ' A bracketed address literal is accepted in place of a domain name.
            Assert.IsTrue(f.isValidEmail("ann@[10.0.0.1]"))
            Assert.IsFalse(f.isValidEmail("ann@lakeside"))
            Assert.IsFalse(f.isValidEmail("ann lake@lakeside.com"))
        End Using
    End Sub

    <Test>
    Public Sub DatabaseNameAndCode()
        Using f As New Register
            ' The name is ProGoldSQL_ followed by the ID padded to six digits, so 42 gives 000042.
            Assert.AreEqual("ProGoldSQL_000042", f.CreateDatabaseName(42))
            Dim sCode As String = f.CreateDatabaseCode("ProGoldSQL_000042")
            ' The code is the RC4 encryption of the numeric part of the name. An empty name gives
            ' an empty code.
            Assert.AreEqual("000042", New RC4Crypt().RC4(sCode, "<DATABASE_CODE_KEY>", RC4Crypt.RC4EncryptOptions.Decrypt))
            Assert.AreEqual("", f.CreateDatabaseCode(""))
        End Using
    End Sub

    <Test>
    Public Sub FixSQL_QuotesTextAndGivesNullForNothing()
        Dim oSQL As New SQL(False)
        ' Text is wrapped in the given quote, with each inner quote doubled. Empty text and DBNull
        ' become an unquoted NULL, a third argument replaces Nothing, and numbers stay unquoted.
        Assert.AreEqual("'O''Brien'", oSQL.FixSQL("O'Brien", "'"))
        Assert.AreEqual("NULL", oSQL.FixSQL("", "'"))
        Assert.AreEqual("NULL", oSQL.FixSQL(DBNull.Value, "'"))
        Assert.AreEqual("'n/a'", oSQL.FixSQL(Nothing, "'", "n/a"))
        Assert.AreEqual("42", oSQL.FixSQL(42))
    End Sub

    <Test>
    Public Sub SQL_HandsBackTheErrorOfAFailedStatement()
        Dim oSQL As New SQL(False)
        Dim exError As Exception = Nothing
        Assert.IsTrue(oSQL.OpenVMLConnection)
        ' A failing statement returns False and hands its exception back through the ByRef
        ' argument instead of throwing.
        Assert.IsFalse(oSQL.Execute("Insert into NoSuchTable Values(1)", exError))
        Assert.IsNotNull(exError)
        oSQL.CloseConnection()
    End Sub

    <Test>
    Public Sub SQL_ReadsTheOfficeSettingsWhileItsConnectionIsOpen()
        Dim oKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\Belbevik Systems\ProGoldE\DataPath")
        ' The DataPath values are written after New SQL(True) but before OpenPGConnection, so they
        ' are read when the connection opens. The parameters come back in the order server, user,
        ' password, database.
        Dim oSQL As New SQL(True)
        Try
            For Each sName As String In {"Server=127.0.0.1,1433", "Database=Progress", "UserID=BelbevikClients", "Password=<password>"}
                oKey.SetValue(sName.Split("="c)(0), sName.Split("="c)(1))
            Next
            Assert.IsTrue(oSQL.OpenPGConnection)
            Assert.AreEqual("127.0.0.1,1433|BelbevikClients|<password>|Progress", oSQL.GetPGConnectionParams)
        Finally
            oSQL.CloseConnection()
            ' Deleting the whole tree in Finally removes the test key even when an assertion
            ' fails.
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\Belbevik Systems")
        End Try
    End Sub

    <Test>
    Public Sub WebChecker_ReturnsThePage()
        Assert.AreEqual("127.0.0.1", New WebChecker().AttemptConnect("support.example/whois.aspx"))
    End Sub

    <Test>
    Public Sub ParamCypher_EncryptsTheEscapedParametersWithTheirExpiry()
        Dim oCypher As New ParamCypher
        oCypher.AddParam("Company ID", "1001&2")
        ' Names and values are URL-escaped, so "&" becomes %26 and cannot split a parameter. The
        ' expiry is appended last as expires=yyyyMMdd.
        Dim sValue As String = oCypher.EncryptParams(#1/31/2027#)
        Assert.That(sValue, Does.Match("^[0-9A-F]+$"))
        Assert.AreEqual("Company%20ID=1001%262&expires=20270131", New RC4Crypt().RC4(sValue, "<PARAM_CYPHER_KEY>", RC4Crypt.RC4EncryptOptions.Decrypt))
    End Sub

    <Test>
    Public Sub Download_TriesThreeTimesWhenTheLoginIsRefused()
        Using f As New InstallProgress With {.oFootPrints = New FootPrints}, oAnswer As New DialogAnswerer
            Dim oFTP As New FTP(Of InstallProgress)("127.0.0.1", ".", "progold", "wrong", 21, True, "Download File", "File: ", f)
            ' Download_File returns False after three refused logins. DialogAnswerer records each
            ' dialog as its message followed by its button text: two plain errors, then the final
            ' retry error.
            Assert.IsFalse(f.Download_File(oFTP, "ProGoldInstallFiles", IO.Path.GetTempPath, "ProGoldi2InstallB.exe", "refused.exe"))
            Assert.AreEqual({"FTP Error OK", "FTP Error OK", "FTP Retry Error OK"}, oAnswer.Seen.ToArray)
        End Using
    End Sub

    <Test>
    Public Sub InstallMenu_RefusesAWrongSupportCode()
        Using f As New InstallMenu
            f.Show()
            ' Each code differs from the accepted one: one is shorter, one has extra letters, and
            ' one has changed letters. None of them may make the Install item available.
            For Each sCode As String In {"belbevi", "belbevikXY", "belbevaxC"}
                Member(f, "mitbCode").Text = sCode
                CallMember(Member(f, "mitbCode").TextBox, "OnKeyUp", New KeyEventArgs(Keys.Enter))
                Assert.IsFalse(Member(f, "InstallToolStripMenuItem").Available, sCode)
            Next
        End Using
    End Sub
End Class
