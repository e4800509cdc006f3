' The rows that the pages and services pass between them, and the codes they share.
Public Class Customer
    Public Property CustomerID As Integer
    Public Property Name As String
    Public Property ContactName As String
    Public Property Country As String
End Class

''' <summary>
''' A saved card as CustAcctHistService.ReadCard fills it. It also carries cards read from a trip,
''' where AcctHistKey is 0, and from a billing account, where it is that row's ID.
''' </summary>
Public Class CustAcctHist
    Public Property AcctHistKey As Integer
    Public Property CustomerAcct As String
    Public Property AcctName As String
    ''' <summary>
    ''' This stays Date.MinValue when the column is NULL, since the readers leave it unset.
    ''' </summary>
    Public Property Card_ExpDt As Date
    Public Property Card_Street As String
    Public Property Card_zip As String
    Public Property PayMethod As Integer
    Public Property GroundPay_CountryCode As String
    Public Property Card_type As String
    ''' <summary>
    ''' True only when the column reads as "1" or "True".
    ''' </summary>
    Public Property Card_Default As Boolean
End Class

Public Class ResDetailLine
    Public Property TripID As Integer
    Public Property CustomerAcct As String
    Public Property AcctName As String
    Public Property Card_ExpDt As Date
    Public Property Card_Street As String
    Public Property Card_Zip As String
    Public Property Card_Type As String
    Public Property PickUpDate As Date
End Class

Public Class InvoiceRequest
    ''' <summary>
    ''' Nullable, so a NULL DueDate stays Nothing instead of Date.MinValue.
    ''' </summary>
    Public Property invoiceInfo_dueDate As Nullable(Of Date)
    Public Property Customer_Company As String
    Public Property Customer_FirstName As String
    Public Property Customer_LastName As String
    Public Property Customer_Email As String
    Public Property Customer_Address1 As String
    Public Property Customer_City As String
    Public Property Customer_State As String
    Public Property Customer_Zip As String
    Public Property Customer_Country As String
End Class

''' <summary>
''' The site's own record for Functions.InsertEventLog, which stores these five values with a
''' database timestamp.
''' </summary>
Public Class EventLog
    Public Property OperatorID As String
    ''' <summary>
    ''' TripID is a String here, while Deposit and TripBookProcessedHoldList use Integer.
    ''' </summary>
    Public Property TripID As String
    Public Property Category As String
    Public Property FromData As String
    Public Property ToData As String

    Public Sub New(ByVal sOperatorID As String, ByVal sTripID As String, ByVal sCategory As String, ByVal sFromData As String, ByVal sToData As String)
        OperatorID = sOperatorID
        TripID = sTripID
        Category = sCategory
        FromData = sFromData
        ToData = sToData
    End Sub
End Class

''' <summary>
''' Fields map one by one onto DepositService.InsertDeposit's parameters; the database sets the
''' deposit date.
''' </summary>
Public Class Deposit
    Public Property TripID As Integer
    Public Property PayMethod As Integer
    Public Property Amount As Decimal
    Public Property Description As String
    Public Property PNRef As String
    Public Property AuthCode As String
    Public Property Refunded As Integer
    Public Property Customeracct As String
    Public Property userid As String
    Public Property transactionType As String
End Class

''' <summary>
''' One row for TripBookProcessedHoldListService.Insert; LogDate is stored as given.
''' </summary>
Public Class TripBookProcessedHoldList
    Public Property Sequence As Integer
    Public Property ProcessedKey As String
    Public Property LogDate As Date
    Public Property Caption As String
    Public Property LinkItem As String
    Public Property OwnerID As Integer
    Public Property TripID As Integer
End Class

Public Class Constants
    Public Class TransactionType
        ''' <summary>
        ''' The transaction type code "CCD", shared as a constant so callers spell it the same way.
        ''' </summary>
        Public Const CCD As String = "CCD"
    End Class
End Class
