' Implements a web page where a customer enters a credit card for a trip, a customer, a billing
' account or a company, identified by the encrypted Info query parameter. On the first request,
' CreateCC_Load decodes Info, splits it on "[[!]]", and copies the fields into hidden fields. It
' then resolves the per-customer connection string, checks that the link has not expired and the
' request is still open, and fills the form, redirecting to Result.aspx when any check fails. On
' submit, btnSubmit_Click decodes Info again and sends the entered card to a tokenizing function
' through GetTokenClearText. On success it writes the masked card and token to the tables chosen
' by hdType, then redirects to Result.aspx with an encoded result string. Hidden fields carry the
' decoded values and isWebType across the postback, while m_ConnectString has to be set again
' inside each handler before any database call.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports System.Data.SqlClient
Imports Newtonsoft.Json

Partial Public Class ELROLIACreateCC
    Inherits StringResourcePage

    Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' Set from the customer code in CreateCC_Load on the first request and again in
    ''' btnSubmit_Click. Methods that read it, such as GetTokenByHostedPaymentsAccountId and
    ''' LogCreditCardChanges, only see a value after one of those assignments has run in the same
    ''' request.
    ''' </summary>
    Dim m_ConnectString As String
    ''' <summary>
    ''' Encrypts sTokenizedParam with the AES256 helper, prefixes "102_", posts it to sURL and
    ''' deserializes the JSON reply. Any exception, including a bad URL or unparsable JSON, is
    ''' logged and Nothing is returned, so callers must test for Nothing.
    ''' </summary>
    Private Function CallPreAuthByHostedPaymentsAccountId(ByVal sURL As String, ByVal sTokenizedParam As String) As GroundpayResponse
        Dim oRes As GroundpayResponse = Nothing
        Try
            ' The "102_" prefix marks the newer encoding; the same prefix test in CreateCC_Load
            ' and btnSubmit_Click picks which decrypt routine reads the Info parameter.
            Dim sResponse = GroundPayAPI.CallGroundPayByURL(sURL, "102_" & ProjectTools.EncryptParamsDataByAES256(sTokenizedParam, "", True))
            oRes = JsonConvert.DeserializeObject(Of GroundpayResponse)(sResponse)

        Catch ex As Exception
            log.Error(ex)
        End Try

        Return oRes
    End Function

    ''' <summary>
    ''' Follows exactly the same steps as CallPreAuthByHostedPaymentsAccountId and
    ''' CallUpdateTokenAPI; only the sURL passed in distinguishes the service call, and failures
    ''' likewise come back as Nothing.
    ''' </summary>
    Private Function CallGetToken(ByVal sURL As String, ByVal sTokenizedParam As String) As GroundpayResponse
        Dim oRes As GroundpayResponse = Nothing
        Try

            Dim sResponse = GroundPayAPI.CallGroundPayByURL(sURL, "102_" & ProjectTools.EncryptParamsDataByAES256(sTokenizedParam, "", True))
            oRes = JsonConvert.DeserializeObject(Of GroundpayResponse)(sResponse)

        Catch ex As Exception
            log.Error(ex)
        End Try

        Return oRes
    End Function

    ''' <summary>
    ''' Returns the hidden field only when CreateCC_Load stored the external script address in it,
    ''' which happens when the owner credential contains "-EXT". Every other case, including a
    ''' postback where the field is empty, uses the HostedControlsJavaScriptURL config key with its
    ''' built-in default.
    ''' </summary>
    Public Function GetHostedControlsJavaScriptURL() As String
        If hdHostedControlsJavaScriptURL.Value = "https://hostedpayments-ext.fullsteampay.net/js/hostedcontrols/2.0.0/fullsteam.hostedcontrols.js" Then
            Return hdHostedControlsJavaScriptURL.Value
        Else
            Return Utils.GetConfigKey("HostedControlsJavaScriptURL", "https://hostedpayments.fullsteampay.net/js/hostedcontrols/2.0.0/fullsteam.hostedcontrols.js")
        End If
    End Function

    ''' <summary>
    ''' Runs on every request, but the real setup only happens on the first GET that carries Info.
    ''' The loading indicator is shown at the start and hidden at the end, and any exception inside
    ''' the Try is logged rather than shown to the user.
    ''' </summary>
    Private Sub CreateCC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Functions.SetVersionLable(lbVersion)
        loading.Style.Add("display", "block")
        log.Info("Request.Url: " + Request.Url.ToString())
        Try
            Dim sHostedPaymentsAccountId = Request.Form.Item("HostedPaymentsAccountId")
            ' A form post with a non-empty HostedPaymentsAccountId does nothing in this handler;
            ' otherwise the setup below runs only when the page is not posting back. The string
            ' comparison > "" is true for any non-empty value.
            If sHostedPaymentsAccountId IsNot Nothing AndAlso sHostedPaymentsAccountId > "" Then
            ElseIf Not IsPostBack Then
                ' The month and year lists are filled only on the first request; GetTokenClearText
                ' and btnSubmit_Click later convert their SelectedValue to Integer.
                Functions.LoadDataExpirationMonth(ddlHostedExpirationMonth)
                Functions.LoadDataExpirationYear(ddlHostedExpirationYear)

                If Request.QueryString("Info") IsNot Nothing Then
                    Dim sParam As String = Request.QueryString("Info")
                    Dim originalParam = ""

                    ' isWebType starts at "0", becomes "3" for the "102_" encoding, and may be
                    ' overridden by field 8 below. rediectToResultPage reads it to pick the result
                    ' encoding, and the captcha rule reads it as well.
                    isWebType.Value = "0"
                    'new encrypt
                    If Not String.IsNullOrEmpty(sParam) AndAlso sParam.StartsWith("102_") Then
                        originalParam = ProjectTools.DecryptParamsDataByAESZR(sParam, "", True)
                        isWebType.Value = "3"
                    Else
                        originalParam = ProjectTools.Decrypt(sParam, False)
                    End If


                    ' Field layout: 0 trip ID, 1 customer ID, 2 customer code, 3 invoice request
                    ' date, 4 invoice request number, 5 type, 6 entity ID, 7 card form type, 8 web
                    ' type, 9 flag. For example, a decoded string with 6 fields sets hdType from
                    ' field 5, leaves hdEntityID untouched, keeps hdLcType at "0" and leaves
                    ' isWebType unchanged.
                    Dim arrInfo() As String = Split(originalParam, "[[!]]")
                    Dim invoiceDateReq As DateTime

                    ' Fewer than two fields (an empty or undecodable Info) goes to the Else
                    ' branch, which redirects with result 0.
                    If arrInfo.Length > 1 Then


                        Me.hdTripID.Value = arrInfo(0)

                        ' When a trip ID is present and field 9 equals "1", the set-as-default
                        ' option is hidden. btnSubmit_Click uses the same field 9 value to skip
                        ' the customer account history insert.
                        If hdTripID.Value > "" Or hdTripID.Value.Equals("0") Then
                            If arrInfo.Length > 9 AndAlso arrInfo(9).Equals("1") Then
                                divSetDefault.Style.Add("display", "none")
                            End If
                        End If
                        ' Field 9 is read again through Utils.SplitStringBySeparator, with "0"
                        ' passed as the fallback for a shorter string.
                        hdPaymentbutton.Value = Utils.SplitStringBySeparator(originalParam, "[[!]]", 9, "0")
                        Me.hdCustomerID.Value = arrInfo(1)
                        Me.hdCustCode.Value = arrInfo(2)
                        log.Info(hdCustCode.Value)
                        ' The invoice request date is later combined with the configured expiry
                        ' hours. A value that Date.Parse rejects throws and ends setup through the
                        ' outer Catch.
                        invoiceDateReq = Date.Parse(arrInfo(3))
                        ' Every database call after this line targets the database selected by the
                        ' customer code in field 2.
                        m_ConnectString = Functions.GetConnectStringByCustCode(hdCustCode.Value)
                        Me.hdInvoiceNumReq.Value = arrInfo(4)
                        Me.hdType.Value = "0"
                        If arrInfo.Length > 5 Then
                            Me.hdType.Value = arrInfo(5)
                        End If


                        If arrInfo.Length > 6 Then
                            Me.hdEntityID.Value = arrInfo(6)
                        End If

                        Me.hdLcType.Value = "0"
                        If arrInfo.Length > 7 Then
                            Me.hdLcType.Value = arrInfo(7)
                        End If

                        'get isWebType
                        If arrInfo.Length > 8 AndAlso (arrInfo(8) = "1" Or arrInfo(8) = "2" Or arrInfo(8) = "4" Or arrInfo(8) = "5" Or arrInfo(8) = "6") Then
                            isWebType.Value = arrInfo(8)
                        End If
                        ' The owner ID stays "0" unless the type is "0" (a trip), in which case it
                        ' is looked up from the trip. Of the values that GetGroundPayInfo fills
                        ' in, this method only examines the credential string.
                        Dim dbOwnerID = "0"
                        If hdType.Value = "0" Then
                            dbOwnerID = Functions.GetOwnerIDByTripID(m_ConnectString, hdTripID.Value)
                        End If

                        Dim ownerGroundPayCredential = ""
                        Dim username As String = ""
                        Dim password As String = ""
                        Dim subsid As String = ""

                        Functions.GetGroundPayInfo(m_ConnectString, dbOwnerID, username, password, subsid, ownerGroundPayCredential)

                        ' A credential containing "-EXT" in any letter case stores the external
                        ' script address, which GetHostedControlsJavaScriptURL then returns.
                        If (ownerGroundPayCredential.ToUpper().Contains("-EXT")) Then
                            hdHostedControlsJavaScriptURL.Value = "https://hostedpayments-ext.fullsteampay.net/js/hostedcontrols/2.0.0/fullsteam.hostedcontrols.js"
                        End If
                        Dim hideCaptcha As String = Functions.GetHideCaptcha(m_ConnectString)
                        ' For any non-zero web type, or for type "0", the stored hide-captcha
                        ' setting is overridden with "0". In those cases the captcha is shown
                        ' whenever Utils.IsCaptchaEnabled is true; otherwise a stored "1" hides
                        ' it.
                        If (isWebType.Value <> "0" Or hdType.Value = "0") Then
                            hideCaptcha = "0"
                        End If

                        If Utils.IsCaptchaEnabled() And hideCaptcha <> "1" Then
                            isShowCaptcha.Value = "1"
                        End If

                        ' The asterisks only mark street and ZIP as required on the form; nothing
                        ' in this file checks them on submit.
                        If Functions.GetEnforceEnteringStreetAddressAndZIP(m_ConnectString) Then
                            starStreet.InnerText = "*"
                            starZip.InnerText = "*"
                        Else
                            starStreet.InnerText = ""
                            starZip.InnerText = ""
                        End If
                    Else
                        ' Reached when Info decodes to fewer than two fields; the form is hidden
                        ' and result 0 is sent.
                        divcontain.Visible = False
                        hdTripID.Value = ""
                        rediectToResultPage(0)
                        Exit Sub
                    End If

                    ' The hidden field string is compared with the number 1 through VB conversion,
                    ' so "1" selects the "Add Credit Card" heading.
                    If hdLcType.Value = 1 Then
                        legendCardType.InnerText = "Add Credit Card"
                    Else
                        legendCardType.InnerText = "Credit Card Information"
                    End If

                    ' A request status of 0 lets the page continue. The expiry test runs first:
                    ' with invoice time 10:00 and expireInHour 24, any database time after 10:00
                    ' on the next day sends result 0. A status of 1 sends result 2, 4 sends result
                    ' 3, and any other non-zero status sends result 0.
                    Dim result = ResdetailExtensionService.CheckiDataCustomerReq(Me.hdInvoiceNumReq.Value, m_ConnectString, invoiceDateReq)
                    Dim dNow As DateTime = Functions.GetDateTimeStamp(m_ConnectString)

                    Dim expireInHour As Integer = Functions.GetExprireInHour(m_ConnectString)

                    If (dNow > invoiceDateReq.AddHours(expireInHour)) Then
                        divcontain.Visible = False
                        Me.hdTripID.Value = ""
                        rediectToResultPage(0)
                        Exit Sub
                    ElseIf result <> 0 Then

                        divcontain.Visible = False
                        PaymentAccountIdform.Visible = False
                        If result = 1 Then
                            rediectToResultPage(2)
                        ElseIf result = 4 Then
                            rediectToResultPage(3)
                        Else
                            rediectToResultPage(0)
                        End If
                    End If

                    divSuccessMessage.Visible = False
                    ''get result 
                    Me.hdTripID.Value = arrInfo(0)
                    Me.hdCustomerID.Value = arrInfo(1)
                    Dim contactName = ""
                    ' Customer ID "0" means there is no customer to look up. Otherwise the contact
                    ' name is used, falling back to the customer name when the contact name is
                    ' empty.
                    If arrInfo(1) <> "0" Then
                        contactName = CustomerService.GetContactNameByCustomerID(arrInfo(1), m_ConnectString)
                        If contactName.Equals("") Then
                            contactName = CustomerService.GetNameByCustomerID(arrInfo(1), m_ConnectString)
                        End If
                    End If
                    ' The type controls the heading: "0" shows trip ID and contact, "1" contact
                    ' only, "2" billing account and "3" company, both using the entity ID and
                    ' hiding the set-as-default option. Only the contact name passes through
                    ' HtmlEncode.
                    Select Case hdType.Value
                        Case "0"
                            divTripID.InnerHtml = "Trip ID:  " + vbCrLf + arrInfo(0)
                            divContactName.InnerHtml = "Contact Name:" + vbCrLf + HttpUtility.HtmlEncode(contactName)
                        Case "1"
                            divContactName.InnerHtml = "Contact Name:" + vbCrLf + HttpUtility.HtmlEncode(contactName)
                        Case "2"
                            divContactName.InnerHtml = "Billing Account:" + vbCrLf + hdEntityID.Value
                            divSetDefault.Style.Add("display", "none")
                        Case "3"
                            divContactName.InnerHtml = "Company:" + vbCrLf + hdEntityID.Value
                            divSetDefault.Style.Add("display", "none")
                    End Select

                    ' The service URL is looked up in the shared ELROLIA database, not the
                    ' per-customer one. For example, "host/api/Service.svc" is lowercased, loses
                    ' "service.svc", and becomes "host/api/CompanyLogos/companyLogoL.jpg?v1".
                    Dim url = Functions.GetZenveRelWebServiceURL(Me.hdCustCode.Value, System.Configuration.ConfigurationManager.ConnectionStrings("sqlConnectionStringELROLIA").ConnectionString)
                    If url > "" Then
                        url = url.ToLower().Replace("service.svc", "") + "CompanyLogos/companyLogoL.jpg?v1"
                        companyLogo.Src = url
                    End If

                    ' Fills the country list with the database default preselected and the card
                    ' save-as list; btnSubmit_Click reads both SelectedValue properties.
                    Dim defaultCountry = Functions.GetDefaultCountry(m_ConnectString)
                    Functions.LoadCountryList(m_ConnectString, ddlCountry, defaultCountry, 0)
                    Functions.GetCardTypeSaveAs(m_ConnectString, ddlSaveAs, "")
                Else
                    ' A first request with no Info parameter at all also redirects with result 0.
                    divcontain.Visible = False
                    rediectToResultPage(0)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
        ' Runs after a normal setup or after a logged exception, so the indicator is hidden in
        ' both cases.
        loading.Style.Add("display", "none")
    End Sub


    Public Function GetAuthenticationKey() As String
        ' Always returns the same fixed string, regardless of page state.
        Return "-9999"
    End Function

    ''' <summary>
    ''' Generate Token by calling GroundPay service
    ''' </summary>
    ''' <param name="hostedPaymentsAccountId"></param>
    ''' <returns></returns>
    Public Function GetTokenByHostedPaymentsAccountId(ByVal hostedPaymentsAccountId As String) As GroundpayResponse
        ' Joins customer code, trip ID, the account ID and customer ID with "[$]" and encrypts
        ' them with EncryptParamsDataByAES (not the AES256 variant). The result is sent with
        ' m_ConnectString and hdType, so the hidden fields and the connection string must already
        ' be set.
        Dim responseResult As GroundpayResponse = Nothing
        Try

            Dim sParam = "102_" & ProjectTools.EncryptParamsDataByAES(String.Format("{0}[$]{1}[$]{2}[$]{3}", hdCustCode.Value, hdTripID.Value, hostedPaymentsAccountId, hdCustomerID.Value), "", True)
            Dim sResponse As String = GroundPayAPI.GetTokenByhostedPaymentsAccountId(sParam, m_ConnectString, hdType.Value)
            ' The reply is logged exactly as received, before it is deserialized.
            log.Info("Token Response: " & sResponse) ' Log the full response
            responseResult = JsonConvert.DeserializeObject(Of GroundpayResponse)(sResponse)
        Catch ex As System.Net.WebException
            log.Error("WebException in GetTokenByHostedPaymentsAccountId: " & ex.Message, ex)
            ' A WebException may carry the service's error body; it is read and logged. Every
            ' failure path returns Nothing.
            If ex.Response IsNot Nothing Then
                Using responseStream = ex.Response.GetResponseStream()
                    Using reader As New IO.StreamReader(responseStream)
                        Dim errorResponse As String = reader.ReadToEnd()
                        log.Error("Error response: " & errorResponse)
                    End Using
                End Using
            End If
        Catch ex As Exception
            log.Error("Error in GetTokenByHostedPaymentsAccountId: " & ex.Message, ex)
        End Try
        Return responseResult
    End Function
    ''' <summary>
    ''' Unless the caller supplies sParam, builds five "[!]" fields: customer code, result, payment
    ''' method, token and virtual card. For example, customer "ABC" with result 2 gives
    ''' "ABC[!]2[!]0[!][!]0". This page sends 0 for a bad or expired link, 1 for success, 2 and 3
    ''' from the request status, and 7 for a failed token or recheck.
    ''' </summary>
    Private Sub rediectToResultPage(ByVal result As Integer, Optional ByVal iPaymentMethod As Integer = 0, Optional ByVal sToken As String = "", Optional ByVal sParam As String = "", Optional ByVal iVirtualCard As Integer = 0)
        If sParam = "" Then
            sParam = String.Format("{0}[!]{1}[!]{2}[!]{3}[!]{4}", hdCustCode.Value, result, iPaymentMethod, sToken, iVirtualCard)
        End If
        ' The log always shows the ProjectTools.Encrypt form, even when the redirect below uses
        ' the other encoding.
        log.Info("Redirecting to Result.aspx with param: " & ProjectTools.Encrypt(sParam, False))
        ' Web types "2" and "3" get the "102_" prefixed encoding; all others use
        ' ProjectTools.Encrypt. Because the redirect is called with False, the request keeps
        ' running, so callers use Exit Sub to stop.
        If isWebType.Value = "2" Or isWebType.Value = "3" Then
            Response.Redirect(String.Format("Result.aspx?result={0}", "102_" & ProjectTools.EncryptParamsDataByAES_ZR(sParam, "", True)), False)
        Else
            Response.Redirect(String.Format("Result.aspx?result={0}", ProjectTools.Encrypt(sParam, False)), False)
        End If
    End Sub

    ''' <summary>
    ''' For types other than "2" and "3", reads the customer's country. "US", "USA" in any case, or
    ''' an empty value becomes "United States", so types "2" and "3" always look up "United States".
    ''' The GroundPayCountry column for that Country name is returned as a string.
    ''' </summary>
    Private Function GetCountryCode(ByVal sType As String, ByVal sCustomerID As String, ByVal m_ConnectString As String) As String
        Dim country As String = ""
        If sType <> "2" And sType <> "3" Then
            Dim customer As Customer = CustomerService.GetCustomerByID(sCustomerID, m_ConnectString)
            country = customer.Country
        End If

        If UCase(country) = "US" Or country = "" Or UCase(country) = "USA" Then
            country = "United States"
        End If
        Return Utils.ObjectToString(Functions.ExecuteScalarQuery(String.Format("select GroundPayCountry from Country where Name = '{0}' ", Utils.EscQuote(country)), m_ConnectString))
    End Function

    ''' <summary>
    ''' Compares the trip line read before the update with the new values and builds matching "Field
    ''' = value" lists for FromData and ToData, masking card numbers with HideCardNumber. For
    ''' example, if only the ZIP changes from 111 to 222, the lists are "Card_Zip = 111" and
    ''' "Card_Zip = 222".
    ''' </summary>
    Private Sub LogCreditCardChanges(ByVal resOld As ResDetailLine, ByVal sCustomerAcct As String, ByVal sNameOnCard As String, ByVal expDateCard As DateTime, ByVal sAddressCard As String, ByVal sZip As String, ByVal sCardType As String)

        Dim sOldData As String = ""
        Dim sNewData As String = ""

        If resOld.CustomerAcct <> sCustomerAcct Then
            sOldData = String.Format("CustomerAcct = {0}", Utils.HideCardNumber(resOld.CustomerAcct, -1))
            sNewData = String.Format("CustomerAcct = {0}", Utils.HideCardNumber(sCustomerAcct, -1))
        End If

        If resOld.AcctName <> sNameOnCard Then
            ' The first differing field starts each list and later ones are appended after a
            ' comma, so both lists always name the same fields in the same order.
            If sOldData > "" Then
                sOldData = String.Format("{0}, AcctName = {1}", sOldData, resOld.AcctName)
                sNewData = String.Format("{0}, AcctName = {1}", sNewData, sNameOnCard)

            Else
                sOldData = String.Format("AcctName = {0}", resOld.AcctName)
                sNewData = String.Format("AcctName = {0}", sNameOnCard)
            End If
        End If

        If resOld.Card_ExpDt <> expDateCard Then
            If sOldData > "" Then
                sOldData = String.Format("{0}, Card_ExpDt = {1}", sOldData, resOld.Card_ExpDt)
                sNewData = String.Format("{0}, Card_ExpDt = {1}", sNewData, expDateCard)

            Else
                sOldData = String.Format("Card_ExpDt = {0}", resOld.Card_ExpDt)
                sNewData = String.Format("Card_ExpDt = {0}", expDateCard)
            End If
        End If

        If resOld.Card_Street <> sAddressCard Then
            If sOldData > "" Then
                sOldData = String.Format("{0}, Card_Street = {1}", sOldData, resOld.Card_Street)
                sNewData = String.Format("{0}, Card_Street = {1}", sNewData, sAddressCard)
            Else
                sOldData = String.Format("Card_Street = {0}", resOld.Card_Street)
                sNewData = String.Format("Card_Street = {0}", sAddressCard)
            End If
        End If

        If resOld.Card_Zip <> sZip Then
            If sOldData > "" Then
                sOldData = String.Format("{0}, Card_Zip = {1}", sOldData, resOld.Card_Zip)
                sNewData = String.Format("{0}, Card_Zip = {1}", sNewData, sZip)
            Else
                sOldData = String.Format("Card_Zip = {0}", resOld.Card_Zip)
                sNewData = String.Format("Card_Zip = {0}", sZip)
            End If
        End If

        If resOld.Card_Type <> sCardType Then
            If sOldData > "" Then
                sOldData = String.Format("{0}, Card_Type = {1}", sOldData, resOld.Card_Type)
                sNewData = String.Format("{0}, Card_Type = {1}", sNewData, sCardType)
            Else
                sOldData = String.Format("Card_Type = {0}", resOld.Card_Type)
                sNewData = String.Format("Card_Type = {0}", sCardType)
            End If
        End If

        ' When the trip had no card number and no account name, FromData is replaced by "Client
        ' Submitted Card", while ToData keeps the built list.
        If resOld.CustomerAcct = "" And resOld.AcctName = "" Then
            sOldData = "Client Submitted Card"
        End If

        ' Exactly one EventLog row is inserted per call, with a database timestamp and the
        ' customer ID as operator, even when no field differed and both lists are empty.
        Dim sqlLogData As String = "insert into EventLog (DateTimeStamp, OperatorID, TripID, Category, FromData, ToData) values(getdate(),@OperatorID,@TripID,@Category,@FromData,@ToData)"

        Using con As New SqlConnection(m_ConnectString)
            con.Open()
            Using cmd As New SqlCommand(sqlLogData, con)
                cmd.Parameters.AddWithValue("@OperatorID", hdCustomerID.Value)
                cmd.Parameters.AddWithValue("@TripID", hdTripID.Value)
                cmd.Parameters.AddWithValue("@Category", "GroundPay Charge Info")
                cmd.Parameters.AddWithValue("@FromData", sOldData)
                cmd.Parameters.AddWithValue("@ToData", sNewData)
                cmd.ExecuteNonQuery()
            End Using
        End Using

    End Sub

    ''' <summary>
    ''' Uses the same encrypt, post and deserialize steps as CallGetToken, returning Nothing when
    ''' anything fails.
    ''' </summary>
    Private Function CallUpdateTokenAPI(ByVal sURL As String, ByVal sTokenizedParam As String) As GroundpayResponse
        Dim oRes As GroundpayResponse = Nothing
        Try
            Dim sResponse = GroundPayAPI.CallGroundPayByURL(sURL, "102_" & ProjectTools.EncryptParamsDataByAES256(sTokenizedParam, "", True))
            oRes = JsonConvert.DeserializeObject(Of GroundpayResponse)(sResponse)
        Catch ex As Exception
            log.Error(ex)
        End Try

        Return oRes
    End Function

    ''' <summary>
    ''' Sends the secret and the captcha response to the configured verify URL and returns True only
    ''' when the JSON has a "success" key that converts to True. Nothing is caught here, so network
    ''' or parse errors reach the caller.
    ''' </summary>
    Function CheckValid(ByVal gRecaptchaResponse As String) As Boolean
        Dim Secret As String = Utils.GetConfigKey("RecaptchaSecretKey", "")
        Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(Utils.GetConfigKey("RecaptchaVerifyURL", "https://www.google.com/recaptcha/api/siteverify") & "?secret=" + Secret + "&response=" + gRecaptchaResponse)
        request.Method = "POST"
        ' Get the response.
        Using response As System.Net.WebResponse = request.GetResponse()
            Using responseStream As System.IO.Stream = response.GetResponseStream()
                Using reader As System.IO.StreamReader = New System.IO.StreamReader(responseStream)
                    Dim result As String = reader.ReadToEnd()

                    Dim json As Dictionary(Of String, Object) = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(result)

                    If json.ContainsKey("success") AndAlso CType(json("success"), Boolean) = True Then
                        Return True
                    Else
                        Return False
                    End If
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Decodes Info again rather than trusting the posted hidden fields; only isWebType keeps the
    ''' value set during the first load. Field 3, the invoice date, is not read on submit.
    ''' </summary>
    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        Try
            Dim sParam As String = Request.QueryString("Info")
            Dim originalParam As String = ""
            If Not String.IsNullOrEmpty(sParam) AndAlso sParam.StartsWith("102_") Then
                originalParam = ProjectTools.DecryptParamsDataByAESZR(sParam, "", True)
            Else
                originalParam = ProjectTools.Decrypt(sParam, False)
            End If

            Dim arrInfo() As String = Split(originalParam, "[[!]]")
            ' As in CreateCC_Load, fewer than two fields sends result 0.
            If arrInfo.Length > 1 Then
                hdTripID.Value = arrInfo(0)
                hdCustomerID.Value = arrInfo(1)
                hdCustCode.Value = arrInfo(2)
                hdInvoiceNumReq.Value = arrInfo(4)
                ' Missing trailing fields default to type "0", an empty entity ID and card form
                ' type "0".
                hdType.Value = If(arrInfo.Length > 5, arrInfo(5), "0")
                hdEntityID.Value = If(arrInfo.Length > 6, arrInfo(6), "")
                hdLcType.Value = If(arrInfo.Length > 7, arrInfo(7), "0")
            Else
                rediectToResultPage(0)
                Exit Sub
            End If

            ' Must run before the owner lookup and every save below.
            m_ConnectString = Functions.GetConnectStringByCustCode(hdCustCode.Value)
            log.Info("hdCustCode.Value: " & hdCustCode.Value)
            log.Info("hdTripID.Value: " & hdTripID.Value)
            log.Info("hdType.Value: " & hdType.Value)
            Dim dbOwnerID = "0"
            If hdType.Value = "0" Then
                dbOwnerID = Functions.GetOwnerIDByTripID(m_ConnectString, hdTripID.Value)
            End If
            log.Info("ownerID: " & dbOwnerID)

            Dim sCountryCode As String = ddlCountry.SelectedValue
            Dim sCardType As String = ddlSaveAs.SelectedValue
            Dim bSetAsDefault As Boolean = chkSetDefault.Checked

            ' GetTokenClearText returns Nothing on an empty reply or any exception, which is
            ' reported as result 7.
            Dim GroundPayLCSresponse As GroundpayResponse = GetTokenClearText()
            If GroundPayLCSresponse Is Nothing Then
                rediectToResultPage(7)
                Exit Sub
            End If
            log.Info("GroundPay Response - isSuccessful: " & GroundPayLCSresponse.isSuccessful.ToString())
            Dim cvvResCode As String = ""
            Dim avsResCode As String = ""
            Dim sFullResponseCodeToSave As String = ""
            ' CVV and AVS codes are combined into one string: CVV "M" with AVS "Y" gives "M,Y",
            ' CVV alone gives "M,", and AVS alone gives "Y".
            If (GroundPayLCSresponse.isSuccessful) Then
                'Pass this token & hostedPaymentsAccountId in querystring to charge screen.
                If Not GroundPayLCSresponse.issuerResponseDetails Is Nothing Then
                    If Not GroundPayLCSresponse.issuerResponseDetails.cvvResponseCode Is Nothing Then
                        cvvResCode = GroundPayLCSresponse.issuerResponseDetails.cvvResponseCode
                    End If
                    If Not GroundPayLCSresponse.issuerResponseDetails.avsResponseCode Is Nothing Then
                        avsResCode = GroundPayLCSresponse.issuerResponseDetails.avsResponseCode
                    End If
                End If
                If cvvResCode > "" Then
                    sFullResponseCodeToSave = String.Format("{0},", cvvResCode)
                End If

                If avsResCode > "" Then
                    sFullResponseCodeToSave = String.Format("{0}{1}", sFullResponseCodeToSave, avsResCode)
                End If

                Dim isNotInsertDataToCustAcctHist As Boolean = False

                ' When field 9 is "1", the customer account history insert is skipped, and the
                ' full card details travel in the result parameter instead.
                If Utils.SplitStringBySeparator(originalParam, "[[!]]", 9, "0") = "1" Then
                    isNotInsertDataToCustAcctHist = True
                End If

                ' The request status is checked again at submit time; any non-zero status gives
                ' result 7. UpdateiDataCustomer then runs before any card data is saved.
                Dim checkRes As String = ResdetailExtensionService.CheckiDataCustomerReq(hdInvoiceNumReq.Value, m_ConnectString, Nothing)
                log.Info("iDataCustomer check result: " & checkRes)
                If checkRes <> 0 Then
                    rediectToResultPage(7)
                    Exit Sub
                End If

                Dim tripLine As ResDetailLine = Nothing
                ResdetailExtensionService.UpdateiDataCustomer(hdInvoiceNumReq.Value, m_ConnectString)

                Dim sMaskedCC As String = ""
                Dim chName As String = ""
                Dim expdateMonth As String = ""
                Dim expdateYear As String = ""
                ' The posted hdPayMethod is converted to Integer. A value of 0 means the method is
                ' derived from the reply's paymentMethod.
                Dim iPaymentMethod As Integer = hdPayMethod.Value

                If Not GroundPayLCSresponse.accountDetails Is Nothing Then
                    If iPaymentMethod = 0 Then
                        iPaymentMethod = Utils.GetPaymentMethodByCardType(GroundPayLCSresponse.accountDetails.paymentMethod)
                    End If
                    ' Masks as the first 4 BIN digits + "XXX" + last 4; for example, BIN "411111"
                    ' and last four "1234" give "4111XXX1234". Without account details, the same
                    ' pattern is applied to the typed card number.
                    sMaskedCC = String.Concat(Left(GroundPayLCSresponse.accountDetails.cardBIN, 4), "XXX", GroundPayLCSresponse.accountDetails.paymentAccountLast4)
                    chName = Utils.ObjectToString(GroundPayLCSresponse.accountDetails.nameOnAccount)
                    expdateMonth = Utils.ObjectToString(GroundPayLCSresponse.accountDetails.expirationMonth)
                    expdateYear = Utils.ObjectToString(GroundPayLCSresponse.accountDetails.expirationYear)
                Else
                    sMaskedCC = String.Concat(Left(txtCardNumber.Text, 4), "XXX", Right(txtCardNumber.Text, 4))
                    chName = Utils.ObjectToString(NameOnAccount.Value)
                    expdateMonth = Utils.ObjectToString(ddlHostedExpirationMonth.SelectedValue)
                    expdateYear = Utils.ObjectToString(ddlHostedExpirationYear.SelectedValue)

                End If

                ' The expiry is the last day of the month: month 4 gives day 30, and month 2 gives
                ' 28 or 29 depending on the year. Non-numeric values throw into the outer Catch.
                Dim cardexpired As New Date(CType(expdateYear, Integer), CType(expdateMonth, Integer), Date.DaysInMonth(CType(expdateYear, Integer), CType(expdateMonth, Integer)))

                Dim txtBill As String = txtCardBilling.Text
                Dim zipCode As String = Zip.Text


                ' The stored token wraps the service token with the first four and last four
                ' characters of the typed card number.
                Dim sToken As String = String.Concat(Left(txtCardNumber.Text, 4), GroundPayLCSresponse.token, Right(txtCardNumber.Text, 4))


                '''''''Update encryptedCCData and cardType to ResDetail and ResDetailExtension
                If hdTripID.Value > "" And hdType.Value = "0" Then
                    tripLine = ResdetaillineService.GetTripByID(hdTripID.Value, m_ConnectString, 0)
                    If hdType.Value = 0 Then
                        ResdetailExtensionService.updateEncryptedCCDataResdetailExtensionbytripID(hdTripID.Value, sToken, sCountryCode, m_ConnectString, sFullResponseCodeToSave)
                        ResdetaillineService.UpdateCCInfo(hdTripID.Value, chName, sMaskedCC, cardexpired, txtBill, zipCode, iPaymentMethod, m_ConnectString, sCardType)
                        LogCreditCardChanges(tripLine, sMaskedCC, chName, cardexpired, txtBill, zipCode, sCardType)
                    End If
                End If

                ' The order date is the database time unless a trip line was loaded, in which case
                ' the pickup date is used.
                Dim orderDate As Date = Functions.GetDateTimeStamp(m_ConnectString)
                If tripLine IsNot Nothing Then
                    orderDate = tripLine.PickUpDate
                End If
                log.Info("isNotInsertDataToCustAcctHist: " & isNotInsertDataToCustAcctHist)

                log.Info("hdCustomerID.Value: " & hdCustomerID.Value)
                log.Info("hdType.Value: " & hdType.Value)
                ' Types "0", "1" and "3" with a customer ID add account history (only types "1"
                ' and "3" pass the invoice number), unless field 9 suppressed it. Type "2" stores
                ' the card against the billing account identified by the entity ID.
                If hdCustomerID.Value > "" And (hdType.Value = "0" Or hdType.Value = "1" Or hdType.Value = "3") Then
                    Dim sInvoiceNumReq = ""
                    If hdType.Value = "1" Or hdType.Value = "3" Then
                        sInvoiceNumReq = hdInvoiceNumReq.Value
                    End If
                    If Not isNotInsertDataToCustAcctHist Then
                        CustAcctHistService.AddAcctHist(hdTripID.Value, hdCustomerID.Value, m_ConnectString, chName, sMaskedCC, cardexpired, txtBill, zipCode, iPaymentMethod, sToken, orderDate, sInvoiceNumReq, hdEntityID.Value, sCountryCode, sCardType, bSetAsDefault, sFullResponseCodeToSave)
                    End If
                ElseIf hdType.Value = "2" Then
                    'add to billing account
                    CreditCardHolderUsedForBillingAccountService.AddCreditCardHolderUsedForBillingAccount(hdEntityID.Value, m_ConnectString, chName, sMaskedCC, cardexpired, txtBill, zipCode, iPaymentMethod, sToken, orderDate, hdInvoiceNumReq.Value, sCountryCode, sCardType, 1, "", sFullResponseCodeToSave)
                End If

                Dim iVirtualCard As Integer = 0
                ' For customer ID "0", web type "2" or field 9 "1", a 14-field "[!]" string is
                ' passed as sParam: customer code, 1, method, token, name, masked card, year,
                ' month, street, ZIP, country, virtual card, card type and default flag. Otherwise
                ' card form type "1" passes the token and all others pass only the method.
                If hdCustomerID.Value = "0" Or isWebType.Value = "2" Or isNotInsertDataToCustAcctHist Then
                    'Add param for WebService

                    Dim sParamResult1 = String.Format("{0}[!]{1}[!]{2}[!]{3}[!]{4}[!]{5}[!]{6}", hdCustCode.Value, 1, iPaymentMethod, sToken, chName, sMaskedCC, expdateYear)
                    Dim sParamResult2 = String.Format("{0}[!]{1}[!]{2}[!]{3}[!]{4}[!]{5}[!]{6}[!]{7}", sParamResult1, expdateMonth, txtBill, zipCode, sCountryCode, iVirtualCard, sCardType, If(bSetAsDefault, 1, 0))

                    rediectToResultPage(1, iPaymentMethod, sToken, sParamResult2, iVirtualCard)
                Else
                    '''Redirect to Result page.
                    If hdLcType.Value = "1" Then
                        'ver2
                        rediectToResultPage(1, iPaymentMethod, sToken)
                    Else
                        rediectToResultPage(1, iPaymentMethod)
                    End If
                End If

            Else
                ' show message here.
                If Not GroundPayLCSresponse.issuerResponseDetails Is Nothing Then
                    If txtCVV.Text > "" Then
                        If (Not GroundPayLCSresponse.issuerResponseDetails.cvvResponseCode Is Nothing) Then
                            If (Not GroundPayLCSresponse.issuerResponseDetails.cvvResponseCode.ToUpper.Equals("M")) AndAlso (Not GroundPayLCSresponse.issuerResponseDetails.cvvResponseCode.ToUpper.Equals("S")) Then
                                If Not GroundPayLCSresponse.issuerResponseDetails.cvvResponseDescription Is Nothing Then
                                    CVVResponseDescription.InnerText = GroundPayLCSresponse.issuerResponseDetails.cvvResponseDescription.ToString
                                End If
                            Else
                                CVVResponseDescription.InnerText = ""
                            End If
                        End If
                    Else
                        CVVResponseDescription.InnerText = ""
                    End If
                    If Not GroundPayLCSresponse.issuerResponseDetails.avsResponseCode Is Nothing Then
                        If GroundPayLCSresponse.issuerResponseDetails.avsResponseCode.ToUpper.Equals("N") Then
                            If Not GroundPayLCSresponse.issuerResponseDetails.avsResponseDescription Is Nothing Then
                                AVSResponseDescription.InnerText = GroundPayLCSresponse.issuerResponseDetails.avsResponseDescription.ToString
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
                ' Shows the first message from the reply and restores the card image from the
                ' posted payment method.
                lbMessage.InnerText = GroundPayLCSresponse.responseDetails(0).message
                LoadImageForCC(hdPayMethod.Value)
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Maps payment method codes 1, 2, 3, 10, 6 and 12 to brand images; any other value, including
    ''' 0, shows the generic card image. Each path gets "?v=1" because version is 1.
    ''' </summary>
    Private Sub LoadImageForCC(ByVal iPayMethod As Integer)
        Try
            Dim version As Double = 1
            Select Case iPayMethod
                Case 1
                    Me.cardImage.Src = "Image/ae.svg?v=" & version
                Case 2
                    Me.cardImage.Src = "Image/mc.svg?v=" & version
                Case 3
                    Me.cardImage.Src = "Image/visa_new.svg?v=" & version
                Case 10
                    Me.cardImage.Src = "Image/dc_new.svg?v=" & version
                Case 6
                    Me.cardImage.Src = "Image/discover_new.svg?v=" & version
                Case 12
                    Me.cardImage.Src = "Image/jcb.svg?v=" & version
                Case Else
                    Me.cardImage.Src = "Image/CreditCard.png?v=" & version
            End Select
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the card details entered on the page to GroundPay and receives a token for the card.
    ''' </summary>
    ''' <returns>GroundPayLCSresponse object with status and token information.</returns>
    ''' <remarks></remarks>
    Private Function GetTokenClearText() As GroundpayResponse
        ' Joins ten "[$]" fields: customer ID, name, card number without spaces, CVV, expiry as
        ' yyyy-MM-dd on the month's last day, street, ZIP, "0", customer code and country. The
        ' result is encrypted with AES256, prefixed "102_", and posted to the ClearTextToken
        ' function URL.
        Dim responseResult As GroundpayResponse = Nothing
        Try
            Dim nExprYear As Integer = CType(ddlHostedExpirationYear.SelectedValue, Integer)
            Dim nExprMonth As Integer = CType(ddlHostedExpirationMonth.SelectedValue, Integer)
            Dim nDayInMonth As Integer = System.DateTime.DaysInMonth(nExprYear, nExprMonth)

            Dim dateOfCardExpr As Date = New Date(nExprYear, nExprMonth, nDayInMonth)
            Dim sParam = String.Join("[$]", hdCustomerID.Value, NameOnAccount.Value, Functions.RemoveCardSpaces(txtCardNumber.Text), txtCVV.Text, dateOfCardExpr.ToString("yyyy-MM-dd"), txtCardBilling.Text, Zip.Text, "0", hdCustCode.Value, ddlCountry.SelectedValue)

            'Call the createCC
            Dim sCreateCCUrl As String = GroundPayAPI.GetELROLIAGroundPayFunctionURL("ClearTextToken")
            Dim sCreateCCResponse As String = GroundPayAPI.CallGroundPayByURL(sCreateCCUrl, "102_" & ProjectTools.EncryptParamsDataByAES256(sParam, "", True))

            ' An empty reply leaves the result Nothing. Non-numeric month or year values throw
            ' above and are logged, which btnSubmit_Click reports as result 7.
            If (sCreateCCResponse > "") Then
                responseResult = JsonConvert.DeserializeObject(Of GroundpayResponse)(sCreateCCResponse)
            End If
            log.Info("GetTokenClearText Request: " & sCreateCCUrl)
            ' The reply is logged only in its encrypted form, while the request log shows just the
            ' URL.
            log.Info("GetTokenClearText Response: " & ProjectTools.EncryptParamsDataByAES256(sCreateCCResponse, "", True))

        Catch ex As Exception
            log.Error(ex)
        End Try
        Return responseResult
    End Function


End Class
