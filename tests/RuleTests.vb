' The checks the pages make, and the rules the jobs rest on.
Public Class RefusalTests
    <Fact>
    Public Sub CreateCC_ExpiredCardIsRefusedWithTheGatewayMessage()
        Dim browser As New Browser
        Dim url As String = "CreateCC.aspx?Info=" & Browser.Info("1001", "42", "C1", Browser.Now(), Db.NewRequest(), "0", "", "0", "0", "0")
        browser.Open(url)

        ' An expiry of 1/2020 is in the past, so the gateway refuses the card; the page stays at
        ' 200 and shows the gateway's message in lbMessage.
        Dim reply As PageReply = browser.Post(url, "HostedPaymentsAccountId", Browser.HostedAccount("4111111111111111", 1, 2020), "hdPayMethod", "0")

        Assert.Equal(200, reply.Status)
        Assert.Equal("The card has expired.", reply.Text("lbMessage"))
    End Sub

    <Fact>
    Public Sub CreateCC_ExpiredLinkGoesToTheExpiredResult()
        ' A link time three days old sends CreateCC straight to the expired result on opening;
        ' only six fields are needed for that.
        Dim reply As PageReply = New Browser().Open("CreateCC.aspx?Info=" & Browser.Info("1001", "42", "C1", Date.Now.AddDays(-3).ToString("yyyy-MM-dd HH:mm:ss"), Db.NewRequest(), "0"))

        Assert.Equal(302, reply.Status)
        Assert.StartsWith("C1[!]0[!]", Browser.Result(reply))
    End Sub

    <Fact>
    Public Sub InvoicePayment_DeclinedChargeIsRefusedAndNotRecorded()
        Dim browser As New Browser
        Dim url As String = "InvoicePayment.aspx?Info=" & Browser.Info("1002", "42", "C1", Date.Now.AddDays(1).ToString("yyyy-MM-dd HH:mm:ss"), Db.NewRequest())
        browser.Open(url)
        ' All deposits for the trip are counted, so a recorded charge of any amount would change
        ' it.
        Dim deposits As Integer = CInt(Db.Scalar("select count(*) from Deposit where TripID = 1002"))

        ' 4000000000000002 passes the Luhn check (2 + 4×2 = 10) and has 16 digits, so only the
        ' issuer decline refuses it.
        Dim reply As PageReply = browser.Post(url, "HostedPaymentsAccountId", Browser.HostedAccount("4000000000000002", 12, 2030), "hdPayMethod", "0")

        Assert.Equal(200, reply.Status)
        Assert.Equal("Declined by the issuer.", reply.Text("lblMessage"))
        Assert.Equal(deposits, CInt(Db.Scalar("select count(*) from Deposit where TripID = 1002")))
    End Sub
End Class

' What the pages show and keep on ordinary input that the jobs' tests do not give.
Public Class PageTests
    <Fact>
    Public Sub ContactNameIsShownAsText()
        ' Deleting first lets the insert below run again on a database that kept customer 77.
        Db.Scalar("delete from Customers where CustomerID = 77")
        Db.Scalar("insert into Customers (CustomerID, Name, ContactName, Country) values (77, 'Jones', 'Jones & <Co>', 'USA')")
        For Each sPage As String In New String() {"CreateCC.aspx", "ELROLIACreateCC.aspx"}
            Dim form As PageReply = New Browser().Open(sPage & "?Info=" & Browser.Info("1002", "77", "C1", Browser.Now(), Db.NewRequest(), "0", "", "0", "0", "0"))
            ' The ampersand and angle brackets must reach the page HTML-encoded.
            Assert.Contains("Jones &amp; &lt;Co&gt;", form.Body)
        Next
    End Sub

    <Fact>
    Public Sub ELROLIACreateCC_LinkWithoutTheLaterFieldsShowsTheForm()
        ' Only six fields here, where the other links to these pages carry ten.
        Dim form As PageReply = New Browser().Open("ELROLIACreateCC.aspx?Info=" & Browser.Info("1002", "42", "C1", Browser.Now(), Db.NewRequest(), "0"))
        Assert.Contains("<option selected=""selected"" value=""USA"">United States", form.Body)
    End Sub

    <Fact>
    Public Sub FrenchSpeakingCustomersGetFrenchAndTheirOwnTerms()
        ' The Finally sets both settings to '0' whatever they held before, even when an assertion
        ' fails.
        Db.Scalar("update Settings set Value = '1' where Name in ('IsFullSteamCA', 'IsElmeRenCA')")
        Try
            Dim browser As New Browser With {.Language = "fr-CA"}
            Assert.Equal("Votre moyen de paiement a été ajouté avec succès.", browser.Open("Result.aspx?result=" & ProjectTools.Encrypt("C1[!]1[!]3[!][!]0", False)).Text("lblMessage"))
            Dim form As PageReply = browser.Open("CreateCC.aspx?Info=" & Browser.Info("1001", "42", "C1", Browser.Now(), Db.NewRequest(), "0", "", "0", "0", "0"))
            ' hdTerms must carry the CompanyPolicy setting's value, HTML-decoded as Browser reads
            ' fields.
            Assert.Equal(CStr(Db.Scalar("select Value from Settings where Name = 'CompanyPolicy'")), form.Fields("hdTerms"))
        Finally
            Db.Scalar("update Settings set Value = '0' where Name in ('IsFullSteamCA', 'IsElmeRenCA')")
        End Try
    End Sub
End Class

Public Class RuleTests
    <Fact>
    Public Sub Encryption_WhatOnePageEncryptsTheNextDecrypts()
        Dim sText As String = "C1[!]1[!]3[!]4111tok1111[!]0"
        Assert.Equal(sText, ProjectTools.Decrypt(ProjectTools.Encrypt(sText, False), False))
        ' The AES_ZR output needs "102_" before it to be read back, the form the gateway
        ' parameters take in the log test.
        Assert.Equal(sText, ProjectTools.DecryptParamsDataByAESZR("102_" & ProjectTools.EncryptParamsDataByAES_ZR(sText, "", True), "", True))
        ' Two encryptions of the same text differ, so tests compare decrypted values, never
        ' ciphertexts.
        Assert.NotEqual(ProjectTools.Encrypt(sText, False), ProjectTools.Encrypt(sText, False))
        ' Text that cannot be decrypted, and Nothing, both give an empty string rather than an
        ' exception.
        Assert.Equal("", ProjectTools.Decrypt("00FF", False))
        Assert.Equal("", ProjectTools.Decrypt(Nothing, False))
    End Sub

    <Fact>
    Public Sub CardRules()
        ' Length 11 is kept; every character but the last four becomes X.
        Assert.Equal("XXXXXXX1111", Utils.HideCardNumber("4111XXX1111", -1))
        Assert.Equal(1, Utils.GetPaymentMethodByCardType("American Express"))
        Assert.Equal(1, Utils.GetPaymentMethodByCardType("AMEX"))
        Assert.Equal(2, Utils.GetPaymentMethodByCardType("MasterCard"))
        Assert.Equal(0, Utils.GetPaymentMethodByCardType("Unknown"))
        ' The index counts from zero, so "a", "b", "1" yields "1" at 2; index 9 is past the two
        ' pieces below and gives the default "0".
        Assert.Equal("1", Utils.SplitStringBySeparator("a[[!]]b[[!]]1", "[[!]]", 2, "0"))
        Assert.Equal("0", Utils.SplitStringBySeparator("a[[!]]b", "[[!]]", 9, "0"))
    End Sub
End Class
