' Takes a customer from an encrypted invoice link through a card payment and records the result.
' Page_Load has two paths. On the first visit it decrypts the Info query string, checks expiry and
' request status, then shows the balance and customer details and saves the key values in hidden
' fields and ViewState. When the page is posted back with a HostedPaymentsAccountId form value, it
' restores those values from ViewState and charges the card through GroundPayAPI. It then writes
' the deposit, event log, request and status updates and redirects to Result.aspx. m_ConnectString
' is set inside Load from the customer code, and every database helper here reads it, so Load must
' set it first.
Imports System.IO
Imports System.Net
Imports log4net
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class InvoicePayment
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' One logger is shared by every instance of the page. It is keyed to this page type so its
    ''' entries can be filtered by class.
    ''' </summary>
    Private Shared ReadOnly log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)
    ''' <summary>
    ''' Empty on each new request until Load fills it from hdCustCode. The deposit, event log and
    ''' lookup helpers below all open connections with it.
    ''' </summary>
    Dim m_ConnectString As String
    ''' <summary>
    ''' Sends the charge request and turns the JSON reply into a GroundpayResponse. Any exception
    ''' from the call or the parse is logged and swallowed, so the caller receives Nothing rather
    ''' than an exception.
    ''' </summary>
    Private Function CallChargeByHostedPaymentsAccountId(sURL As String, sTokenizedParam As String) As GroundpayResponse
        Dim groundPayRes As GroundpayResponse = Nothing
        Try
            ' The fixed "102_" prefix stays outside the encrypted text. GetAuthenticationKey uses
            ' the same prefix but calls EncryptParamsDataByAES rather than the AES256 variant.
            Dim sRes As String = GroundPayAPI.CallGroundPayByURL(sURL, "102_" & ProjectTools.EncryptParamsDataByAES256(sTokenizedParam, "", True))
            groundPayRes = JsonConvert.DeserializeObject(Of GroundpayResponse)(sRes)
        Catch ex As Exception
            log.Error(ex)
        End Try
        Return groundPayRes
    End Function
    ''' <summary>
    ''' Returns the script URL for the hosted card controls. The hidden field wins only when it
    ''' holds the one URL that Load puts there when the payment name contains "-EXT", since a
    ''' post can carry any value in it. Otherwise the configured key is used, falling back to the
    ''' built-in default.
    ''' </summary>
    Public Function GetHostedControlsJavaScriptURL() As String
        If (hdHostedControlsJavaScriptURL.Value = "https://hostedpayments-ext.fullsteampay.net/js/hostedcontrols/2.0.0/fullsteam.hostedcontrols.js") Then
            Return hdHostedControlsJavaScriptURL.Value
        End If
        ' default value
        Return Utils.GetConfigKey("HostedControlsJavaScriptURL", "https://hostedpayments.fullsteampay.net/js/hostedcontrols/2.0.0/fullsteam.hostedcontrols.js")
    End Function
    ''' <summary>
    ''' The same handler serves both the charge postback and the first visit; which path runs
    ''' depends only on whether the form carries HostedPaymentsAccountId. Each early exit uses GoTo
    ''' NoContinue, which also jumps past the line that hides the loading indicator.
    ''' </summary>
    Private Sub InvoicePayment_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Shown first so it is visible on every exit path that skips the hide at the end.
        loading.Style.Add("display", "block")
        Try
            ' This value comes from the posted form, not the query string. When it is non-empty it
            ' selects the charge path even on a postback.
            Dim sHostedPaymentsAccountId As String = Request.Form("HostedPaymentsAccountId")
            If sHostedPaymentsAccountId IsNot Nothing AndAlso sHostedPaymentsAccountId > "" Then
                ' This must run before the connection string is looked up, because hdCustCode only
                ' holds the customer code again once it is restored from ViewState.
                RestoreInvoiceFields()
                m_ConnectString = Functions.GetConnectStringByCustCode(hdCustCode.Value)

                ' The request status is checked again right before charging, so a request finished
                ' or cancelled since the page loaded is not charged twice. The string result is
                ' converted for the numeric comparison; only 0 continues, and any other value
                ' redirects as the first-visit path does.
                Dim result As String = ResdetailExtensionService.CheckiDataCustomerReq(hdInvoiceNumReq.Value, m_ConnectString)
                If (result <> 0) Then
                    rediectToResultPage(If(result = 1, GROUNDPAY_TRANSACTION_RESULT.COMPLETE, If(result = 4, GROUNDPAY_TRANSACTION_RESULT.CANCELED, GROUNDPAY_TRANSACTION_RESULT.EXPIRED)))
                    GoTo NoContinue
                End If

                Dim sURL As String = GroundPayAPI.GetELROLIAGroundPayFunctionURL("ChargeByHostedPaymentsAccountId")
                ' Nine positional fields joined by "[$]": cust code, customer ID, trip ID, account
                ' ID, billing street, zip, country, name on account, amount. For example:
                ' C1[$]42[$]1001[$]acct[$]street[$]zip[$]US[$]name[$]125.50.
                Dim sTokenizedParam As String = String.Format("{0}[$]{1}[$]{2}[$]{3}[$]{4}[$]{5}[$]{6}[$]{7}[$]{8}", hdCustCode.Value, hdCustomerID.Value, hdTripID.Value, sHostedPaymentsAccountId, txtCardBilling.Text, Zip.Text, ddlCountry.SelectedValue, NameOnAccount.Value, hdAmount.Value)
                Dim chargeResponse As GroundpayResponse = CallChargeByHostedPaymentsAccountId(sURL, sTokenizedParam)
                If chargeResponse Is Nothing Then
                    rediectToResultPage(7)
                    GoTo NoContinue
                End If
                ' On success the form is hidden at once. Everything after this point records the
                ' payment locally.
                If chargeResponse.isSuccessful Then
                    divMessage.InnerHtml = "Your credit card has already been added."
                    divMessage.Visible = True
                    divcontain.Visible = False
                    hostedPaymentAccountIdform.Visible = False

                    ' The deposit, logs, status updates and redirect all depend on a trip ID.
                    ' Without one, the success message is shown but nothing is recorded and no
                    ' redirect happens.
                    If hdTripID.Value > "" Then
                        Dim ccNumberOutput As String = "CC Processor X" + chargeResponse.accountDetails.paymentAccountLast4
                        ' Insert deposit
                        InsertToDeposit(chargeResponse, CInt(hdTripID.Value))
                        ' Insert log eventlog
                        Dim msg As String = "Deposit: " + FormatNumber(Utils.ObjectToDec(hdAmount.Value), 2) + " - Ref #:  " + chargeResponse.transactionID + ", Authorized Code: " + chargeResponse.issuerResponseDetails.authCode + " - *** Credit Card (" + ccNumberOutput + ")"
                        ' The message above puts the amount through FormatNumber with two
                        ' decimals, so a hidden value of 125.5 appears as "125.50". The operator
                        ' is recorded as the customer ID plus a "(GroundPay)" suffix.
                        Dim groundPayLog As EventLog = New EventLog(hdCustomerID.Value + "(GroundPay)", hdTripID.Value, "Down Payment", "", msg)
                        Functions.InsertEventLog(groundPayLog, m_ConnectString)

                        ' This payment method code is reused both in the hold-list caption and in
                        ' the redirect to the result page.
                        Dim payMethod As Integer = Utils.GetPaymentMethodByCardType(chargeResponse.accountDetails.paymentMethod)

                        ' Runs only after the deposit and event log have been written. It is keyed
                        ' by the request number that was restored from ViewState.
                        ResdetailExtensionService.UpdateiDataCustomer(hdInvoiceNumReq.Value, m_ConnectString)

                        ' The Nothing check below covers trips that have no receivable record.
                        Dim accountsReceivable As GroundPayAccountsReceivable = GroundPayAPI.GetGroundPayAccountsReceivablebyTripID(CInt(hdTripID.Value), m_ConnectString)

                        If (Not accountsReceivable Is Nothing) Then
                            ' A posted value of 0 means no method was chosen, so the card type
                            ' from the gateway response is used instead.
                            Dim iPayMethod As Integer = hdPayMethod.Value
                            If iPayMethod = 0 Then
                                iPayMethod = Utils.GetPaymentMethodByCardType(chargeResponse.accountDetails.paymentMethod)
                            End If
                            ' The group invoice number and UUID both come from the receivable
                            ' record fetched for this trip.
                            GroundPayAPI.UpdateGroundPayStatus(CInt(hdTripID.Value), accountsReceivable.GroupInvoiceNum, accountsReceivable.GroundPayUUID, m_ConnectString)
                            ' A hold-list entry is added only for archived receivables (IsArchived
                            ' = 1).
                            If accountsReceivable.IsArchived = 1 Then
                                Dim ProcessedKey As String = ""
                                ' A setting of 1 gives a 24-hour timestamp such as 14:05:07. Any
                                ' other value gives a 12-hour timestamp with a marker, such as
                                ' 02:05:07 PM.
                                If (Functions.IsMilitaryTime(m_ConnectString) = 1) Then
                                    ' The key combines the timestamp, the literal source name and
                                    ' the first trip ID, followed by two spaces and "Receive
                                    ' Payment".
                                    ProcessedKey = String.Format("{0} - {1} - {2}  Receive Payment", Utils.FormatDate(Functions.GetDateTimeStamp(m_ConnectString), "MM/dd/yyyy HH:mm:ss"), "GroundPay", accountsReceivable.FirstTripID)
                                Else
                                    ProcessedKey = String.Format("{0} - {1} - {2}  Receive Payment", Utils.FormatDate(Functions.GetDateTimeStamp(m_ConnectString), "MM/dd/yyyy hh:mm:ss tt"), "GroundPay", accountsReceivable.FirstTripID)
                                End If

                                Dim holdListItem As New TripBookProcessedHoldList
                                holdListItem.Sequence = 0
                                holdListItem.ProcessedKey = ProcessedKey
                                holdListItem.LogDate = Now
                                ' Six "[!]"-separated fields: invoice ID, amount paid, card name,
                                ' customer name, group invoice number and invoice date. Utils.Left
                                ' cuts the whole caption to 1000 characters.
                                holdListItem.Caption = Utils.Left(accountsReceivable.InvoiceID & "[!]" & accountsReceivable.GroundPayAmountPaid & "[!]" & Utils.GetCardNameByCardType(payMethod) & "[!]" & accountsReceivable.CustFullName & "[!]" & accountsReceivable.GroupInvoiceNum & "[!]" & accountsReceivable.InvoiceDate, 1000)
                                holdListItem.LinkItem = "GroupInvoice:Save"
                                holdListItem.OwnerID = 0
                                holdListItem.TripID = Utils.ObjectToInteger(accountsReceivable.FirstTripID)
                                TripBookProcessedHoldListService.Insert(holdListItem, m_ConnectString)
                            End If
                        End If

                        ' The redirect does not end the response. Load still reaches the lines
                        ' that hide the loading indicator, and the rest of the page lifecycle runs
                        ' after it.
                        rediectToResultPage(GROUNDPAY_TRANSACTION_RESULT.SUCCESS, payMethod)
                    End If
                Else
                    ' Only the first response detail is shown. The form stays visible so the
                    ' customer can try again on the same page.
                    lblMessage.InnerText = chargeResponse.responseDetails(0).message
                End If
            ElseIf Not IsPostBack Then
                If Utils.IsCaptchaEnabled Then
                    isShowCaptcha.Value = "1"
                End If
                If Not Request.QueryString("Info") Is Nothing Then
                    ' The decrypted link holds "[[!]]"-separated fields in this order: trip ID,
                    ' customer ID, cust code, expiry, invoice request number. For example:
                    ' 1001[[!]]42[[!]]C1[[!]]<expiry>[[!]]R7.
                    Dim Info As String = ProjectTools.Decrypt(Request.QueryString("Info"), False)
                    Dim SplitInfo As String() = Split(Info, "[[!]]")
                    Dim expireDate As DateTime = Nothing
                    If SplitInfo.Length > 1 Then
                        hdTripID.Value = SplitInfo(0)
                        hdCustomerID.Value = SplitInfo(1)
                        hdCustCode.Value = SplitInfo(2)
                        ' DateTime.Parse reads the expiry text using the server's current culture.
                        expireDate = DateTime.Parse(SplitInfo(3))
                        m_ConnectString = Functions.GetConnectStringByCustCode(hdCustCode.Value)
                        ' If the customer code has no connection string, the link is reported as
                        ' expired instead of as an error.
                        If m_ConnectString = "" Then
                            divMessage.InnerHtml = "Your Link Has Expired!."
                            divMessage.Visible = True
                            divcontain.Visible = False
                            hdTripID.Value = ""
                            ' The redirect does not stop execution (endResponse is False), so the
                            ' GoTo is what keeps the rest of Load from running.
                            rediectToResultPage(GROUNDPAY_TRANSACTION_RESULT.EXPIRED)
                            GoTo NoContinue
                        End If
                        hdInvoiceNumReq.Value = SplitInfo(4)
                    Else
                        divMessage.InnerHtml = "Your Link Has Expired!."
                        divMessage.Visible = True
                        divcontain.Visible = False
                        hdTripID.Value = ""
                        rediectToResultPage(GROUNDPAY_TRANSACTION_RESULT.EXPIRED)
                        GoTo NoContinue
                    End If
                    ' "Now" here is the database server's timestamp, not the web server clock.
                    Dim CurrentDate As DateTime = Functions.GetDateTimeStamp(m_ConnectString)
                    Dim invRequest As InvoiceRequest = InvoiceRequestService.GetInvoiceRequestByTripID(hdTripID.Value, m_ConnectString)
                    ' When the invoice request has a due date, it replaces the expiry carried in
                    ' the link and is also shown as the Due Date.
                    If Not invRequest.invoiceInfo_dueDate Is Nothing Then
                        expireDate = invRequest.invoiceInfo_dueDate
                    End If
                    ' The link counts as expired only when the current time is strictly later than
                    ' the expiry. An equal time still passes.
                    If (CurrentDate > expireDate) Then
                        divMessage.InnerHtml = "Your Link Has Expired!."
                        divMessage.Visible = True
                        divcontain.Visible = False
                        hdTripID.Value = ""
                        rediectToResultPage(GROUNDPAY_TRANSACTION_RESULT.EXPIRED)
                        GoTo NoContinue
                    End If
                    ' Status codes: 1 goes to COMPLETE, 4 to CANCELED, and any other nonzero value
                    ' to EXPIRED. There is no GoTo here, so the labels below are still filled
                    ' after the redirect is queued.
                    Dim iResult As Integer = ResdetailExtensionService.CheckiDataCustomerReq(hdInvoiceNumReq.Value, m_ConnectString)
                    If iResult <> 0 Then
                        divMessage.Visible = True
                        divcontain.Visible = False
                        hostedPaymentAccountIdform.Visible = False
                        If iResult = 1 Then
                            rediectToResultPage(GROUNDPAY_TRANSACTION_RESULT.COMPLETE)
                        ElseIf iResult = 4 Then
                            rediectToResultPage(GROUNDPAY_TRANSACTION_RESULT.CANCELED)
                        Else
                            rediectToResultPage(GROUNDPAY_TRANSACTION_RESULT.EXPIRED)
                        End If
                    End If
                    divSuccessMessage.Visible = False
                    hdTripID.Value = SplitInfo(0)
                    hdCustomerID.Value = SplitInfo(1)
                    Dim accountsReceivable As GroundPayAccountsReceivable = GroundPayAPI.GetGroundPayAccountsReceivablebyTripID(CInt(hdTripID.Value), m_ConnectString)
                    ' The balance is rounded to two decimals, so 125.456 becomes 125.46. This
                    ' rounded value is the one charged later.
                    hdAmount.Value = Math.Round(accountsReceivable.GroundPayAmountPaid, 2)
                    ' On the charge postback, RestoreInvoiceFields overwrites the hidden fields
                    ' with these ViewState copies. The charge therefore uses the values saved
                    ' here, not whatever was posted in the hidden inputs.
                    ViewState("TripID") = hdTripID.Value
                    ViewState("CustomerID") = hdCustomerID.Value
                    ViewState("CustCode") = hdCustCode.Value
                    ViewState("InvoiceNumReq") = hdInvoiceNumReq.Value
                    ViewState("Amount") = hdAmount.Value
                    ' A zero or negative balance is sent to NO_BALANCE. Load continues anyway,
                    ' because the redirect does not end the response.
                    If Utils.ObjectToDec(hdAmount.Value) <= 0 Then
                        rediectToResultPage(GROUNDPAY_TRANSACTION_RESULT.NO_BALANCE)
                    End If
                    lblTotal.Text = "Total: $ " & hdAmount.Value
                    lblBalanceDue.Text = "$ " & hdAmount.Value
                    lblInvoiceCode.Text = "Invoice: #" & accountsReceivable.GroupInvoiceNum
                    ' The invoice date label shows the current database date, not a stored invoice
                    ' date.
                    lblInvoiceDate.Text = "Invoice Date: " & Format(CurrentDate, "MM/dd/yyyy")
                    LlblInvoiceDueDate.Text = "Due Date: " & Format(expireDate, "MM/dd/yyyy")

                    ' Reuses the invoice request already fetched above instead of the overload
                    ' that looks it up again.
                    SetCustomerInfo(invRequest)

                    Dim country As String = Functions.GetDefaultCountry(m_ConnectString)
                    Functions.LoadCountryList(m_ConnectString, ddlCountry, country, 0)
                    Dim ownerID As String = "0"
                    ' The owner ID defaults to "0" and is looked up by trip only when hdType is
                    ' "0".
                    If hdType.Value = "0" Then 'InvoiceRequest
                        ownerID = Functions.GetOwnerIDByTripID(m_ConnectString, hdTripID.Value)
                    End If
                    Dim PaymentName As String = ""
                    Dim hostName As String = ""
                    Dim providerID As String = ""
                    Dim terminalID As String = ""
                    ' Only PaymentName is read after this call. It decides which hosted-controls
                    ' script is used.
                    Functions.GetGroundPayInfo(m_ConnectString, ownerID, hostName, providerID, terminalID, PaymentName)
                    ' The match is case-insensitive because of ToUpper. Storing the alternate URL
                    ' in a hidden field keeps it across the postback for
                    ' GetHostedControlsJavaScriptURL.
                    If PaymentName.ToUpper.Contains("-EXT") Then
                        hdHostedControlsJavaScriptURL.Value = "https://hostedpayments-ext.fullsteampay.net/js/hostedcontrols/2.0.0/fullsteam.hostedcontrols.js"
                    End If
                Else
                    ' A first visit with no Info parameter is reported as an invalid link, but the
                    ' result page still receives EXPIRED.
                    divMessage.InnerHtml = "Your Link Is Invalid!."
                    divMessage.Visible = True
                    divcontain.Visible = False
                    rediectToResultPage(GROUNDPAY_TRANSACTION_RESULT.EXPIRED)
                    GoTo NoContinue
                End If
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
        ' Only the paths that fall through, including ones that caught an exception, reach this
        ' hide.
        loading.Style.Add("display", "none")
' The target of every early exit. Jumping here skips the hide of the loading indicator.
NoContinue:
    End Sub
    ''' <summary>
    ''' CStr of a missing ViewState entry yields an empty string. A postback without the saved state
    ''' therefore leaves every one of these fields empty.
    ''' </summary>
    Private Sub RestoreInvoiceFields()
        hdTripID.Value = CStr(ViewState("TripID"))
        hdCustomerID.Value = CStr(ViewState("CustomerID"))
        hdCustCode.Value = CStr(ViewState("CustCode"))
        hdInvoiceNumReq.Value = CStr(ViewState("InvoiceNumReq"))
        hdAmount.Value = CStr(ViewState("Amount"))
    End Sub
    ''' <summary>
    ''' Builds matching "from" and "to" texts that list only the fields that changed, joined by ",
    ''' ". For example, a changed name and zip give "AcctName = a, Card_Zip = z" on each side. Card
    ''' numbers are masked with HideCardNumber, and one row is inserted even when nothing changed.
    ''' </summary>
    Private Sub LogCreditCardChanges(resOld As ResDetailLine, sCustomerAcct As String, sNameOnCard As String, expDateCard As DateTime, sAddressCard As String, sZip As String)
        Dim fromA As String = ""
        Dim sqlCmd As String
        Dim toA As String = ""

        If resOld.CustomerAcct <> sCustomerAcct Then
            fromA = String.Format("CustomerAcct = {0}", Utils.HideCardNumber(resOld.CustomerAcct))
            toA = String.Format("CustomerAcct = {0}", Utils.HideCardNumber(sCustomerAcct))
        End If
        If resOld.AcctName <> sNameOnCard Then
            If fromA > "" Then
                fromA = String.Format("{0}, AcctName = {1}", fromA, resOld.AcctName)
                toA = String.Format("{0}, AcctName = {1}", toA, sNameOnCard)
            Else
                fromA = String.Format("AcctName = {0}", resOld.AcctName)
                toA = String.Format("AcctName = {0}", sNameOnCard)
            End If
        End If
        ' Dates are written with the default DateTime formatting of the current culture.
        If resOld.Card_ExpDt <> expDateCard Then
            If fromA > "" Then
                fromA = String.Format("{0}, Card_ExpDt = {1}", fromA, resOld.Card_ExpDt)
                toA = String.Format("{0}, Card_ExpDt = {1}", toA, expDateCard)
            Else
                fromA = String.Format("Card_ExpDt = {0}", resOld.Card_ExpDt)
                toA = String.Format("Card_ExpDt = {0}", expDateCard)
            End If

        End If
        If resOld.Card_Street <> sAddressCard Then
            If fromA > "" Then
                fromA = String.Format("{0}, Card_Street = {1}", fromA, resOld.Card_Street)
                toA = String.Format("{0}, Card_Street = {1}", toA, sAddressCard)
            Else
                fromA = String.Format("Card_Street = {0}", resOld.Card_Street)
                toA = String.Format("Card_Street = {0}", sAddressCard)
            End If
        End If
        If resOld.Card_Zip <> sZip Then
            If fromA > "" Then
                fromA = String.Format("{0}, Card_Zip = {1}", fromA, resOld.Card_Zip)
                toA = String.Format("{0}, Card_Zip = {1}", toA, sZip)
            Else
                fromA = String.Format("Card_Zip = {0}", resOld.Card_Zip)
                toA = String.Format("Card_Zip = {0}", sZip)
            End If
        End If
        ' The statement is parameterized, and the timestamp comes from the database server's
        ' getdate().
        sqlCmd = "insert into EventLog (DateTimeStamp, OperatorID, TripID, Category, FromData, ToData) values(getdate(),@OperatorID,@TripID,@Category,@FromData,@ToData)"
        Using cnMSSql As New SqlClient.SqlConnection(m_ConnectString)
            cnMSSql.Open()
            Using sqlCom As New SqlClient.SqlCommand(sqlCmd, cnMSSql)
                sqlCom.Parameters.AddWithValue("@OperatorID", hdCustomerID.Value)
                sqlCom.Parameters.AddWithValue("@TripID", hdTripID.Value)
                sqlCom.Parameters.AddWithValue("@Category", "Update Paymethod")
                sqlCom.Parameters.AddWithValue("@FromData", fromA)
                sqlCom.Parameters.AddWithValue("@ToData", toA)
                sqlCom.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Returns "-9999" when the cust code or trip ID is missing. It returns an empty string when
    ''' there is no URL, no reply or any failure, and otherwise the authenticationKey value from the
    ''' JSON reply.
    ''' </summary>
    Public Function GetAuthenticationKey() As String
        Dim sAuthenKey As String = String.Empty
        Try
            If hdCustCode.Value = "" Or hdTripID.Value = "" Then
                Return "-9999"
            End If
            ' The third token field is always 0.
            Dim sToken As String = "102_" & ProjectTools.EncryptParamsDataByAES(String.Format("{0}[$]{1}[$]{2}", hdCustCode.Value, hdTripID.Value, 0))
            Dim sURL As String = GroundPayAPI.GetELROLIAGroundPayFunctionURL("GetAuthenticationKey")
            Dim sRes As String = ""
            If sURL > "" Then
                sRes = GroundPayAPI.CallGroundPayByURL(sURL, sToken)
            End If
            If sRes > "" Then
                Dim jsonAuth As JObject = JObject.Parse(sRes)
                ' A reply without authenticationKey makes ToString throw. The general Catch logs
                ' it and the empty key is returned.
                sAuthenKey = jsonAuth("authenticationKey").ToString
            End If
        Catch ex As WebException
            log.Error("WebException in GetAuthenticationKey: " & ex.Message, ex)
            ' The body of the gateway's error reply is read so it can be logged next to the
            ' exception.
            If ex.Response IsNot Nothing Then
                Using stream = ex.Response.GetResponseStream()
                    Using reader = New StreamReader(stream)
                        Dim errorResponse = reader.ReadToEnd()
                        log.Error("Error response: " & errorResponse)
                    End Using
                End Using
            End If
        Catch ex As Exception
            log.Error("Error in GetAuthenticationKey: " & ex.Message, ex)
        End Try
        Return sAuthenKey
    End Function
    ''' <summary>
    ''' Reads TotalDue for the trip. With several rows the last one wins; with none, or after a
    ''' logged error, the result is 0 or the last value read.
    ''' </summary>
    Private Function GetTotalbyTripId(tripID As String) As Decimal
        Dim total As Decimal = 0
        Try
            Dim strSQL As String = "select TotalDue from Reservations where tripid=@tripid"
            Using Connection As New SqlClient.SqlConnection(m_ConnectString)
                Connection.Open()
                Dim command As New SqlClient.SqlCommand(strSQL, Connection)
                command.Parameters.AddWithValue("@tripid", tripID)
                Dim reader As SqlClient.SqlDataReader = command.ExecuteReader()
                While reader.Read()
                    total = CDec(reader("TotalDue"))
                End While
                Connection.Close()
            End Using
        Catch ex As Exception
            log.Error(ex)
        End Try
        Return total
    End Function
    ''' <summary>
    ''' A Nothing request leaves all the customer labels as they are. The city line joins city,
    ''' state and zip with ", ", for example "City, ST, 12345".
    ''' </summary>
    Private Sub SetCustomerInfo(invRequest As InvoiceRequest)
        Try
            If Not invRequest Is Nothing Then
                lblCompany.Text = invRequest.Customer_Company
                lblFirstName.Text = invRequest.Customer_FirstName
                lblLastName.Text = invRequest.Customer_LastName
                lblEmail.Text = invRequest.Customer_Email
                lblAddress.Text = invRequest.Customer_Address1
                lblCityStateZip.Text = invRequest.Customer_City & ", " & invRequest.Customer_State & ", " & invRequest.Customer_Zip
                lblCountry.Text = invRequest.Customer_Country
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Does the same as the overload above, but fetches the invoice request by trip ID itself.
    ''' </summary>
    Private Sub SetCustomerInfo(iTripID As Integer, sConnectString As String)
        Try
            Dim invRequest As InvoiceRequest = InvoiceRequestService.GetInvoiceRequestByTripID(iTripID, sConnectString)
            If Not invRequest Is Nothing Then
                lblCompany.Text = invRequest.Customer_Company
                lblFirstName.Text = invRequest.Customer_FirstName
                lblLastName.Text = invRequest.Customer_LastName
                lblEmail.Text = invRequest.Customer_Email
                lblAddress.Text = invRequest.Customer_Address1
                lblCityStateZip.Text = invRequest.Customer_City & ", " & invRequest.Customer_State & ", " & invRequest.Customer_Zip
                lblCountry.Text = invRequest.Customer_Country
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds "cust[!]result[!]method[!]token[!]" with a trailing separator and encrypts it into
    ''' the result query value. For example: C1[!]&lt;result&gt;[!]3[!][!]. The response is not
    ''' ended, so the caller decides whether to stop.
    ''' </summary>
    Private Sub rediectToResultPage(result As Integer, Optional ByVal iPaymentMethod As Integer = 0, Optional ByVal sToken As String = "")
        Dim sRes As String = String.Format("{0}[!]{1}[!]{2}[!]{3}[!]", hdCustCode.Value, result, iPaymentMethod, sToken)
        Response.Redirect(String.Format("Result.aspx?result={0}", ProjectTools.Encrypt(sRes, False)), False)
    End Sub
    ''' <summary>
    ''' Returns an empty string for a Nothing response or after a logged error. Missing amount or
    ''' issuer details leave their parts empty instead of failing.
    ''' </summary>
    Private Function GetDepositDescription(gpResponse As GroundpayResponse) As String
        Dim rs As String = ""
        Try
            If Not gpResponse Is Nothing Then
                Dim approvedTotalAmount As String = ""
                Dim issuerResponseCode As String = ""
                Dim issuerResponseDescription As String = ""
                Dim avsResponseDescription As String = ""
                If Not gpResponse.amountDetails Is Nothing Then
                    ' The amount passes through Double before formatting, so for example 125.5 is
                    ' written as "125.5".
                    Dim dTotalAmount As Double = gpResponse.amountDetails.approvedTotalAmount
                    approvedTotalAmount = dTotalAmount.ToString()
                End If
                If Not gpResponse.issuerResponseDetails Is Nothing Then
                    issuerResponseCode = gpResponse.issuerResponseDetails.issuerResponseCode
                    issuerResponseDescription = gpResponse.issuerResponseDetails.issuerResponseDescription
                    avsResponseDescription = gpResponse.issuerResponseDetails.avsResponseDescription
                End If
                rs = "GroundPay transaction result: responseCode=" & gpResponse.responseCode & "; isSuccessful=" & gpResponse.isSuccessful.ToString & "; transactionID=" & gpResponse.transactionID & "; approvedTotalAmount=" & approvedTotalAmount & "; issuerResponseCode=" & issuerResponseCode & "; issuerResponseDescription=" & issuerResponseDescription & "; avsResponseDescription=" & avsResponseDescription
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
        Return rs
    End Function
    ''' <summary>
    ''' Builds the deposit row from the charge response. Any exception, such as a response without
    ''' accountDetails or a failed insert, is logged and thrown again, so Load does not mark the
    ''' request paid nor redirect to success.
    ''' </summary>
    Private Sub InsertToDeposit(GroundResponse As GroundpayResponse, tripID As Integer)
        Try
            Dim newDeposit As New Deposit
            newDeposit.TripID = tripID
            newDeposit.PayMethod = Utils.GetPaymentMethodByCardType(GroundResponse.accountDetails.paymentMethod)
            ' The stored amount is the amount the gateway approved, not the amount held in
            ' hdAmount.
            newDeposit.Amount = GroundResponse.amountDetails.approvedTotalAmount
            newDeposit.Description = GetDepositDescription(GroundResponse)
            newDeposit.PNRef = GroundResponse.transactionID
            newDeposit.AuthCode = GroundResponse.issuerResponseDetails.authCode
            newDeposit.Refunded = 0
            newDeposit.Customeracct = GroundResponse.accountDetails.cardBIN + "XXXXX" + GroundResponse.accountDetails.paymentAccountLast4
            newDeposit.userid = hdCustomerID.Value
            newDeposit.transactionType = Constants.TransactionType.CCD
            DepositService.InsertDeposit(newDeposit, m_ConnectString)
        Catch ex As Exception
            log.Error(ex)
            Throw
        End Try
    End Sub

End Class
