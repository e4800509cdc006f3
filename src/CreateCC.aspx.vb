' Attaches a payment card to a trip, customer account, billing account or company, all named by an
' encrypted Info query string. On the first GET, Load decrypts Info into hidden fields, rejects
' expired or already-handled requests and builds the localized form. Hosted card controls in the
' browser then post a HostedPaymentsAccountId back. On that post, Load decrypts Info again, trades
' the id for a token through a remote function URL, writes the masked card and token to the store
' that matches the type, and redirects to Result.aspx with an encrypted result string.
' m_ConnectString must be set from the company code before any database helper runs, and GetText
' reads hdLanguage, so the language must be settled before labels are built.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Net
Imports System.IO
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq
Imports System.Configuration
Imports Newtonsoft.Json
Imports System.Web

Partial Public Class CreateCC
    Inherits StringResourcePage

    ''' <summary>
    ''' Shared logger keyed to the declaring type. One instance serves every request of this page
    ''' class.
    ''' </summary>
    Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Per-request connection string that Load resolves from hdCustCode. LogCreditCardChanges and
    ''' GetTokenByHostedPaymentsAccountId read it, so they only work after Load has set it in the
    ''' same request.
    ''' </summary>
    Private m_ConnectString As String


    ''' <summary>
    ''' Encrypts the "[$]"-joined parameters with the AES256 helper, puts "102_" in front of the
    ''' cipher text, posts it to sURL and deserializes the JSON reply. A network, decryption or
    ''' parse error is logged and swallowed, so the caller receives Nothing and must check for it.
    ''' </summary>
    Private Function CallPreAuthByHostedPaymentsAccountId(ByVal sURL As String, ByVal sTokenizedParam As String) As GroundpayResponse
        Dim gpResponse As GroundpayResponse = Nothing

        Try
            Dim jsonString = GroundPayAPI.CallGroundPayByURL(sURL, "102_" & ProjectTools.EncryptParamsDataByAES256(sTokenizedParam, "", True))

            gpResponse = JsonConvert.DeserializeObject(Of GroundpayResponse)(jsonString)
        Catch ex As Exception
            log.Error(ex)
        End Try
        CallPreAuthByHostedPaymentsAccountId = gpResponse
    End Function

    ''' <summary>
    ''' Same request shape as CallPreAuthByHostedPaymentsAccountId. Load uses it on the
    ''' hosted-controls post to exchange the posted account id for a token, and a Nothing result
    ''' there sends the user to result code 7.
    ''' </summary>
    Private Function CallGetToken(ByVal sURL As String, ByVal sTokenizedParam As String) As GroundpayResponse
        Dim gpResponse As GroundpayResponse = Nothing

        Try
            Dim jsonString = GroundPayAPI.CallGroundPayByURL(sURL, "102_" & ProjectTools.EncryptParamsDataByAES256(sTokenizedParam, "", True))

            gpResponse = JsonConvert.DeserializeObject(Of GroundpayResponse)(jsonString)
        Catch ex As Exception
            log.Error(ex)
        End Try

        CallGetToken = gpResponse
    End Function

    ''' <summary>
    ''' Returns the external-environment script address only when Load has stored exactly that value
    ''' in hdHostedControlsJavaScriptURL, which happens when the environment string contains "-EXT".
    ''' Any other field value falls back to the HostedControlsJavaScriptURL config key, with a
    ''' built-in default.
    ''' </summary>
    Public Function GetHostedControlsJavaScriptURL() As String
        If (hdHostedControlsJavaScriptURL.Value = "https://hostedpayments-ext.fullsteampay.net/js/hostedcontrols/2.0.0/fullsteam.hostedcontrols.js") Then
            Return hdHostedControlsJavaScriptURL.Value
        End If
        Return Utils.GetConfigKey("HostedControlsJavaScriptURL", "https://hostedpayments.fullsteampay.net/js/hostedcontrols/2.0.0/fullsteam.hostedcontrols.js")
    End Function

    ''' <summary>
    ''' Has two branches. A form post carrying HostedPaymentsAccountId stores the card. A first,
    ''' non-postback GET carrying Info renders the form. Every other request leaves the page
    ''' untouched apart from the loading indicator.
    ''' </summary>
    Private Sub CreateCC_Load(sender As Object, e As EventArgs) Handles Me.Load

        Functions.SetVersionLable(lbVersion)
        ' The indicator is shown for the whole run and hidden again after the Try block. The early
        ' Return paths skip the hide step, but each of them has already issued a redirect.
        loading.Style.Add("display", "block")
        ' A missing config key counts as "0", so the virtual-card option and the set-default
        ' option stay hidden unless they are switched on explicitly.
        If (Utils.GetConfigKey("ShowVirtualCard", "0") = "0") Then
            divVirtualcard.Style.Add("display", "none")
        End If
        If (Utils.GetConfigKey("ShowCardTypeDefault", "0") = "0") Then
            divSetDefault.Style.Add("display", "none")
        End If

        Dim result As GroundpayResponse
        log.Info("Request.Url: " & Request.Url.ToString())
        Try
            Dim sHostedPaymentsAccountId As String
            ' Only the hosted controls' post supplies this form value. An empty value falls
            ' through to the ElseIf, the same as a missing one.
            sHostedPaymentsAccountId = Request.Form("HostedPaymentsAccountId")

            ''as www
            If (sHostedPaymentsAccountId IsNot Nothing) AndAlso (sHostedPaymentsAccountId > "") Then
                ' Info is decrypted again on this post instead of being trusted from the hidden
                ' fields. The "102_" prefix selects the AESZR decryption, and any other value uses
                ' the older Decrypt.
                Dim sInfo As String = Request.QueryString("Info")
                Dim parameters As String = ""

                If Not String.IsNullOrEmpty(sInfo) AndAlso sInfo.StartsWith("102_") Then
                    parameters = ProjectTools.DecryptParamsDataByAESZR(sInfo, "", True)
                Else
                    parameters = ProjectTools.Decrypt(sInfo, False)
                End If
                'the trip, customer, company and type come from the encrypted link, not from the posted fields
                Dim arrInfo = Split(parameters, "[[!]]")
                ' Index map for the "[[!]]" split: 0 trip, 1 customer, 2 company code, 3 date (not
                ' used on this path), 4 invoice number, 5 type, 6 entity, 7 link type. For
                ' example, five parts "T[[!]]C[[!]]K[[!]]D[[!]]I" give type "0", entity "" and
                ' link type "0". Text with no separator yields one part and result code 0.
                If arrInfo.Length > 1 Then
                    hdTripID.Value = arrInfo(0)
                    hdCustomerID.Value = arrInfo(1)
                    hdCustCode.Value = arrInfo(2)
                    hdInvoiceNumReq.Value = arrInfo(4)
                    hdType.Value = If(arrInfo.Length > 5, arrInfo(5), "0")
                    hdEntityID.Value = If(arrInfo.Length > 6, arrInfo(6), "")
                    hdLcType.Value = If(arrInfo.Length > 7, arrInfo(7), "0")
                Else
                    rediectToResultPage(0)
                    Return
                End If
                ' Every database and company-specific call below depends on this connection
                ' string, so it has to be resolved before them.
                m_ConnectString = Functions.GetConnectStringByCustCode(hdCustCode.Value)
                log.Info("hdCustCode.Value: " & hdCustCode.Value)
                log.Info("hdTripID.Value: " & hdTripID.Value)
                log.Info("hdType.Value: " & hdType.Value)
                Dim sOwnerID As String = "0"
                ' CInt requires a numeric trip id for type "0". A non-numeric id raises here, and
                ' the outer Catch only logs it, with no redirect.
                If (hdType.Value = "0") Then
                    sOwnerID = Functions.GetOwnerIDByTripID(m_ConnectString, CInt(hdTripID.Value))
                End If
                ' Rebuilds the labels in the posted hdLanguage, so a failed attempt redisplays the
                ' form in the same language.
                LoadGroundPayCA(m_ConnectString)
                log.Info("LoadGroundPayCA OK")
                ' saveAs holds the country dropdown's selection and cardSaveAs holds the save-as
                ' dropdown's. Both are passed on to the store calls and the result string under
                ' these names.
                Dim saveAs As String = ddlCountry.SelectedValue
                Dim cardSaveAs As String = ddlSaveAs.SelectedValue
                Dim defaultCard As Boolean = chkSetDefault.Checked

                log.Info("hostedPaymentsAccountId: " & sHostedPaymentsAccountId)
                Dim sUrl As String = ""

                Dim sParamTokenized = ""
                sUrl = GroundPayAPI.GetELROLIAGroundPayFunctionURL("Token")
                ' Five "[$]"-separated fields in fixed order: company code, trip, hosted account
                ' id, customer, language, for example "K[$]T[$]H[$]C[$]en-US". The remote function
                ' splits on this order, so it must not be reordered.
                sParamTokenized = String.Format("{0}[$]{1}[$]{2}[$]{3}[$]{4}", hdCustCode.Value, hdTripID.Value, sHostedPaymentsAccountId, hdCustomerID.Value, hdLanguage.Value)
                result = CallGetToken(sUrl, sParamTokenized)
                ' Nothing means the token call or its JSON parse failed. Nothing has been written
                ' yet at this point.
                If result Is Nothing Then
                    rediectToResultPage(7)
                    Return
                End If

                Dim cvvResponseCode As String = ""
                Dim avsResponseCode As String = ""
                Dim cardDetailsResponseCode As String = ""
                log.Info("GroundPay Response - isSuccessful: " & result.isSuccessful.ToString())
                If (result.isSuccessful) Then
                    ' With the default-zip flag set, the zip box is cleared so that an empty zip
                    ' is stored instead of the placeholder. The failure branch clears it too.
                    If (hdUseDefaultZip.Value = "1") Then
                        Zip.Text = ""
                        log.Info("Using default zip, clearing Zip.Text")

                    End If
                    If (result.issuerResponseDetails IsNot Nothing) Then
                        If (result.issuerResponseDetails.cvvResponseCode IsNot Nothing) Then
                            cvvResponseCode = result.issuerResponseDetails.cvvResponseCode
                        End If
                        If (result.issuerResponseDetails.avsResponseCode IsNot Nothing) Then
                            avsResponseCode = result.issuerResponseDetails.avsResponseCode
                        End If
                    End If
                    ' Builds "cvv," followed by avs. For example, cvv "M" with avs "Y" gives
                    ' "M,Y", cvv alone gives "M,", and avs alone gives "Y". Either empty code is
                    ' simply left out.
                    If cvvResponseCode > "" Then
                        cardDetailsResponseCode = String.Format("{0},", cvvResponseCode)
                    End If
                    If avsResponseCode > "" Then
                        cardDetailsResponseCode = String.Format("{0}{1}", cardDetailsResponseCode, avsResponseCode)
                    End If
                    Dim bIsNotInsertDataToCustAcctHist As Boolean = False
                    ' Field 9 of the decrypted Info, with "0" as the fallback. "1" skips the
                    ' customer-account history insert and also forces the full 14-field redirect
                    ' further down.
                    If (Utils.SplitStringBySeparator(parameters, "[[!]]", 9, "0") = "1") Then
                        bIsNotInsertDataToCustAcctHist = True
                    End If

                    'check again aspMax not insert more than 1 record into Resdetail
                    Dim checkRes As String = ResdetailExtensionService.CheckiDataCustomerReq(hdInvoiceNumReq.Value, m_ConnectString, Date.MinValue)
                    log.Info("iDataCustomer check result: " & checkRes)
                    ' Any nonzero status stops the post with result code 7 before any card data is
                    ' written.
                    If checkRes <> 0 Then
                        rediectToResultPage(7)
                        Return
                    End If

                    Dim oEventDetail As ResDetailLine = Nothing
                    ' Runs after the status check and before every write, using the same invoice
                    ' number that the check reads.
                    ResdetailExtensionService.UpdateiDataCustomer(hdInvoiceNumReq.Value, m_ConnectString)
                    ' hdPayMethod "0" means the method is taken from the card type that the token
                    ' service reports. An empty field raises in CInt and ends in the outer Catch.
                    Dim iPaymentMethod As Integer = CInt(hdPayMethod.Value)
                    If (iPaymentMethod = 0) Then
                        iPaymentMethod = Utils.GetPaymentMethodByCardType(result.accountDetails.paymentMethod)
                    End If
                    ' Masked number = first four BIN digits + "XXX" + last four. BIN "123456" with
                    ' last four "9876" gives "1234XXX9876".
                    Dim strMaskedCC = Left(result.accountDetails.cardBIN, 4) & "XXX" & result.accountDetails.paymentAccountLast4
                    Dim strCardNameOnCard = Utils.ObjectToString(result.accountDetails.nameOnAccount)
                    Dim mExpMonth As String = Utils.ObjectToString(result.accountDetails.expirationMonth)
                    Dim mExpYear As String = Utils.ObjectToString(result.accountDetails.expirationYear)
                    ' The expiry date is set to the last day of the card's month: month "4" gives
                    ' day 30, and month "2" gives 28 or 29 depending on the year.
                    Dim expDateCard As Date = New Date(CInt(mExpYear), CInt(mExpMonth), Date.DaysInMonth(CInt(mExpYear), CInt(mExpMonth)))
                    Dim sAddressCard As String = txtCardBilling.Text
                    Dim sZip As String = Zip.Text
                    ' The stored token is wrapped the same way as the mask, for example "1234" &
                    ' "abc" & "9876" gives "1234abc9876". The downstream stores and Result.aspx
                    ' receive this combined string, not the bare token.
                    Dim strToken As String = Left(result.accountDetails.cardBIN, 4) & result.token & result.accountDetails.paymentAccountLast4

                    ' Only trip-type requests with a trip id update the trip's card. The trip is
                    ' loaded before UpdateCCInfo so that LogCreditCardChanges compares the values
                    ' as they were before the update.
                    If (hdTripID.Value > "") And (hdType.Value = "0") Then
                        oEventDetail = ResdetaillineService.GetTripByID(CInt(hdTripID.Value), m_ConnectString, 0)
                        If (hdType.Value = 0) Then
                            ResdetailExtensionService.updateEncryptedCCDataResdetailExtensionbytripID(hdTripID.Value, strToken, saveAs, m_ConnectString, cardDetailsResponseCode)
                            ResdetaillineService.UpdateCCInfo(hdTripID.Value, strCardNameOnCard, strMaskedCC, expDateCard, sAddressCard, sZip, iPaymentMethod, m_ConnectString, cardSaveAs)
                            LogCreditCardChanges(oEventDetail, strMaskedCC, strCardNameOnCard, expDateCard, sAddressCard, sZip, cardSaveAs)
                        End If

                    End If

                    ' History rows are stamped with the database time unless a trip was loaded, in
                    ' which case they use that trip's pickup date.
                    Dim dateStamp As Date = Functions.GetDateTimeStamp(m_ConnectString)
                    If (oEventDetail IsNot Nothing) Then
                        dateStamp = oEventDetail.PickUpDate
                    End If
                    log.Info("isNotInsertDataToCustAcctHist: " & bIsNotInsertDataToCustAcctHist)
                    log.Info("hdCustomerID.Value: " & hdCustomerID.Value)
                    log.Info("hdType.Value: " & hdType.Value)
                    'apply to case: type: 0, 1, 3 && customerId != "" && customerId != "0"
                    If (hdCustomerID.Value > "" And hdCustomerID.Value <> "0" And (hdType.Value = "0" Or hdType.Value = "1" Or hdType.Value = "3")) Then
                        Dim sInvoice As String = ""
                        ' Types 1 and 3 record the invoice number with the history row. Type 0
                        ' passes an empty invoice.
                        If hdType.Value = "1" Or hdType.Value = "3" Then
                            sInvoice = hdInvoiceNumReq.Value
                        End If
                        If Not bIsNotInsertDataToCustAcctHist Then
                            CustAcctHistService.AddAcctHist(hdTripID.Value, hdCustomerID.Value, m_ConnectString, strCardNameOnCard, strMaskedCC, expDateCard, sAddressCard, sZip, iPaymentMethod, strToken,
                                    dateStamp, sInvoice, hdEntityID.Value, saveAs, cardSaveAs, defaultCard, cardDetailsResponseCode)
                        End If
                    ElseIf hdType.Value = "2" Then
                        'insert
                        Dim iManual As Integer = ResdetailExtensionService.GetiManual(hdInvoiceNumReq.Value, m_ConnectString)
                        log.Info("iManual: " & iManual)
                        Dim sAccountGroup = ResdetailExtensionService.GetAccountGroup(hdInvoiceNumReq.Value, m_ConnectString)
                        log.Info("sAccountGroup: " & sAccountGroup)
                        CreditCardHolderUsedForBillingAccountService.AddCreditCardHolderUsedForBillingAccount(hdEntityID.Value, m_ConnectString, strCardNameOnCard, strMaskedCC, expDateCard, sAddressCard, sZip, iPaymentMethod, strToken,
                                dateStamp, hdInvoiceNumReq.Value, saveAs, cardSaveAs, iManual, sAccountGroup, cardDetailsResponseCode)
                    End If

                    ' With the default-zip flag set, the remote token record is refreshed through
                    ' nine "[$]" fields, carrying the token re-encrypted with Encrypt. The eighth
                    ' field is sent empty, and the response is not checked.
                    If hdUseDefaultZip.Value = "1" Then
                        Dim sUrlUpdateToken = GroundPayAPI.GetELROLIAGroundPayFunctionURL("UpdateToken")
                        If sUrlUpdateToken > "" Then
                            Dim sParamTokenizedUpdate = String.Format("{0}[$]{1}[$]{2}[$]{3}[$]{4}[$]{5}[$]{6}[$]{7}[$]{8}", hdCustCode.Value, hdCustomerID.Value, ProjectTools.Encrypt(strToken, False), mExpMonth, mExpYear, NameOnAccount.Value, txtCardBilling.Text, "", ddlCountry.SelectedValue)
                            CallUpdateTokenAPI(sUrlUpdateToken, sParamTokenizedUpdate)
                        End If

                    End If

                    Dim iVirtualCard As Integer = 0
                    If chkVirtualCard.Checked = True Then
                        iVirtualCard = 1
                    End If

                    'is update in CardInfo
                    If hdCustomerID.Value = "0" Or isWebType.Value = "2" Or bIsNotInsertDataToCustAcctHist Then
                        'quick response
                        Dim sParam = String.Format("{0}[!]{1}[!]{2}[!]{3}[!]{4}[!]{5}[!]{6}", hdCustCode.Value, 1, iPaymentMethod, strToken, strCardNameOnCard, strMaskedCC, mExpYear)
                        sParam = String.Format("{0}[!]{1}[!]{2}[!]{3}[!]{4}[!]{5}[!]{6}[!]{7}", sParam, mExpMonth, sAddressCard, sZip, saveAs, iVirtualCard, cardSaveAs, If(defaultCard, 1, 0))
                        rediectToResultPage(1, iPaymentMethod, strToken, sParam, iVirtualCard)
                    ElseIf hdLcType.Value = "1" Then
                        rediectToResultPage(1, iPaymentMethod, strToken, "", iVirtualCard)
                    Else
                        ' All other successful posts redirect without the token.
                        rediectToResultPage(1, iPaymentMethod, "", "", iVirtualCard)
                    End If

                Else
                    ' The CVV description is shown unless the code is M or S (case-insensitive).
                    ' The AVS description is shown only for code N. A missing description leaves
                    ' that label as it was.
                    If result.issuerResponseDetails IsNot Nothing Then
                        ' cvvResponseCode
                        If (result.issuerResponseDetails.cvvResponseCode IsNot Nothing) Then
                            If result.issuerResponseDetails.cvvResponseCode.ToUpper().Equals("M") OrElse result.issuerResponseDetails.cvvResponseCode.ToUpper().Equals("S") Then
                                CVVResponseDescription.InnerText = ""
                            Else
                                If result.issuerResponseDetails.cvvResponseDescription IsNot Nothing Then
                                    CVVResponseDescription.InnerText = result.issuerResponseDetails.cvvResponseDescription.ToString()
                                End If
                            End If
                        Else
                            CVVResponseDescription.InnerText = ""
                        End If

                        ' avsResponseCode
                        If (result.issuerResponseDetails.avsResponseCode IsNot Nothing) Then
                            If result.issuerResponseDetails.avsResponseCode.ToUpper().Equals("N") Then
                                If result.issuerResponseDetails.avsResponseDescription IsNot Nothing Then
                                    AVSResponseDescription.InnerText = result.issuerResponseDetails.avsResponseDescription.ToString()
                                End If
                            Else
                                AVSResponseDescription.InnerText = ""
                            End If
                        Else
                            AVSResponseDescription.InnerText = ""
                        End If
                    Else
                        CVVResponseDescription.InnerText = ""
                        AVSResponseDescription.InnerText = ""
                    End If

                    ' Shows the first response message from the token service as the error text on
                    ' the redisplayed form.
                    lbMessage.InnerText = result.responseDetails(0).message
                    '#262623 - clear the zip field
                    If (hdUseDefaultZip.Value = "1") Then
                        Zip.Text = ""
                    End If

                End If

            ElseIf (Not IsPostBack) Then
                'Parameter: Info = encryption Trip_Id[[!]]customerId[[!]]custCode[[!]]date[[!]]InvoiceNumReq[[!]]Type
                If Not (Request.QueryString("Info") Is Nothing) Then
                    Dim sInfo As String = Request.QueryString("Info")
                    Dim parameters As String = ""
                    ' isWebType starts at "0", becomes "3" for "102_" links, and can be replaced
                    ' below by field 8. rediectToResultPage uses values "2" and "3" to pick the
                    ' AES_ZR encryption for the result string.
                    isWebType.Value = "0"
                    If Not String.IsNullOrEmpty(sInfo) AndAlso sInfo.StartsWith("102_") Then
                        parameters = ProjectTools.DecryptParamsDataByAESZR(sInfo, "", True)
                        isWebType.Value = "3"
                    Else
                        parameters = ProjectTools.Decrypt(sInfo, False)
                    End If

                    ' Consumer-initiated is the default. It switches to the merchant phone-order
                    ' value only when isWebType is still "0" after field 8 has been checked.
                    hdCEC.Value = "WebConsumerInitiated"
                    Dim arr = Split(parameters, "[[!]]")
                    Dim invoiceDateReq As Date = Nothing
                    Dim dicMessage As New Dictionary(Of String, String)
                    If arr.Length > 1 Then
                        hdTripID.Value = arr(0)
                        hdCustomerID.Value = arr(1)
                        hdCustCode.Value = arr(2)
                        log.Info(hdCustCode.Value)
                        ' The invoice date feeds both the expiry check and the status check below.
                        ' A string that cannot be parsed raises here and ends in the outer Catch.
                        invoiceDateReq = Date.Parse(arr(3))
                        m_ConnectString = Functions.GetConnectStringByCustCode(hdCustCode.Value)

                        hdInvoiceNumReq.Value = arr(4)
                        hdType.Value = "0"
                        If arr.Length > 5 Then hdType.Value = arr(5)
                        'entityID
                        If arr.Length > 6 Then hdEntityID.Value = arr(6)

                        'Type ==2, iLiveryIsCreditCardInfoSend, type = 3 : iLiveryFleetCreditCardInfoSend
                        hdLcType.Value = "0"
                        If arr.Length > 7 Then hdLcType.Value = arr(7)

                        ' Only the values 1, 2, 4, 5 and 6 in field 8 are accepted. Anything else
                        ' keeps "0", or "3" for "102_" links.
                        If (arr.Length > 8 AndAlso (arr(8) = "1" Or arr(8) = "2" Or arr(8) = "4" Or arr(8) = "5" Or arr(8) = "6")) Then
                            isWebType.Value = arr(8)
                        End If
                        If (isWebType.Value = "0") Then
                            hdCEC.Value = "WebMerchantEnteredPhoneOrder"
                        End If
                        log.Info("WebMerchantEnteredPhoneOrder: " & hdCEC.Value)

                        'hdLanguage.Value
                        Dim isFullSteam As Boolean = Functions.IsFullSteamCA(m_ConnectString)
                        ' For the CA setup, a non-empty selectedLanguageTag cookie wins, and the
                        ' browser's first language is used otherwise. Every other setup is fixed
                        ' to en-US.
                        Dim cookie As HttpCookie = Request.Cookies("selectedLanguageTag")

                        If isFullSteam Then
                            If cookie IsNot Nothing AndAlso Not String.IsNullOrEmpty(cookie.Value) Then
                                hdLanguage.Value = cookie.Value
                            Else
                                hdLanguage.Value = GetLanguageTag(m_ConnectString)
                            End If
                        Else
                            hdLanguage.Value = "en-US"

                        End If

                        Dim sOwnerID As String = "0"
                        If (hdType.Value = "0") Then
                            sOwnerID = Functions.GetOwnerIDByTripID(m_ConnectString, CInt(hdTripID.Value))
                        End If
                        Dim strHTML5Environment As String = ""
                        ' The environment text is read from the last argument after the call. A
                        ' value containing "-EXT" switches the hosted-controls script that
                        ' GetHostedControlsJavaScriptURL returns.
                        Functions.GetGroundPayInfo(m_ConnectString, sOwnerID, "", "", "", strHTML5Environment)
                        If strHTML5Environment.ToUpper.Contains("-EXT") Then
                            hdHostedControlsJavaScriptURL.Value = "https://hostedpayments-ext.fullsteampay.net/js/hostedcontrols/2.0.0/fullsteam.hostedcontrols.js"
                        End If
                        ' The company's hide setting can only take effect for non-trip types with
                        ' isWebType "0". For example, type "2" with setting "1" hides the captcha,
                        ' while type "0" shows it whenever captchas are enabled.
                        Dim hideCaptchaSetting As String = Functions.GetHideCaptcha(m_ConnectString)
                        If (isWebType.Value <> "0") Or (hdType.Value = "0") Then
                            hideCaptchaSetting = "0"

                        End If
                        If (Utils.IsCaptchaEnabled() = True And (hideCaptchaSetting <> "1")) Then
                            isShowCaptcha.Value = "1"
                        End If
                        If Functions.GetEnforceEnteringStreetAddressAndZIP(m_ConnectString) = True Then
                            starStreet.InnerText = "*"
                            starZip.InnerText = "*"
                        Else
                            starStreet.InnerText = ""
                            starZip.InnerText = ""
                        End If
                    Else
                        divcontain.Visible = False
                        hdTripID.Value = ""
                        rediectToResultPage(0)
                        Return
                    End If

                    ' Link type "1" uses the "add card" heading and every other value uses the
                    ' "card information" heading. The CA setup swaps the inline style for the
                    ' legend-card class and localizes the text.
                    If hdLcType.Value = 1 Then
                        If Functions.IsFullSteamCA(m_ConnectString) Then
                            legendCardType.InnerText = GetText("Add Credit Card", "Ajouter une carte de crédit")
                            legendCardType.Attributes.Remove("style")
                            legendCardType.Attributes("class") = "legend-card"

                        Else
                            legendCardType.InnerText = "Add Credit Card"
                            legendCardType.Attributes("style") = "color: blue; font-size: 35px; padding-top: 20px; margin-left: 15px;"
                            legendCardType.Attributes.Remove("class")
                        End If
                    Else
                        If Functions.IsFullSteamCA(m_ConnectString) Then
                            legendCardType.InnerText = GetText("Credit Card Information", "Infos carte crédit")
                            legendCardType.Attributes.Remove("style")
                            legendCardType.Attributes("class") = "legend-card"
                        Else
                            legendCardType.InnerText = "Credit Card Information"
                            legendCardType.Attributes("style") = "color: blue; font-size: 35px; padding-top: 20px; margin-left: 15px;"
                            legendCardType.Attributes.Remove("class")
                        End If
                    End If
                    ' Runs only after hdLanguage and hdCustCode are set, because it reads both.
                    LoadGroundPayCA(m_ConnectString)
                    ' Expiry is checked first. With an invoice time of 10:00 and 24 expiry hours,
                    ' the link works until 10:00 the next day. Status 1 maps to result 2, status 4
                    ' to result 3, and any other nonzero status to result 0.
                    Dim checkRes As Integer = ResdetailExtensionService.CheckiDataCustomerReq(hdInvoiceNumReq.Value, m_ConnectString, invoiceDateReq)
                    Dim currentTime As Date = Functions.GetDateTimeStamp(m_ConnectString)
                    'GMT -5 hour CA
                    Dim exprireInHour As Integer = Functions.GetExprireInHour(m_ConnectString)
                    If currentTime > invoiceDateReq.AddHours(exprireInHour) Then
                        divcontain.Visible = False
                        hdTripID.Value = ""
                        rediectToResultPage(0)
                        Return
                    ElseIf checkRes <> 0 Then
                        divcontain.Visible = False
                        hostedPaymentAccountIdform.Visible = False
                        If checkRes = 1 Then
                            rediectToResultPage(2)
                        ElseIf checkRes = 4 Then
                            rediectToResultPage(3)
                        Else
                            rediectToResultPage(0)
                        End If
                    End If

                    divSuccessMessage.Visible = False

                    hdTripID.Value = arr(0)
                    hdCustomerID.Value = arr(1)
                    Dim contactName As String = ""
                    ' Customer "0" leaves the contact name empty. Otherwise the contact name is
                    ' used, falling back to the customer's name when the contact name is blank.
                    If arr(1) <> "0" Then
                        contactName = CustomerService.GetContactNameByCustomerID(CInt(arr(1)), m_ConnectString)
                        If contactName.Equals("") Then
                            contactName = CustomerService.GetNameByCustomerID(arr(1), m_ConnectString)
                        End If
                    End If
                    ' Each type shows a different caption: trip id and contact for 0, contact for
                    ' 1, billing account for 2, company for 3. Types 2 and 3 also hide the
                    ' set-default option.
                    If Functions.IsFullSteamCA(m_ConnectString) Then
                        ' French - trip ID and contact
                        Select Case hdType.Value
                            Case "0"

                                divTripID.InnerHtml = String.Concat(GetText("Trip ID:", "ID du voyage:"), vbCrLf, arr(0))
                                divContactName.InnerHtml = String.Concat(GetText("Contact Name:", "Nom du contact:"), vbCrLf, HttpUtility.HtmlEncode(contactName))
                            Case "1"

                                divContactName.InnerHtml = String.Concat(GetText("Contact Name:", "Nom du contact:"), vbCrLf, HttpUtility.HtmlEncode(contactName))
                            Case "2"
                                ' French- billing account
                                divContactName.InnerHtml = String.Concat(GetText("Billing Account:", "Compte de facturation:"), vbCrLf, hdEntityID.Value)
                                divSetDefault.Style.Add("display", "none")
                            Case "3"
                                ' French - company
                                divContactName.InnerHtml = String.Concat(GetText("Company:", "Société:"), vbCrLf, hdEntityID.Value)
                                divSetDefault.Style.Add("display", "none")
                        End Select
                    Else
                        Select Case hdType.Value
                            Case "0"

                                divTripID.InnerHtml = String.Concat("Trip ID:  ", vbCrLf, arr(0))
                                divContactName.InnerHtml = String.Concat("Contact Name:", vbCrLf, HttpUtility.HtmlEncode(contactName))
                            Case "1"

                                divContactName.InnerHtml = String.Concat("Contact Name:", vbCrLf, HttpUtility.HtmlEncode(contactName))

                            Case "2"
                                divContactName.InnerHtml = String.Concat("Billing Account:", vbCrLf, hdEntityID.Value)
                                divSetDefault.Style.Add("display", "none")
                            Case "3"
                                divContactName.InnerHtml = String.Concat("Company:", vbCrLf, hdEntityID.Value)
                                divSetDefault.Style.Add("display", "none")
                        End Select
                    End If

                    ' Company logo and information
                    Dim iLiveryWebServiceURL As String = Functions.GetILiveryWebServiceURL(hdCustCode.Value, ConfigurationManager.ConnectionStrings("sqlConnectionStringELROLIA").ConnectionString)
                    ' The logo address is the lowercased service URL with "service.svc" removed
                    ' and the logo path appended. An empty service URL leaves the logo source
                    ' unset and hdLogo empty.
                    If (iLiveryWebServiceURL > "") Then
                        iLiveryWebServiceURL = iLiveryWebServiceURL.ToLower.Replace("service.svc", "") + "CompanyLogos/companyLogoL.jpg?v1"
                        companyLogo.Src = iLiveryWebServiceURL
                    End If
                    Dim sLogo As String = iLiveryWebServiceURL

                    dicMessage = Functions.GetCompanyInfo(hdCustomerID.Value, m_ConnectString, hdLanguage.Value)
                    Dim comAddress As String = ""
                    Dim comCityStateZIP As String = ""
                    Dim strEmail As String = ""

                    Dim phone As String = ""
                    Dim strFullTitle As String = ""
                    Dim isFSCA As Boolean = Functions.IsFullSteamCA(m_ConnectString)
                    ' Company details are read and shown only for the CA setup. Both language
                    ' branches write the same markup.
                    If dicMessage IsNot Nothing Then
                        If isFSCA Then

                            For Each pair As KeyValuePair(Of String, String) In dicMessage
                                Select Case pair.Key
                                    Case "Address"
                                        comAddress = pair.Value
                                    Case "Email"
                                        strEmail = pair.Value
                                    Case "Phone"
                                        phone = pair.Value
                                    Case "CityStateZipCode"
                                        comCityStateZIP = pair.Value
                                    Case "FullTitle"
                                        strFullTitle = pair.Value
                                End Select
                            Next

                            If (Not hdLanguage.Value.Equals("en-US")) Then
                                divComAddress.InnerHtml = String.Concat(comAddress, "</br>", comCityStateZIP)
                                divComEmail.InnerHtml = strEmail
                                divComPhone.InnerHtml = phone
                            Else
                                divComAddress.InnerHtml = String.Concat(comAddress, "</br>", comCityStateZIP)
                                divComEmail.InnerHtml = strEmail
                                divComPhone.InnerHtml = phone
                            End If
                        End If
                    End If

                    ' Fixed order for the client: title, address, email, phone, city/state/zip,
                    ' joined by "[[!]]". Outside the CA setup all five are empty, which gives four
                    ' bare separators.
                    Dim msgListObj As New List(Of String)
                    msgListObj.Add(strFullTitle)
                    msgListObj.Add(comAddress)
                    msgListObj.Add(strEmail)
                    msgListObj.Add(phone)
                    msgListObj.Add(comCityStateZIP)

                    Dim companyInfo As String = String.Join("[[!]]", msgListObj)

                    ' For the CA setup, a non-English page with no stored policy gets the built-in
                    ' French text, and the header and link text follow the language. Other setups
                    ' keep the policy and header text as they are.
                    Dim sTerms As String = Functions.GetCompanyPolicy(hdCustomerID.Value, m_ConnectString)
                    If (isFSCA) Then
                        If Not hdLanguage.Value.Equals("en-US") Then
                            If sTerms = "" Then sTerms = "Des frais de service, égaux au coût total du trajet, seront facturés pour toute annulation effectuée moins de 24 heures avant l'heure de prise en charge prévue dans la région métropolitaine de Boston, et moins de 24 heures avant l'heure locale en cas de trajet hors de l'État. SelleLor n'est pas responsable des vols ou des trains des passagers qui sont manqués, annulés, déviés ou retardés, ni de tout autre incident entraînant le non-respect de la politique d'annulation. Nous ferons de notre mieux pour répondre aux besoins du client dans ces cas, sous réserve de frais de temps d'attente, ou d'annulations tardives et de nouvelles réservations, sans porter préjudice aux autres clients ayant réservé. Les informations contenues dans ce document sont considérées comme véridiques et exactes, sauf correction notifiée à SelleLor. Pour toute réclamation concernant le service et pour obtenir des informations sur le transporteur, veuillez contacter SelleLor. Merci de ne pas obliger notre chauffeur à vous laisser au bord de la route. Soyez sages."
                            hdHeader.Value = "Conditions générales"
                            linkbutton.InnerText = "Conditions générales"
                        Else
                            hdHeader.Value = "Terms & Conditions"
                            linkbutton.InnerText = "Terms & Conditions"
                        End If
                    End If

                    hdTerms.Value = sTerms
                    hdCompanyInfo.Value = companyInfo
                    hdLogo.Value = sLogo
                    ' The country list is preselected with the company default, and Country
                    ' mirrors that selection.
                    Dim sCountry As String = Functions.GetDefaultCountry(m_ConnectString)
                    Functions.LoadCountryList(m_ConnectString, ddlCountry, sCountry, 0)
                    Country.Text = ddlCountry.SelectedItem.Value

                    Functions.GetCardTypeSaveAs(m_ConnectString, ddlSaveAs, "")
                    ' Config value with a "00000" fallback, used by the page's client side.
                    hdDefaultZip.Value = Utils.GetConfigKey("DefaultZip", "00000")

                Else
                    ' A first load without Info goes straight to result code 0.
                    divcontain.Visible = False

                    rediectToResultPage(0)
                    Return
                End If
            End If


        Catch ex As Exception
            ' Errors are only logged, with no redirect, so the page renders with whatever had been
            ' set before the failure.
            log.Error(ex)
        End Try
        loading.Style.Add("display", "none")
    End Sub


    ''' <summary>
    ''' Returns "-9999" when the company code or trip id is empty. Otherwise it sends company code,
    ''' trip, type and language, encrypted with EncryptParamsDataByAES, and returns the reply's
    ''' authenticationKey. An empty URL, an empty reply, a missing key (which raises when ToString
    ''' is called on Nothing) or any other error all lead to "".
    ''' </summary>
    Public Function GetAuthenticationKey() As String
        Dim strResult As String = String.Empty
        Try
            If hdCustCode.Value = "" Or hdTripID.Value = "" Then

                Return "-9999"
            Else
                ' Prepare encrypted parameters
                Dim jsonBody As String = "102_" & ProjectTools.EncryptParamsDataByAES(String.Format("{0}[$]{1}[$]{2}[$]{3}", hdCustCode.Value, hdTripID.Value, hdType.Value, hdLanguage.Value), "", True)

                ' Send POST request and get response
                Dim apiURL As String = ""
                apiURL = GroundPayAPI.GetELROLIAGroundPayFunctionURL("GetAuthenticationKey")
                Dim Response As String = ""
                If (apiURL > "") Then
                    Response = GroundPayAPI.CallGroundPayByURL(apiURL, jsonBody)
                End If

                ' Deserialize JSON response
                If Response > "" Then
                    ' A reply that is not valid JSON raises here and is caught by the general
                    ' handler below.
                    Dim jsonResponse As JObject = JObject.Parse(Response)
                    strResult = jsonResponse("authenticationKey").ToString()
                End If

            End If
            Return strResult
        Catch ex As System.Net.WebException
            log.Error("WebException in GetAuthenticationKey: " & ex.Message, ex)
            ' For HTTP errors, the response body is read and logged to help diagnose the remote
            ' failure. The method still returns "".
            If ex.Response IsNot Nothing Then
                Using responseStream = ex.Response.GetResponseStream()
                    Using reader = New StreamReader(responseStream)
                        Dim responseText As String = reader.ReadToEnd()
                        log.Error("Error response: " & responseText)
                    End Using
                End Using
            End If
        Catch ex As Exception
            log.Error("Error in GetAuthenticationKey: " & ex.Message, ex)
        End Try
        Return strResult
    End Function
    ''' <summary>
    ''' Unlike CallGetToken, this goes through GroundPayAPI.GetTokenByhostedPaymentsAccountId with
    ''' the connection string and numeric type. It logs only the reply's length. An empty type, a
    ''' Nothing reply or unparsable JSON all result in Nothing.
    ''' </summary>
    Public Function GetTokenByHostedPaymentsAccountId(ByVal hostedPaymentsAccountId As String) As GroundpayResponse
        Dim strResult As String = String.Empty
        Dim result As GroundpayResponse = Nothing
        Try

            Dim strParam = "102_" & ProjectTools.EncryptParamsDataByAES(String.Format("{0}[$]{1}[$]{2}[$]{3}", hdCustCode.Value, hdTripID.Value, hostedPaymentsAccountId, hdCustomerID.Value), "", True)

            strResult = GroundPayAPI.GetTokenByhostedPaymentsAccountId(strParam, m_ConnectString, CInt(hdType.Value))
            log.Info("Token Response length: " & If(strResult Is Nothing, 0, strResult.Length))

            result = JsonConvert.DeserializeObject(Of GroundpayResponse)(strResult)
        Catch ex As System.Net.WebException
            log.Error("WebException in GetTokenByHostedPaymentsAccountId: " & ex.Message, ex)
            If ex.Response IsNot Nothing Then
                Using responseStream = ex.Response.GetResponseStream()
                    Using reader = New StreamReader(responseStream)
                        Dim responseText As String = reader.ReadToEnd()
                        log.Error("Error response: " & responseText)
                    End Using
                End Using
            End If
        Catch ex As Exception
            log.Error("Error in GetTokenByHostedPaymentsAccountId: " & ex.Message, ex)
        End Try
        GetTokenByHostedPaymentsAccountId = result
    End Function
    'If iVirtualCard = 0 then not is reservation proccess 
    Private Sub rediectToResultPage(ByVal result As Integer, Optional iPaymentMethod As Integer = 0, Optional sToken As String = "", Optional sParam As String = "", Optional iVirtualCard As Integer = 0)
        If sParam = "" Then
            sParam = String.Format("{0}[!]{1}[!]{2}[!]{3}[!]{4}", hdCustCode.Value, result, iPaymentMethod, sToken, iVirtualCard)
        End If
        log.Info("Redirecting to Result.aspx with param: " & ProjectTools.Encrypt(sParam, False))
        ' Web types "2" and "3" get the "102_"-prefixed AES_ZR form that Result.aspx must decrypt.
        ' All other types use Encrypt.
        If (isWebType.Value = "2") Or (isWebType.Value = "3") Then
            Response.Redirect(String.Format("Result.aspx?result={0}", "102_" & ProjectTools.EncryptParamsDataByAES_ZR(sParam, "", True)), False)
        Else
            Response.Redirect(String.Format("Result.aspx?result={0}", ProjectTools.Encrypt(sParam, False)), False)
        End If
    End Sub

    ''' <summary>
    ''' Types 2 and 3 skip the customer lookup. "US", "USA" (case-insensitive) and empty all become
    ''' "United States" before the Country table lookup, so type "2" always resolves that row. The
    ''' m_ConnectString parameter hides the field of the same name.
    ''' </summary>
    Private Function GetCountryCode(ByVal sType As String, ByVal sCustomerID As String, ByVal m_ConnectString As String) As String
        Dim sCountry As String = ""
        If sType <> "2" And sType <> "3" Then
            Dim oCust As Customer = CustomerService.GetCustomerByID(sCustomerID, m_ConnectString)
            sCountry = oCust.Country
        End If

        If UCase(sCountry) = "US" Or sCountry = "" Or UCase(sCountry) = "USA" Then
            sCountry = "United States"
        End If
        Dim result As String = Utils.ObjectToString(Functions.ExecuteScalarQuery(String.Format("select GroundPayCountry from Country where Name = '{0}' ", Utils.EscQuote(sCountry)), m_ConnectString))
        GetCountryCode = result
    End Function


    ''' <summary>
    ''' Builds matching "Field = value" lists of old and new values for changed fields only, joined
    ''' by ", ", with the account masked through HideCardNumber. For example, if only the zip
    ''' changes from A to B, FromData is "Card_Zip = A" and ToData is "Card_Zip = B". A trip with no
    ''' previous account and no previous name logs "Client Submitted Card" as the old data instead.
    ''' </summary>
    Private Sub LogCreditCardChanges(ByVal resOld As ResDetailLine, ByVal sCustomerAcct As String,
                                                ByVal sNameOnCard As String, ByVal expDateCard As Date, ByVal sAddressCard As String, ByVal sZip As String, ByVal sCardType As String)
        Dim strTextOld As String = ""
        Dim strText As String = ""
        If resOld.CustomerAcct <> sCustomerAcct Then
            strTextOld = String.Format("CustomerAcct = {0}", Utils.HideCardNumber(resOld.CustomerAcct, -1))
            strText = String.Format("CustomerAcct = {0}", Utils.HideCardNumber(sCustomerAcct, -1))
        End If
        If resOld.AcctName <> sNameOnCard Then
            If strTextOld > "" Then
                strTextOld = String.Format("{0}, AcctName = {1}", strTextOld, resOld.AcctName)
                strText = String.Format("{0}, AcctName = {1}", strText, sNameOnCard)
            Else
                strTextOld = String.Format("AcctName = {0}", resOld.AcctName)
                strText = String.Format("AcctName = {0}", sNameOnCard)
            End If
        End If
        If resOld.Card_ExpDt <> expDateCard Then
            If strTextOld > "" Then
                strTextOld = String.Format("{0}, Card_ExpDt = {1}", strTextOld, resOld.Card_ExpDt)
                strText = String.Format("{0}, Card_ExpDt = {1}", strText, expDateCard)
            Else
                strTextOld = String.Format("Card_ExpDt = {0}", resOld.Card_ExpDt)
                strText = String.Format("Card_ExpDt = {0}", expDateCard)
            End If
        End If
        If resOld.Card_Street <> sAddressCard Then
            If strTextOld > "" Then
                strTextOld = String.Format("{0}, Card_Street = {1}", strTextOld, resOld.Card_Street)
                strText = String.Format("{0}, Card_Street = {1}", strText, sAddressCard)
            Else
                strTextOld = String.Format("Card_Street = {0}", resOld.Card_Street)
                strText = String.Format("Card_Street = {0}", sAddressCard)
            End If
        End If
        If resOld.Card_Zip <> sZip Then
            If strTextOld > "" Then
                strTextOld = String.Format("{0}, Card_Zip = {1}", strTextOld, resOld.Card_Zip)
                strText = String.Format("{0}, Card_Zip = {1}", strText, sZip)
            Else
                strTextOld = String.Format("Card_Zip = {0}", resOld.Card_Zip)
                strText = String.Format("Card_Zip = {0}", sZip)
            End If
        End If
        If resOld.Card_Type <> sCardType Then
            If strTextOld > "" Then
                strTextOld = String.Format("{0}, Card_Type = {1}", strTextOld, resOld.Card_Type)
                strText = String.Format("{0}, Card_Type = {1}", strText, sCardType)
            Else
                strTextOld = String.Format("Card_Type = {0}", resOld.Card_Type)
                strText = String.Format("Card_Type = {0}", sCardType)
            End If
        End If
        'Client Information Updated / Client Submitted Card
        If resOld.CustomerAcct = "" And resOld.AcctName = "" Then
            strTextOld = "Client Submitted Card"
        End If
        ' The insert is parameterized, with the customer id in OperatorID. A row is written even
        ' when no field changed, with both texts empty.
        Dim sSQL As String = "insert into EventLog (DateTimeStamp, OperatorID, TripID, Category, FromData, ToData) values(getdate(),@OperatorID,@TripID,@Category,@FromData,@ToData)"
        'Logging at EventLog
        Using connection As New SqlConnection(m_ConnectString)
            connection.Open()
            Using command As New SqlCommand(sSQL, connection)
                command.Parameters.AddWithValue("@OperatorID", hdCustomerID.Value)
                command.Parameters.AddWithValue("@TripID", hdTripID.Value)
                command.Parameters.AddWithValue("@Category", "GroundPay Charge Info")
                command.Parameters.AddWithValue("@FromData", strTextOld)
                command.Parameters.AddWithValue("@ToData", strText)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same pattern as CallGetToken. Load ignores what this returns, so a failed token update shows
    ''' up only in the log.
    ''' </summary>
    Private Function CallUpdateTokenAPI(ByVal sURL As String, ByVal sTokenizedParam As String) As GroundpayResponse
        Dim gpResponse As GroundpayResponse = Nothing

        Try
            Dim jsonString = GroundPayAPI.CallGroundPayByURL(sURL, "102_" & ProjectTools.EncryptParamsDataByAES256(sTokenizedParam, "", True))

            gpResponse = JsonConvert.DeserializeObject(Of GroundpayResponse)(jsonString)
        Catch ex As Exception
            log.Error(ex)
        End Try

        CallUpdateTokenAPI = gpResponse
    End Function
    ''' <summary>
    ''' Posts the secret and the client's captcha response as query parameters to the verify URL,
    ''' and returns True only when the JSON has a "success" key that converts to True. It has no Try
    ''' block, so network or parse errors reach the caller.
    ''' </summary>
    Public Function CheckValid(gRecaptchaResponse As String) As Boolean

        Dim strRecaptchaPrivate As String = Utils.GetConfigKey("RecaptchaSecretKey", "")
        Dim captchaRequest As WebRequest = WebRequest.Create(Utils.GetConfigKey("RecaptchaVerifyURL", "https://www.google.com/recaptcha/api/siteverify") & "?secret=" & strRecaptchaPrivate & "&response=" & gRecaptchaResponse)
        captchaRequest.Method = "POST"
        Using captchaResponse As WebResponse = captchaRequest.GetResponse()
            Using responseStream As Stream = captchaResponse.GetResponseStream()
                Using reader As StreamReader = New StreamReader(responseStream)
                    Dim details As Dictionary(Of String, Object)
                    Dim result As String = reader.ReadToEnd()
                    details = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(result)
                    If details.ContainsKey("success") AndAlso CBool(details("success")) = True Then
                        Return True
                    End If
                    Return False
                End Using
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Only the CA setup looks at browser languages. A first preference starting with "fr" (for
    ''' example "fr-FR") gives fr-CA, and every other case, including no header, gives en-US.
    ''' </summary>
    Public Function GetLanguageTag(ByVal sConnectString As String) As String
        Dim isFSCA As Boolean = Functions.IsFullSteamCA(sConnectString)

        If Not isFSCA Then
            Return "en-US"
        End If

        If Request.UserLanguages IsNot Nothing AndAlso Request.UserLanguages.Length > 0 Then
            Dim lang As String = Request.UserLanguages(0).ToLower()

            If lang.StartsWith("fr") Then
                Return "fr-CA"
            ElseIf lang.ToUpper.Equals("en-US") Then
                Return "en-US"
            End If
        End If

        Return "en-US" ' Default
    End Function
    ''' <summary>
    ''' Only the exact value "fr-CA" selects French, and any other hdLanguage, including empty,
    ''' gives English.
    ''' </summary>
    Public Function GetText(ByVal enText As String, ByVal frText As String) As String
        If hdLanguage.Value = "fr-CA" Then
            Return frText
        Else
            Return enText
        End If
    End Function
    ''' <summary>
    ''' Outside the CA setup it writes fixed English labels, hides the language switch and sets
    ''' hdIsCA to "0". The CA setup writes localized labels with required-field star spans, shows
    ''' the switch, sets hdIsCA to "1" and adds a provider note that includes the company name.
    ''' Errors are logged, and labels already written stay as they are.
    ''' </summary>
    Private Sub LoadGroundPayCA(ByVal strConnect As String)
        Try
            Dim isFSCA As Boolean = Functions.IsFullSteamCA(strConnect)

            If Not isFSCA Then
                divCardNumber.InnerText = "Card number:"
                divLabelCVV.InnerText = "Code CVV :"
                divNameCard.InnerText = "Name on card:"
                divBillingAddress.InnerText = "Card billing street address:"
                divZipPostal.InnerText = "Zip/Postal code:"
                divCountryLabel.InnerText = "Country:"

                divSaveAsLabel.InnerText = "Save As:"
                divCardExpLabel.InnerText = "Card expiration:"
                divapcha.InnerText = "CAPTCHA:"
                divapcha2.InnerText = "This question is to prevent automated spam submissions."
                loading.InnerText = "Processing..."
                divCountryLabel.Visible = True
                btnSubmit.Text = "Save"
                btnCancel.InnerText = "Cancel"
                fieldset.Style.Add("margin-top", "0px")
                langswitchcontainer.Style.Add("display", "none")
                hdIsCA.Value = "0"

            Else

                fieldset.Style.Add("margin-top", "-30px")
                langswitchcontainer.Style.Add("display", "block")
                hdIsCA.Value = "1"
                divCardNumber.InnerHtml = "" & GetText("Card number: ", "Numéro de carte:") & "<span id=""Span1"" class=""Require"">*</span>"
                divLabelCVV.InnerHtml = GetText("Code CVV:", "Code de sécurité:") & "<span  class=""Require"">*</span>"
                divNameCard.InnerHtml = GetText("Name on card:", "Nom sur la carte:") & "<span id=""Span3"" class=""Require"">*</span>"
                divBillingAddress.InnerHtml = GetText("Card billing street address:", "Adresse de facturation:") & "<span id=""starStreet"" class=""Require"">*</span>"
                divZipPostal.InnerHtml = GetText("Zip/Postal code:", "Code postal:") & "<span id=""starZip"" class=""Require"">*</span>"
                divCountryLabel.InnerHtml = GetText("Country:", "Pays:")
                divSaveAsLabel.InnerHtml = GetText("Save As:", "Sauvegarder sous:")
                divCardExpLabel.InnerHtml = GetText("Card expiration:", "Date d'expiration")
                loading.InnerText = GetText("Processing...", "En cours de traitement...")
                btnSubmit.Text = GetText("Save", "Sauvegarder")
                btnCancel.InnerText = GetText("Cancel", "Annuler") ' Annuler
                ' The French button captions are longer, so both buttons are widened to 130px.
                If btnCancel.InnerText.Equals("Annuler") Then
                    btnCancel.Style("width") = "130px"
                    btnSubmit.Style("width") = "130px"
                End If

                divapcha.InnerText = GetText("CAPTCHA:", "CAPTCHA")
                divapcha2.InnerText = GetText("This question is to prevent automated spam submissions.", "Cette question vise à empêcher les soumissions automatisées de spam.")
                Dim sCompanyName As String = Functions.GetCompanyName(hdCustCode.Value)
                Dim englishText As String = "*" + sCompanyName + " Pay payment services are provided by Fullsteam Operations LLC in the United States and FS Payments Canada Ltd. in Canada."
                Dim frenchText As String = "*Les services de paiement " + sCompanyName + " Pay sont fournis par Fullsteam Operations LLC aux États-Unis et par FS Payments Canada Ltd. au Canada."

                divRRPA.InnerText = GetText(englishText, frenchText)
            End If
        Catch ex As Exception
            log.Error(ex)

        End Try


    End Sub


End Class
