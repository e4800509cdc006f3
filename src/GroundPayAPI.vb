' Client of the payment gateway's web API: each function is posted to the address of the
' GroundPayAPIURL setting followed by its name, with the encrypted parameter as a JSON string,
' and answers with the JSON of GroundpayResponse. Also the gateway's receivables kept by trip.
Imports System.Net
Imports System.IO
Imports Newtonsoft.Json

''' <summary>
''' What the pages send to Result.aspx for an invoice payment (see its messages).
''' </summary>
Public Enum GROUNDPAY_TRANSACTION_RESULT
    EXPIRED = 0
    CANCELED = 3
    SUCCESS = 5
    COMPLETE = 6
    ''' <summary>
    ''' COMPLETE and NO_BALANCE share the value 6, so once a result is a number the two cannot be
    ''' told apart, and ToString on 6 returns one of the two names.
    ''' </summary>
    NO_BALANCE = 6
End Enum

''' <summary>
''' The gateway's JSON reply. Json.NET fills these properties by matching the JSON keys to their
''' names, and keys absent from the reply leave Nothing or the default.
''' </summary>
Public Class GroundpayResponse
    Public Property isSuccessful As Boolean
    Public Property token As String
    Public Property transactionID As String
    Public Property responseCode As String
    ''' <summary>
    ''' The gateway's messages as a list; it stays Nothing when the reply carries none.
    ''' </summary>
    Public Property responseDetails As List(Of ResponseDetail)
    Public Property issuerResponseDetails As IssuerResponseDetail
    Public Property accountDetails As AccountDetail
    Public Property amountDetails As AmountDetail

    Public Class ResponseDetail
        Public Property message As String
    End Class

    Public Class IssuerResponseDetail
        Public Property cvvResponseCode As String
        Public Property cvvResponseDescription As String
        Public Property avsResponseCode As String
        Public Property avsResponseDescription As String
        Public Property authCode As String
        Public Property issuerResponseCode As String
        Public Property issuerResponseDescription As String
    End Class

    Public Class AccountDetail
        Public Property paymentMethod As String
        Public Property cardBIN As String
        Public Property paymentAccountLast4 As String
        Public Property nameOnAccount As String
        Public Property expirationMonth As String
        Public Property expirationYear As String
    End Class

    Public Class AmountDetail
        ''' <summary>
        ''' A Decimal, so the amount keeps its cents without rounding.
        ''' </summary>
        Public Property approvedTotalAmount As Decimal
    End Class
End Class

''' <summary>
''' One GroundPayAccountsReceivable row as GetGroundPayAccountsReceivablebyTripID maps it.
''' </summary>
Public Class GroundPayAccountsReceivable
    Public Property GroupInvoiceNum As String
    Public Property GroundPayUUID As String
    Public Property IsArchived As Integer
    Public Property FirstTripID As String
    Public Property InvoiceID As String
    Public Property GroundPayAmountPaid As Decimal
    Public Property CustFullName As String
    Public Property InvoiceDate As Date
End Class

Public Class GroundPayAPI
    Public Shared Function GetELROLIAGroundPayFunctionURL(ByVal sFunctionName As String) As String
        Dim sBaseURL As String = Utils.GetConfigKey("GroundPayAPIURL", "")
        ' An empty setting returns "" rather than a URL with no host.
        If sBaseURL = "" Then Return ""
        ' Exactly one slash joins the two parts, so a base ending in "/api/" with "Token" gives
        ' ".../api/Token".
        Return sBaseURL.TrimEnd("/"c) & "/" & sFunctionName
    End Function

    ''' <summary>
    ''' Posts sParam as a JSON string to sURL and returns the reply's text.
    ''' </summary>
    Public Shared Function CallGroundPayByURL(ByVal sURL As String, ByVal sParam As String) As String
        Using client As New WebClient()
            client.Headers(HttpRequestHeader.ContentType) = "application/json"
            client.Encoding = Text.Encoding.UTF8
            ' sParam is serialised as a JSON string, so the body is the quoted, escaped text and
            ' not an object. A failed call or error status throws WebException to the caller,
            ' since nothing is caught.
            Return client.UploadString(sURL, "POST", JsonConvert.SerializeObject(sParam))
        End Using
    End Function

    Public Shared Function GetTokenByhostedPaymentsAccountId(ByVal sParam As String, ByVal sConnectString As String, ByVal iType As Integer) As String
        ' This posts to the gateway's "Token" function.
        Return CallGroundPayByURL(GetELROLIAGroundPayFunctionURL("Token"), sParam)
    End Function

    Public Shared Function GetGroundPayAccountsReceivablebyTripID(ByVal iTripID As Integer, ByVal sConnectString As String) As GroundPayAccountsReceivable
        ' Only the first row for the trip is mapped; a trip with no row returns Nothing.
        Dim row As DataRow = Db.FirstRow(Db.GetTable("select * from GroundPayAccountsReceivable where TripID = @TripID", sConnectString, "@TripID", iTripID))
        If row Is Nothing Then Return Nothing
        Dim oReceivable As New GroundPayAccountsReceivable
        oReceivable.GroupInvoiceNum = Utils.ObjectToString(row("GroupInvoiceNum"))
        oReceivable.GroundPayUUID = Utils.ObjectToString(row("GroundPayUUID"))
        oReceivable.IsArchived = Utils.ObjectToInteger(row("IsArchived"))
        oReceivable.FirstTripID = Utils.ObjectToString(row("FirstTripID"))
        oReceivable.InvoiceID = Utils.ObjectToString(row("InvoiceID"))
        oReceivable.GroundPayAmountPaid = Utils.ObjectToDec(row("GroundPayAmountPaid"))
        oReceivable.CustFullName = Utils.ObjectToString(row("CustFullName"))
        ' A NULL InvoiceDate leaves Date.MinValue.
        If Not IsDBNull(row("InvoiceDate")) Then oReceivable.InvoiceDate = CDate(row("InvoiceDate"))
        Return oReceivable
    End Function

    ''' <summary>
    ''' Marks the trip's receivable as paid.
    ''' </summary>
    Public Shared Sub UpdateGroundPayStatus(ByVal iTripID As Integer, ByVal sGroupInvoiceNum As String, ByVal sUUID As String, ByVal sConnectString As String)
        ' All three keys must match, so a different UUID or invoice number changes no row and
        ' raises no error.
        Db.Execute("update GroundPayAccountsReceivable set Status = 'Paid' where TripID = @TripID and GroupInvoiceNum = @GroupInvoiceNum and GroundPayUUID = @UUID", sConnectString,
                   "@TripID", iTripID, "@GroupInvoiceNum", sGroupInvoiceNum, "@UUID", sUUID)
    End Sub
End Class
