' Loads a saved payment card for editing on the first request, then on Save sends the edited
' fields to a tokenization service, records them through the local services and redirects to
' Result.aspx. On first load the query-string value "Info" is decrypted by one of two schemes,
' chosen by its prefix, and split on "[[!]]" into customer code, record type, customer id, token,
' caller kind, trip id and card type. These go into hidden fields, and the record type picks which
' service loads the card. KeepRecordKeys saves the keys to ViewState and RestoreRecordKeys puts
' them back on every postback, so btnSubmit_Click depends on a successful first load. hdLanguage
' must be set before LoadGroundPayCA runs, because GetText reads it to choose English or French;
' isWebType decides how rediectToResultPage encrypts the result.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports log4net
Imports System.Reflection
Imports System.Web
Imports System.Web.Security
Imports System.Configuration
Imports System.Web.UI.HtmlControls
Imports Newtonsoft.Json


Partial Public Class UpdateCC
    Inherits StringResourcePage

    ''' <summary>
    ''' Shared logger named after this page type; every catch block in the class writes to it and
    ''' then swallows the exception.
    ''' </summary>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' On the first request this fills the form from the query string; on a postback it only
    ''' restores the record keys. An exception is logged and the page renders with whatever had
    ''' already been set.
    ''' </summary>
    Private Sub UpdateCC_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Functions.SetVersionLable(lbVersion)
            If Not IsPostBack Then
                ' The lists are filled before the card is read so that setting SelectedValue from
                ' the card's expiry can find a matching item.
                LoadDataExpirationMonth()
                LoadDataExpirationYear()
                ' The query-string lookup ignores case, so this is the same key that is read just
                ' below; a missing value ends with result 0.
                If (Request.QueryString("info") Is Nothing) Then
                    rediectToResultPage(0)
                    Exit Sub
                End If
                Dim sData As String = Request.QueryString("Info")
                log.Info("sDataEN: " & sData)
                Dim sDataDecrypt As String = ""
                ' "0" is the non-web default; it becomes "3" for the prefixed form and "1" or "2"
                ' from element 4 of the decrypted data.
                isWebType.Value = "0"
                ' The "102_" prefix selects the AES decryption and marks the caller as web type 3;
                ' any other value goes through ProjectTools.Decrypt.
                If Not String.IsNullOrEmpty(sData) AndAlso sData.StartsWith("102_") Then
                    sDataDecrypt = ProjectTools.DecryptParamsDataByAESZR(sData, "", True)
                    isWebType.Value = "3"

                    ' When the ShowCardTypeDefault setting is absent it counts as "0", which hides
                    ' the set-default checkbox.
                    If Utils.GetConfigKey("ShowCardTypeDefault", "0") = "0" Then
                        divSetDefault.Style.Add("display", "none")
                    End If
                Else
                    sDataDecrypt = ProjectTools.Decrypt(sData, False)
                End If
                Dim sArr() As String
                ' VB Split on an empty string returns one element, which fails the Length > 1 test
                ' and leads to the result-0 redirect below.
                sArr = Split(sDataDecrypt, "[[!]]")
                'Cust code, type, cust id, token
                If sArr.Length > 1 Then
                    ' The token is encrypted again before it is stored in a hidden field; the
                    ' loads and updates decrypt it, while the UpdateToken parameter in
                    ' btnSubmit_Click sends this stored form.
                    hdCustCode.Value = sArr(0)
                    hdType.Value = sArr(1)
                    hdCustomerID.Value = sArr(2)
                    hdtoken.Value = ProjectTools.Encrypt(sArr(3), False)
                    ' Element 4 overrides web type 3 from the prefix only when it is "1" or "2";
                    ' any other value leaves the earlier setting.
                    If sArr.Length > 4 Then
                        If sArr(4) = "1" Or sArr(4) = "2" Then
                            isWebType.Value = sArr(4)
                            If Utils.GetConfigKey("ShowCardTypeDefault", "0") = "0" Then
                                divSetDefault.Style.Add("display", "none")
                            End If
                        End If
                    End If
                    ' Card type at position 10 is only a fallback, used when the loaded card has
                    ' no Card_type of its own.
                    If sArr.Length > 10 Then
                        hdCardType.Value = sArr(10)
                    End If
                    If sArr.Length > 5 Then
                        ' Trip id; record type 7 needs it, both for loading here and for saving on
                        ' submit.
                        hdTripID.Value = sArr(5)
                    End If


                    Dim strConnect As String
                    ' The same customer-code lookup is repeated in btnSubmit_Click after the keys
                    ' are restored.
                    strConnect = Functions.GetConnectStringByCustCode(hdCustCode.Value)
                    ' LoadGroundPayCA sets hdIsCA again below, forcing "0" when isWebType is "0".
                    If Functions.IsFullSteamCA(strConnect) Then
                        hdIsCA.Value = "1"
                    Else
                        hdIsCA.Value = "0"
                    End If

                    ' For CA the selectedLanguageTag cookie wins when it is non-empty, otherwise
                    ' the browser language is used; non-CA is always en-US. This has to happen
                    ' before LoadGroundPayCA, whose labels come from GetText.
                    Dim langCookie As HttpCookie = Request.Cookies("selectedLanguageTag")
                    If hdIsCA.Value = "1" Then 'CA
                        If langCookie IsNot Nothing AndAlso Not String.IsNullOrEmpty(langCookie.Value) Then
                            hdLanguage.Value = langCookie.Value
                        Else
                            hdLanguage.Value = GetLanguageTag(strConnect)
                        End If
                    Else
                        hdLanguage.Value = "en-US"
                    End If

                    Dim card As CustAcctHist = Nothing
                    Dim isFullSteamCA As Boolean = False
                    ' VB string comparison treats Nothing as empty, so this is true only for a
                    ' non-empty connection string.
                    If strConnect > "" Then
                        ' isFullSteamCA stays False for web type "0", so the headings below stay
                        ' English for that caller.
                        If isWebType.Value <> 0 Then
                            isFullSteamCA = Functions.IsFullSteamCA(strConnect)
                        End If

                        LoadGroundPayCA(strConnect)

                        ' The connection string is kept encrypted in session state.
                        Session("sConnectString") = ProjectTools.Encrypt(strConnect, False)
                    End If
                    ' The record type picks the card source and the heading: 1 and 6 by customer
                    ' and token, 3 by company, 4 from the decrypted parameter itself, 5 from the
                    ' web default booking, 7 from a trip, and any other value, including 2, from
                    ' the billing-account card holder.
                    If hdType.Value = "1" Or hdType.Value = "6" Then
                        card = CustAcctHistService.GetCustAcctHist(hdCustomerID.Value, ProjectTools.Decrypt(hdtoken.Value, False), strConnect)
                        If isFullSteamCA = False Then
                            divContactName.InnerText = "Contact Name: " & CustomerService.GetNameByCustomerID(hdCustomerID.Value, strConnect)
                        Else
                            divContactName.InnerText = GetText("Contact Name: ", "Nom du contact:") & CustomerService.GetNameByCustomerID(hdCustomerID.Value, strConnect)
                        End If
                    ElseIf hdType.Value = "3" Then
                        If isFullSteamCA = False Then
                            ' The company heading shows the id itself, not a looked-up name.
                            divContactName.InnerText = "Company:" & vbCrLf & hdCustomerID.Value
                        Else
                            divContactName.InnerText = GetText("Company: ", "Entreprise:") & vbCrLf & hdCustomerID.Value
                        End If
                        card = CustAcctHistService.GetCustAcctHistByCompany(hdCustomerID.Value, ProjectTools.Decrypt(hdtoken.Value, False), strConnect)
                        divSetDefault.Style.Add("display", "none")
                    ElseIf hdType.Value = "4" Then ' (Web) Manage credit cards
                        If hdCustomerID.Value > "" Then
                            If isFullSteamCA = False Then
                                divContactName.InnerText = "Contact Name: " & CustomerService.GetNameByCustomerID(hdCustomerID.Value, strConnect)
                            Else
                                divContactName.InnerText = GetText("Contact Name: ", "Nom du contact:") & CustomerService.GetNameByCustomerID(hdCustomerID.Value, strConnect)
                            End If

                            divSetDefault.Style.Add("display", "none")
                        End If
                        ' For type 4 the whole decrypted string is handed to Utils.GetCardInfo, so
                        ' its later positions follow that method's layout.
                        card = Utils.GetCardInfo(sDataDecrypt)
                    ElseIf hdType.Value = "5" Then
                        If hdCustomerID.Value > "" Then
                            If isFullSteamCA = False Then
                                divContactName.InnerText = "Contact Name: " & CustomerService.GetNameByCustomerID(hdCustomerID.Value, strConnect)
                            Else
                                divContactName.InnerText = GetText("Contact Name: ", "Nom du contact:") & CustomerService.GetNameByCustomerID(hdCustomerID.Value, strConnect)
                            End If

                            divSetDefault.Style.Add("display", "none")
                        End If
                        card = Utils.GetCardInfoFromWebDefaultBooking(hdCustomerID.Value, strConnect)
                    ElseIf hdType.Value = "7" Then
                        ' Both ids must be non-empty; otherwise card stays Nothing and the page
                        ' redirects with result 0.
                        If hdCustomerID.Value > "" And hdTripID.Value > "" Then
                            If isFullSteamCA = False Then
                                divContactName.InnerText = "Contact Name: " & CustomerService.GetNameByCustomerID(hdCustomerID.Value, strConnect)
                            Else
                                divContactName.InnerText = GetText("Contact Name: ", "Nom du contact:") & CustomerService.GetNameByCustomerID(hdCustomerID.Value, strConnect)
                            End If
                            card = CustAcctHistService.GetCardInfoByTripID(hdCustomerID.Value, hdTripID.Value, strConnect)
                        End If

                    Else
                        card = CreditCardHolderUsedForBillingAccountService.GetCreditCardHolderUsedForBillingAccount(hdCustomerID.Value, ProjectTools.Decrypt(hdtoken.Value, False), strConnect)
                        If isFullSteamCA = False Then
                            divContactName.InnerText = "Billing Account:" & vbCrLf & hdCustomerID.Value
                        Else
                            divContactName.InnerText = GetText("Billing Account:", "Compte de facturation:") & vbCrLf & hdCustomerID.Value
                        End If
                        divSetDefault.Style.Add("display", "none")
                    End If
                    Dim strCountry, sCardType, sURLIV, sHideCaptcha As String
                    strCountry = ""
                    sCardType = ""
                    If card IsNot Nothing Then
                        txtCardNumber.InnerHtml = card.CustomerAcct
                        NameOnAccount.Value = card.AcctName

                        ' The month is formatted "00" to match the list values "01" to "12". On
                        ' this first load a year outside the current year plus 30 selects nothing,
                        ' so the list shows its first year.
                        Dim dExpireDate As Date = card.Card_ExpDt
                        ddlHostedExpirationMonth.SelectedValue = dExpireDate.Month.ToString("00")
                        ddlHostedExpirationYear.SelectedValue = dExpireDate.Year
                        txtCardBilling.Text = card.Card_Street
                        Zip.Text = card.Card_zip
                        ' The history key is what UpdateAcctHist uses on submit for record types
                        ' other than 2, 5 and 7.
                        hdAccthistKey.Value = card.AcctHistKey
                        LoadImageForCC(card.PayMethod)
                        strCountry = card.GroundPay_CountryCode
                        If card.Card_type > "" Then
                            sCardType = card.Card_type
                        Else
                            sCardType = hdCardType.Value
                        End If
                        ' The checkbox mirrors the card's stored default flag; on Save its state
                        ' is sent to the update services and to the result parameter.
                        If card.Card_Default = True Then
                            chkSetDefault.Checked = True
                        Else
                            chkSetDefault.Checked = False
                        End If
                        hdPaymethodSelected.Value = card.PayMethod
                        ' Keys reach ViewState only once a card has been found, and postbacks
                        ' restore them from there.
                        KeepRecordKeys()
                    Else
                        ' The redirect passes False for ending the response, so the rest of this
                        ' block still runs.
                        rediectToResultPage(0)
                    End If

                    ' The logo URL comes from the web service URL: the whole string is lowercased,
                    ' "service.svc" is removed and the image path is appended, so "x/Service.svc"
                    ' becomes "x/CompanyLogos/companyLogoL.jpg".
                    sURLIV = Functions.GetILiveryWebServiceURL(hdCustCode.Value, ConfigurationManager.ConnectionStrings("sqlConnectionStringELROLIA").ConnectionString)
                    If sURLIV > "" Then
                        sURLIV = sURLIV.ToLower.Replace("service.svc", "") & "CompanyLogos/companyLogoL.jpg"
                        companyLogo.Src = sURLIV
                    End If
                    ' The flag passed to LoadCountryList is 1 when the card had its own country
                    ' and 0 when the configured default country is used instead.
                    Dim iHasDefault As Integer = 1

                    If strCountry = "" Then
                        strCountry = Functions.GetDefaultCountry(strConnect)
                        iHasDefault = 0
                    End If
                    Functions.LoadCountryList(strConnect, ddlCountry, strCountry, iHasDefault)
                    ' The save-as list is preselected with the card's type, or with the fallback
                    ' from position 10.
                    Functions.GetCardTypeSaveAs(strConnect, ddlSaveAs, sCardType)
                    ' A value of "1" hides the CAPTCHA; web callers are forced to "0", so for them
                    ' only Utils.IsCaptchaEnabled decides.
                    sHideCaptcha = Functions.GetHideCaptcha(strConnect)
                    If isWebType.Value <> "0" Then
                        sHideCaptcha = "0"
                    End If
                    If Utils.IsCaptchaEnabled And sHideCaptcha <> "1" Then
                        isShowCaptcha.Value = "1"
                    End If
                    ' The asterisks mark street and zip as required when the connection's settings
                    ' enforce them.
                    If Functions.GetEnforceEnteringStreetAddressAndZIP(strConnect) Then
                        starStreet.InnerText = "*"
                        starZip.InnerText = "*"
                    Else
                        starStreet.InnerText = ""
                        starZip.InnerText = ""
                    End If

                Else
                    ' Fewer than two parts in the decrypted data ends with result 0.
                    rediectToResultPage(0)
                    Exit Sub
                End If


            Else
                ' On postback the hidden fields are reloaded from ViewState, so Save works with
                ' the keys from the first load rather than the values the browser posted back.
                RestoreRecordKeys()
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The array order must match the indices 0 to 5 that RestoreRecordKeys reads.
    ''' </summary>
    Private Sub KeepRecordKeys()
        ViewState("RecordKeys") = New String() {hdCustCode.Value, hdType.Value, hdCustomerID.Value, hdtoken.Value, hdTripID.Value, hdAccthistKey.Value}
    End Sub

    ''' <summary>
    ''' A missing or short array gives six empty keys, and If() turns a Nothing element into an
    ''' empty string, so Save then runs with an empty customer code.
    ''' </summary>
    Private Sub RestoreRecordKeys()
        Dim keys() As String = TryCast(ViewState("RecordKeys"), String())
        If keys Is Nothing OrElse keys.Length < 6 Then keys = New String() {"", "", "", "", "", ""}
        hdCustCode.Value = If(keys(0), "")
        hdType.Value = If(keys(1), "")
        hdCustomerID.Value = If(keys(2), "")
        hdtoken.Value = If(keys(3), "")
        hdTripID.Value = If(keys(4), "")
        hdAccthistKey.Value = If(keys(5), "")
    End Sub
    ''' <summary>
    ''' Twelve items whose text and value are both "01" to "12", the format that the load and save
    ''' code expects.
    ''' </summary>
    Private Sub LoadDataExpirationMonth()
        Try

            ddlHostedExpirationMonth.Items.Clear()
            Dim i As Integer
            For i = 1 To 12
                ddlHostedExpirationMonth.Items.Add(New ListItem(i.ToString("00"), i.ToString("00")))
            Next
        Catch ex As Exception
            log.Error(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Thirty-one items, from the current year Y through Y+30, with the plain year as both text and
    ''' value.
    ''' </summary>
    Private Sub LoadDataExpirationYear()
        Try

            ddlHostedExpirationYear.Items.Clear()
            Dim i As Integer
            For i = DateTime.Now.Year To DateTime.Now().Year + 30
                ddlHostedExpirationYear.Items.Add(New ListItem(i.ToString(), i.ToString()))
            Next

        Catch ex As Exception
            log.Error(ex)

        End Try
    End Sub

    ''' <summary>
    ''' When no sParam is given it builds "code[!]result[!]paymethod[!]token[!]", so customer "C1"
    ''' with result 0 gives "C1[!]0[!]0[!][!]". Web types 2 and 3 get AES encryption with the "102_"
    ''' prefix that the load checks; type 1 and any other value get ProjectTools.Encrypt. Because
    ''' the redirect does not end the response, the caller's code keeps running.
    ''' </summary>
    Private Sub rediectToResultPage(ByVal result As Integer, Optional ByVal iPaymentMethod As Integer = 0, Optional ByVal sToken As String = "", Optional ByVal sParam As String = "")
        If sParam = "" Then
            sParam = "{0}[!]{1}[!]{2}[!]{3}[!]"
            sParam = String.Format(sParam, hdCustCode.Value, result, iPaymentMethod, sToken)
        End If
        If isWebType.Value = "1" Or isWebType.Value = "2" Or isWebType.Value = "3" Then
            If isWebType.Value = "2" Or isWebType.Value = "3" Then
                sParam = "102_" & ProjectTools.EncryptParamsDataByAES_ZR(sParam, "", True)
                Response.Redirect(String.Format("Result.aspx?result={0}", sParam), False)
            Else
                Response.Redirect(String.Format("Result.aspx?result={0}", ProjectTools.Encrypt(sParam, False)), False)
            End If
        Else
            Response.Redirect(String.Format("Result.aspx?result={0}", ProjectTools.Encrypt(sParam, False)), False)
        End If
    End Sub


    ''' <summary>
    ''' Sends the parameter AES256-encrypted with the "102_" prefix and deserializes the JSON reply;
    ''' it returns Nothing if the call or the parsing throws.
    ''' </summary>
    Private Function CallUpdateTokenAPI(ByVal sURL As String, sTokenizedParam As String) As GroundpayResponse
        Dim response As GroundpayResponse = Nothing
        Try

            Dim sResult As String = GroundPayAPI.CallGroundPayByURL(sURL, "102_" & ProjectTools.EncryptParamsDataByAES256(sTokenizedParam, "", True))
            response = JsonConvert.DeserializeObject(Of GroundpayResponse)(sResult)
        Catch ex As Exception
            log.Error(ex)
        End Try
        Return response
    End Function

    ''' <summary>
    ''' Save handler: it first updates the card through the tokenization service, and only after
    ''' that succeeds does it record the change locally or pass it on, then redirects with result 4.
    ''' </summary>
    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        Try
            Dim strConnect As String = Functions.GetConnectStringByCustCode(hdCustCode.Value)
            Dim response As GroundpayResponse = Nothing
            Dim sURL As String = GroundPayAPI.GetELROLIAGroundPayFunctionURL("UpdateToken")
            If sURL > "" Then
                ' A "[$]"-separated list of customer code, id, stored token, month, year, name,
                ' street, zip and country. An empty function URL leaves response as Nothing, which
                ' ends with result 7, as does a call that fails or a reply that cannot be read.
                Dim sTokenizedParam As String = String.Format("{0}[$]{1}[$]{2}[$]{3}[$]{4}[$]{5}[$]{6}[$]{7}[$]{8}", _
                                                              hdCustCode.Value, _
                                                              hdCustomerID.Value, _
                                                              hdtoken.Value, _
                                                              ddlHostedExpirationMonth.SelectedValue, _
                                                              ddlHostedExpirationYear.SelectedValue, _
                                                              NameOnAccount.Value, _
                                                              txtCardBilling.Text, _
                                                              Zip.Text, _
                                                              ddlCountry.SelectedValue)
                response = CallUpdateTokenAPI(sURL, sTokenizedParam)
            End If
            If response IsNot Nothing AndAlso response.isSuccessful Then
                ' This builds the first day of the month after the chosen one, and the services
                ' below subtract one day, which gives the last day of the chosen month; month 02
                ' in a leap year gives 1 March minus one day, 29 February.
                Dim dMonthAfterExpiry As New DateTime(ddlHostedExpirationYear.SelectedValue, System.Convert.ToInt32(ddlHostedExpirationMonth.SelectedValue), 1)
                dMonthAfterExpiry = dMonthAfterExpiry.AddMonths(1)
                ' Type 4 writes nothing locally; all edited values travel to the result page in
                ' the parameter.
                If hdType.Value = "4" Then 'Web manage 
                    Dim dToken As String = ProjectTools.Decrypt(hdtoken.Value, False)
                    ' Masked form of the decrypted token: its first four characters, "XXX", then
                    ' its last four.
                    Dim hiddenAC As String = dToken.Substring(0, 4) & "XXX" & dToken.Substring(dToken.Length - 4)
                    Dim sParam As String
                    sParam = String.Format("{0}[!]{1}[!]{2}[!]{3}[!]{4}[!]{5}[!]{6}", _
                                                hdCustCode.Value, _
                                                   4, _
                                                   hdPaymethodSelected.Value, _
                                                   dToken, _
                                                     NameOnAccount.Value, _
                                                   hiddenAC, _
                                                   ddlHostedExpirationYear.SelectedValue)

                    ' Appends month, street, zip, country, a literal 0, the save-as value and the
                    ' default flag as 1 or 0; since sParam is non-empty, rediectToResultPage uses
                    ' it as it is.
                    sParam = String.Format("{0}[!]{1}[!]{2}[!]{3}[!]{4}[!]0[!]{5}[!]{6}[!]", sParam, ddlHostedExpirationMonth.SelectedValue, txtCardBilling.Text, Zip.Text, ddlCountry.SelectedValue, ddlSaveAs.SelectedValue, If(chkSetDefault.Checked, 1, 0))
                    rediectToResultPage(4, 0, "", sParam)
                Else

                    ' Types other than 2, 5 and 7 update the history record by key, 5 saves the
                    ' web default booking card, 7 writes into the trip, and the final branch is
                    ' reached only by type 2.
                    If hdType.Value <> "2" And hdType.Value <> "5" And hdType.Value <> "7" Then
                        CustAcctHistService.UpdateAcctHist(hdAccthistKey.Value, strConnect, NameOnAccount.Value, dMonthAfterExpiry.AddDays(-1), txtCardBilling.Text, Zip.Text, ddlCountry.SelectedValue, ddlSaveAs.SelectedValue, chkSetDefault.Checked, hdCustomerID.Value)
                    ElseIf hdType.Value = "5" Then
                        CustAcctHistService.SaveCardInfoFromWebDefaultBooking(strConnect, hdPaymethodSelected.Value, NameOnAccount.Value, dMonthAfterExpiry.AddDays(-1), txtCardBilling.Text, Zip.Text, ddlCountry.SelectedValue, ddlSaveAs.SelectedValue, chkSetDefault.Checked, hdCustomerID.Value)

                    ElseIf hdType.Value = "7" Then
                        CustAcctHistService.UpdateCardInfoIntotrip(hdTripID.Value, strConnect, NameOnAccount.Value, dMonthAfterExpiry.AddDays(-1), txtCardBilling.Text, Zip.Text, ddlCountry.SelectedValue, ddlSaveAs.SelectedValue, hdCustomerID.Value)

                    Else
                        CreditCardHolderUsedForBillingAccountService.UpdateCreditCardHolderUsedForBillingAccount(hdCustomerID.Value, strConnect, NameOnAccount.Value, dMonthAfterExpiry.AddDays(-1), txtCardBilling.Text, Zip.Text, ProjectTools.Decrypt(hdtoken.Value, False), ddlCountry.SelectedValue, ddlSaveAs.SelectedValue)
                    End If
                    ' Web callers get the edited fields in the result parameter; the others get
                    ' only the default parameter with result 4.
                    If isWebType.Value = "2" Or isWebType.Value = "1" Or isWebType.Value = "3" Then
                        Dim sParam As String
                        sParam = String.Format("{0}[!]{1}[!]{2}[!]{3}[!]{4}[!]{5}", _
                                                hdCustCode.Value, _
                                               4, _
                                                NameOnAccount.Value, _
                                                ddlHostedExpirationYear.SelectedValue, _
                                                ddlHostedExpirationMonth.SelectedValue, _
                                                txtCardBilling.Text _
                                               )
                        ' For web type 2, record type 1 adds zip and country, types 6, 5 and 7
                        ' also add save-as, and other types add nothing. Web types 1 and 3 add
                        ' zip, country, a 0, save-as and the default flag.
                        If isWebType.Value = "2" Then
                            If hdType.Value = "1" Then
                                sParam = String.Format("{0}[!]{1}[!]{2}[!]", sParam, Zip.Text, ddlCountry.SelectedValue)
                            ElseIf hdType.Value = "6" Or hdType.Value = "5" Or hdType.Value = "7" Then
                                sParam = String.Format("{0}[!]{1}[!]{2}[!]{3}[!]", sParam, Zip.Text, ddlCountry.SelectedValue, ddlSaveAs.SelectedValue)
                            End If
                        Else
                            sParam = String.Format("{0}[!]{1}[!]{2}[!]0[!]{3}[!]{4}[!]", sParam, Zip.Text, ddlCountry.SelectedValue, ddlSaveAs.SelectedValue, If(chkSetDefault.Checked, 1, 0))
                        End If


                        rediectToResultPage(4, 0, "", sParam)
                    Else
                        rediectToResultPage(4)
                    End If
                End If


            ElseIf response Is Nothing Then
                rediectToResultPage(7)
            Else
                ' On a refusal the processing indicator is hidden and the first detail message from
                ' the service is shown; the page stays on the form.
                loading.Style.Add("display", "none")
                lbMessage.InnerText = response.responseDetails(0).message
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Maps the PayMethod code to a card brand image, with a generic image for any unlisted code;
    ''' the version only adds a query to the image URL.
    ''' </summary>
    Private Sub LoadImageForCC(ByVal iPayMethod As Integer)
        Try
            Dim version As Double
            version = 1
            'payMethodImage
            Select Case iPayMethod
                Case 1 'American Express


                    cardImage.Src = "Image/ae.svg?v=" & version

                Case 2 'Master Card


                    cardImage.Src = "Image/mc.svg?v=" & version
                Case 3 'ViSA


                    cardImage.Src = "Image/visa_new.svg?v=" & version
                Case 10 'Diners Club
                    cardImage.Src = "Image/dc_new.svg?v=" & version
                Case 6  '"Discover"
                    cardImage.Src = "Image/discover_new.svg?v=" & version
                Case 12 '"JCB"
                    cardImage.Src = "Image/jcb.svg?v=" & version
                Case Else

                    cardImage.Src = "Image/CreditCard.png?v=" & version
            End Select
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Cancel goes to blank.aspx except for web types 1 and 3, where the server does nothing.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If isWebType.Value <> "1" And isWebType.Value <> "3" Then
            Response.Redirect("blank.aspx")
        End If

    End Sub


    ''' <summary>
    ''' Returns fr-CA only for a CA connection whose first browser language starts with "fr"; every
    ''' other path returns en-US.
    ''' </summary>
    Public Function GetLanguageTag(ByVal sConnectString As String) As String
        If Not Functions.IsFullSteamCA(sConnectString) Then Return "en-US"
        If Request.UserLanguages IsNot Nothing AndAlso Request.UserLanguages.Length > 0 Then
            Dim lang As String = Request.UserLanguages(0).ToLower()
            If lang.StartsWith("fr") Then
                Return "fr-CA"
            ElseIf lang.ToUpper.Equals("en-US") Then
                Return "en-US"
            End If
        End If
        Return "en-US"
    End Function


    ''' <summary>
    ''' French is returned only when hdLanguage is exactly "fr-CA"; any other value, including
    ''' empty, gives English.
    ''' </summary>
    Public Function GetText(ByVal enText As String, ByVal frText As String) As String
        If hdLanguage.Value = "fr-CA" Then
            Return frText
        Else
            Return enText
        End If
    End Function

    ''' <summary>
    ''' For a non-CA connection or web type "0" it sets plain English labels and hides the language
    ''' switch. Otherwise it builds labels through GetText with required-field markers and shows the
    ''' switch.
    ''' </summary>
    Private Sub LoadGroundPayCA(ByVal strConnect As String)
        Try
            If Functions.IsFullSteamCA(strConnect) = False Or isWebType.Value = 0 Then
                hdIsCA.Value = "0"
                divCardNumber.InnerText = "Card number:"
                divNameCard.InnerText = "Name on card:"
                divBillingAddress.InnerText = "Card billing street address:"
                divZipPostal.InnerText = "Zip/Postal code:"
                divCountryLabel.InnerText = "Country:"
                divSaveAsLabel.InnerText = "Save As:"
                divCardExpLabel.InnerText = "Card expiration:"
                loading.InnerText = "Processing..."
                divCountryLabel.Visible = True
                btnSubmit.Text = "Save"
                Button1.Text = "Cancel"

                divapcha.InnerText = "CAPTCHA:"
                divapcha2.InnerText = "This question is to prevent automated spam submissions."
                legendCardType.InnerText = "Edit Credit Card"
                langswitchcontainer.Style.Add("display", "none")

            Else
                hdIsCA.Value = "1"
                divCardNumber.InnerHtml = GetText("Card number:", "Numéro de carte:") & "<span id=""Span1"" class=""Require"">*</span>"
                divNameCard.InnerHtml = GetText("Name on card:", "Nom sur la carte:") & "<span id=""Span3"" class=""Require"">*</span>"
                divBillingAddress.InnerHtml = GetText("Card billing street address:", "Adresse de facturation:") & "<span id=""starStreet"" class=""Require"">*</span>"
                divZipPostal.InnerHtml = GetText("Zip/Postal code:", "Code postal:") & "<span id=""starZip"" class=""Require"">*</span>"
                divCountryLabel.InnerHtml = GetText("Country:", "Pays:")
                divSaveAsLabel.InnerHtml = GetText("Save As:", "Sauvegarder sous:")
                divCardExpLabel.InnerHtml = GetText("Card expiration:", "Date d'expiration")
                loading.InnerText = GetText("Processing...", "En cours de traitement...")
                btnSubmit.Text = GetText("Save", "Sauvegarder")
                Button1.Text = GetText("Cancel", "Annuler")
                ' The French captions are longer, so both buttons are widened to 130px.
                If (Button1.Text.Equals("Annuler")) Then
                    Button1.Style.Item("width") = "130px"
                    btnSubmit.Style.Item("width") = "130px"
                End If
                divapcha.InnerText = GetText("CAPTCHA:", "CAPTCHA")
                divapcha2.InnerText = GetText("This question is to prevent automated spam submissions.", "Cette question vise à empêcher les soumissions automatisées de spam.")
                legendCardType.InnerText = GetText("Edit Credit Card", "Modifier la carte")


                langswitchcontainer.Style.Add("display", "block")
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub
End Class
