' One test a page's job, over HTTP against the site and stand-ins of the README's start command.
Public Class JobTests
    <Fact>
    Public Sub CreateCC_StoresTheCardAndLogsTheChange()
        Dim browser As New Browser
        ' The fields are joined by "[[!]]" and encrypted; 1001 is the trip the asserts below look
        ' up, 42 the customer, C1 the database, and the current time keeps the link from counting
        ' as expired.
        Dim url As String = "CreateCC.aspx?Info=" & Browser.Info("1001", "42", "C1", Browser.Now(), Db.NewRequest(), "0", "", "0", "0", "0")
        Dim form As PageReply = browser.Open(url)
        Assert.True(form.Status = 200, form.Location)
        Assert.Contains("<option selected=""selected"" value=""USA"">United States", form.Body)
        Assert.Contains("Personal", form.Body)

        ' Random.Next(100, 999) gives 100 to 998, so the counts below match only this run's row
        ' even when earlier runs left rows for trip 1001.
        Dim street As String = New Random().Next(100, 999) & " Oak St"
        ' The card is first registered with the hosted fields on port 8091 (CVV 123, expiring
        ' 12/2030); Post then sends the opened form's fields with these replaced or added.
        Dim reply As PageReply = browser.Post(url, "HostedPaymentsAccountId", Browser.HostedAccount("4111111111111111", 12, 2030), "hdPayMethod", "0", "txtCardBilling", street, "Zip", "10001")

        Assert.Equal(302, reply.Status)
        ' Result decrypts the result parameter of the redirect; CreateCC's success starts with C1,
        ' 1 and 3 separated by "[!]".
        Assert.StartsWith("C1[!]1[!]3[!]", Browser.Result(reply))
        ' The stored number keeps four digits at each end with XXX between: 4111111111111111
        ' becomes 4111XXX1111.
        Assert.Equal(1, CInt(Db.Scalar("select count(*) from CustAcctHist where TripID = 1001 and CustomerAcct = '4111XXX1111' and Card_Street = @p0", street)))
        Assert.Equal(1, CInt(Db.Scalar("select count(*) from EventLog where TripID = '1001' and Category = 'GroundPay Charge Info' and ToData like @p0", "%Card_Street = " & street & "%")))
    End Sub

    <Fact>
    Public Sub ELROLIACreateCC_SubmitTokenizesTheEnteredCard()
        Dim browser As New Browser
        Dim url As String = "ELROLIACreateCC.aspx?Info=" & Browser.Info("1002", "42", "C1", Browser.Now(), Db.NewRequest(), "0", "", "0", "0", "0")
        browser.Open(url)
        Dim logFile As New IO.FileInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "src", "App_Data", "site.log"))
        ' Only what the site writes after this length is read below; a log not yet created starts
        ' at 0.
        Dim logStart As Long = If(logFile.Exists, logFile.Length, 0)

        ' No HostedPaymentsAccountId is sent here; the spaced number, CVV and expiry go as typed
        ' form fields.
        Dim reply As PageReply = browser.Post(url, "btnSubmit", "Save", "hdPayMethod", "0", "txtCardNumber", "5555 5555 5555 4444", "txtCVV", "321",
                                              "ddlHostedExpirationMonth", "06", "ddlHostedExpirationYear", "2031", "NameOnAccount", "John Roe", "txtCardBilling", "9 Pine Rd", "Zip", "02110")

        Assert.Equal(302, reply.Status)
        Assert.StartsWith("C1[!]1[!]2[!]", Browser.Result(reply))
        Assert.Equal("John Roe", Db.Scalar("select AcctName from CustAcctHist where TripID = 1002 and CustomerAcct = '5555XXX4444'"))
        ' What the site logged of it keeps no card number, not even encrypted.
        Dim sLog As String
        ' FileShare.ReadWrite lets the file open while the site still holds it for writing.
        Using stream As New IO.FileStream(logFile.FullName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            stream.Position = logStart
            sLog = New IO.StreamReader(stream).ReadToEnd()
        End Using
        ' Each "102_" followed by upper-case hex is a gateway parameter as logged; decrypting it
        ' shows whether the spaceless card number went into it.
        For Each logged As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(sLog, "102_[0-9A-F]+")
            Assert.DoesNotContain("5555555555554444", ProjectTools.DecryptParamsDataByAESZR(logged.Value, "", True))
        Next
    End Sub

    <Fact>
    Public Sub UpdateCC_ShowsTheStoredCardAndUpdatesIt()
        Dim browser As New Browser
        ' The guid part makes the token unique so the row can be found again; it begins 4111 and
        ' ends 1111 like the masked number stored with it.
        Dim token As String = "4111upd-" & Guid.NewGuid().ToString("N").Substring(0, 8) & "1111"
        Db.Scalar("insert into CustAcctHist (CustomerID, TripID, AcctName, CustomerAcct, Card_ExpDt, Card_Street, Card_Zip, PayMethod, Token, GroundPay_CountryCode, Card_Type, Card_Default) values (42, 0, 'Jane Doe', '4111XXX1111', '2028-05-31', '1 Elm St', '02110', 3, @p0, 'USA', 'Personal', 0)", token)
        Dim key As Object = Db.Scalar("select AcctHistKey from CustAcctHist where Token = @p0", token)
        ' UpdateCC's link has six fields in another order: database first, customer 42 third, then
        ' the token.
        Dim url As String = "UpdateCC.aspx?Info=" & Browser.Info("C1", "1", "42", token, "0", "0")
        Dim form As PageReply = browser.Open(url)
        Assert.Contains("4111XXX1111", form.Body)
        Assert.Contains("<option selected=""selected"" value=""05"">", form.Body)
        Assert.Contains("<option selected=""selected"" value=""2028"">", form.Body)

        Dim reply As PageReply = browser.Post(url, "btnSubmit", "Save", "ddlHostedExpirationMonth", "09", "ddlHostedExpirationYear", "2032", "NameOnAccount", "Jane Q Doe", "txtCardBilling", "7 Birch Ln")

        Assert.Equal(302, reply.Status)
        Assert.StartsWith("C1[!]4", Browser.Result(reply))
        Assert.Equal("Jane Q Doe", Db.Scalar("select AcctName from CustAcctHist where AcctHistKey = @p0", key))
        ' September 2032 is stored as its last day, 2032-09-30, the same form as the seeded
        ' 2028-05-31.
        Assert.Equal(New Date(2032, 9, 30), CDate(Db.Scalar("select Card_ExpDt from CustAcctHist where AcctHistKey = @p0", key)))
        ' Post starts from the fields of the page last opened, so Cancel is sent with the original
        ' form's values, not those of the save just made.
        Assert.Equal("/blank.aspx", browser.Post(url, "Button1", "Cancel").Location)
    End Sub

    <Fact>
    Public Sub InvoicePayment_ChargesTheTotalAndRecordsTheDeposit()
        Dim browser As New Browser
        ' A link time one day ahead keeps the link valid; this one has five fields.
        Dim url As String = "InvoicePayment.aspx?Info=" & Browser.Info("1002", "42", "C1", Date.Now.AddDays(1).ToString("yyyy-MM-dd HH:mm:ss"), Db.NewRequest())
        Assert.Contains("Total: $ 80", browser.Open(url).Body)

        ' Counting before the charge lets the check hold whatever earlier runs deposited.
        Dim deposits As Integer = CInt(Db.Scalar("select count(*) from Deposit where TripID = 1002 and Amount = 80"))
        Dim reply As PageReply = browser.Post(url, "HostedPaymentsAccountId", Browser.HostedAccount("4111111111111111", 12, 2030), "hdPayMethod", "0")

        Assert.Equal(302, reply.Status)
        Assert.StartsWith("C1[!]5[!]3", Browser.Result(reply))
        Assert.Equal(deposits + 1, CInt(Db.Scalar("select count(*) from Deposit where TripID = 1002 and Amount = 80")))
        Assert.Equal("Paid", Db.Scalar("select Status from GroundPayAccountsReceivable where TripID = 1002"))
        Assert.StartsWith("Deposit: 80.00", CStr(Db.Scalar("select ToData from EventLog where TripID = '1002' and Category = 'Down Payment'")))
    End Sub

    <Fact>
    Public Sub Result_ShowsTheOutcomeOfTheEncryptedParameter()
        ' Encrypt with False is the form Browser.Result decrypts; this value matches how
        ' CreateCC's successful save begins.
        Dim success As PageReply = New Browser().Open("Result.aspx?result=" & ProjectTools.Encrypt("C1[!]1[!]3[!][!]0", False))
        Assert.Equal("Your payment method has been successfully added.", success.Text("lblMessage"))
        Assert.Contains("src=""http://127.0.0.1:8091/ws/CompanyLogos/companyLogoL.jpg""", success.Body)

        Assert.Equal("This request has expired.", New Browser().Open("Result.aspx?result=" & ProjectTools.Encrypt("C1[!]0", False)).Text("lblMessage"))
    End Sub
End Class
