' Reads and writes of the site's tables, through System.Data.SqlClient on a customer's
' connection string. Every value is passed as a parameter.
Imports System.Data.SqlClient

''' <summary>
''' Every call opens its own connection inside Using and closes it before returning, so no
''' connection or transaction spans two calls.
''' </summary>
Friend Class Db
    ''' <summary>
    ''' Runs sSQL with the name/value pairs in args and returns the rows read.
    ''' </summary>
    Public Shared Function GetTable(ByVal sSQL As String, ByVal sConnectString As String, ByVal ParamArray args() As Object) As DataTable
        Dim table As New DataTable
        Using con As New SqlConnection(sConnectString)
            con.Open()
            Using cmd As SqlCommand = CreateCommand(sSQL, con, args)
                Using reader As SqlDataReader = cmd.ExecuteReader()
                    ' DataTable.Load reads the whole result before the Usings close the reader and
                    ' connection, so the rows can be used after the connection is gone.
                    table.Load(reader)
                End Using
            End Using
        End Using
        Return table
    End Function

    Public Shared Function Execute(ByVal sSQL As String, ByVal sConnectString As String, ByVal ParamArray args() As Object) As Object
        Using con As New SqlConnection(sConnectString)
            con.Open()
            Using cmd As SqlCommand = CreateCommand(sSQL, con, args)
                ' ExecuteScalar returns the first column of the first row of the first result set:
                ' Nothing when there are no rows and DBNull when the value is NULL. For "insert …;
                ' select SCOPE_IDENTITY()", the select's value comes back.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Function CreateCommand(ByVal sSQL As String, ByVal con As SqlConnection, ByVal args() As Object) As SqlCommand
        Dim cmd As New SqlCommand(sSQL, con)
        ' args are name/value pairs: ("@A", 1, "@B", Nothing) gives @A = 1 and @B = NULL. An empty
        ' array adds nothing, and a trailing name without a value is skipped.
        For i As Integer = 0 To args.Length - 2 Step 2
            ' Nothing becomes DBNull because SqlClient does not send a parameter whose value is
            ' Nothing. AddWithValue infers the SQL type from the .NET value.
            cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
        Next
        Return cmd
    End Function

    Public Shared Function FirstRow(ByVal table As DataTable) As DataRow
        ' An empty table gives Nothing, so every caller checks before reading columns.
        If table.Rows.Count = 0 Then Return Nothing
        Return table.Rows(0)
    End Function
End Class

Public Class CustomerService
    Public Shared Function GetCustomerByID(ByVal sCustomerID As String, ByVal sConnectString As String) As Customer
        ' The customer ID is passed as a string, and SQL Server converts it for the comparison.
        Dim row As DataRow = Db.FirstRow(Db.GetTable("select * from Customers where CustomerID = @CustomerID", sConnectString, "@CustomerID", sCustomerID))
        Dim oCustomer As New Customer
        ' An unknown ID returns an empty Customer rather than Nothing, so the two helpers below
        ' give Nothing names instead of throwing.
        If row IsNot Nothing Then
            oCustomer.CustomerID = Utils.ObjectToInteger(row("CustomerID"))
            oCustomer.Name = Utils.ObjectToString(row("Name"))
            oCustomer.ContactName = Utils.ObjectToString(row("ContactName"))
            oCustomer.Country = Utils.ObjectToString(row("Country"))
        End If
        Return oCustomer
    End Function

    Public Shared Function GetContactNameByCustomerID(ByVal sCustomerID As String, ByVal sConnectString As String) As String
        Return GetCustomerByID(sCustomerID, sConnectString).ContactName
    End Function

    Public Shared Function GetNameByCustomerID(ByVal sCustomerID As String, ByVal sConnectString As String) As String
        Return GetCustomerByID(sCustomerID, sConnectString).Name
    End Function
End Class

''' <summary>
''' The card request of an invoice (iDataCustomerReq: Status 0 open, 1 done, 4 cancelled) and the
''' card data kept beside a trip.
''' </summary>
Public Class ResdetailExtensionService
    Public Shared Function CheckiDataCustomerReq(ByVal sInvoiceNumReq As String, ByVal sConnectString As String, Optional ByVal dRequest As Date = Nothing) As Integer
        ' This reads the request's Status column (0, 1 or 4 as described above) through
        ' Utils.ObjectToInteger.
        Return Utils.ObjectToInteger(Db.Execute("select Status from iDataCustomerReq where InvoiceNumReq = @InvoiceNumReq", sConnectString, "@InvoiceNumReq", sInvoiceNumReq))
    End Function

    Public Shared Sub UpdateiDataCustomer(ByVal sInvoiceNumReq As String, ByVal sConnectString As String)
        ' Status 1 marks the request done, whatever its previous status.
        Db.Execute("update iDataCustomerReq set Status = 1 where InvoiceNumReq = @InvoiceNumReq", sConnectString, "@InvoiceNumReq", sInvoiceNumReq)
    End Sub

    Public Shared Function GetiManual(ByVal sInvoiceNumReq As String, ByVal sConnectString As String) As Integer
        ' This reads the request's iManual column through Utils.ObjectToInteger.
        Return Utils.ObjectToInteger(Db.Execute("select iManual from iDataCustomerReq where InvoiceNumReq = @InvoiceNumReq", sConnectString, "@InvoiceNumReq", sInvoiceNumReq))
    End Function

    Public Shared Function GetAccountGroup(ByVal sInvoiceNumReq As String, ByVal sConnectString As String) As String
        Return Utils.ObjectToString(Db.Execute("select AccountGroup from iDataCustomerReq where InvoiceNumReq = @InvoiceNumReq", sConnectString, "@InvoiceNumReq", sInvoiceNumReq))
    End Function

    Public Shared Sub updateEncryptedCCDataResdetailExtensionbytripID(ByVal sTripID As String, ByVal sToken As String, ByVal sCountry As String, ByVal sConnectString As String, ByVal sResponseCode As String)
        ' The delete and insert run as one batch without a transaction, so the trip is left with a
        ' single row from this call, and a failed insert leaves it with none. The token is stored
        ' only after ProjectTools.Encrypt.
        Db.Execute("delete from ResdetailExtension where TripID = @TripID; insert into ResdetailExtension (TripID, EncryptedCCData, GroundPayCountry, ResponseCode) values (@TripID, @Token, @Country, @ResponseCode)", sConnectString,
                   "@TripID", sTripID, "@Token", ProjectTools.Encrypt(sToken, False), "@Country", sCountry, "@ResponseCode", sResponseCode)
    End Sub
End Class

Public Class ResdetaillineService
    Public Shared Function GetTripByID(ByVal iTripID As Integer, ByVal sConnectString As String, ByVal iHistory As Integer) As ResDetailLine
        ' Only the first Reservations row for the trip is read; an unknown trip returns Nothing.
        Dim row As DataRow = Db.FirstRow(Db.GetTable("select * from Reservations where TripID = @TripID", sConnectString, "@TripID", iTripID))
        If row Is Nothing Then Return Nothing
        Dim oTrip As New ResDetailLine
        oTrip.TripID = iTripID
        oTrip.CustomerAcct = Utils.ObjectToString(row("CustomerAcct"))
        oTrip.AcctName = Utils.ObjectToString(row("AcctName"))
        ' NULL dates are skipped and stay Date.MinValue.
        If Not IsDBNull(row("Card_ExpDt")) Then oTrip.Card_ExpDt = CDate(row("Card_ExpDt"))
        oTrip.Card_Street = Utils.ObjectToString(row("Card_Street"))
        oTrip.Card_Zip = Utils.ObjectToString(row("Card_Zip"))
        oTrip.Card_Type = Utils.ObjectToString(row("Card_Type"))
        If Not IsDBNull(row("PickUpDate")) Then oTrip.PickUpDate = CDate(row("PickUpDate"))
        Return oTrip
    End Function

    Public Shared Sub UpdateCCInfo(ByVal sTripID As String, ByVal sAcctName As String, ByVal sCustomerAcct As String, ByVal dExpDate As Date, ByVal sStreet As String, ByVal sZip As String, ByVal iPayMethod As Integer, ByVal sConnectString As String, ByVal sCardType As String)
        ' Overwrites the trip's card fields; an unknown TripID updates no row and raises no error.
        Db.Execute("update Reservations set AcctName = @AcctName, CustomerAcct = @CustomerAcct, Card_ExpDt = @Card_ExpDt, Card_Street = @Card_Street, Card_Zip = @Card_Zip, PayMethod = @PayMethod, Card_Type = @Card_Type where TripID = @TripID", sConnectString,
                   "@AcctName", sAcctName, "@CustomerAcct", sCustomerAcct, "@Card_ExpDt", dExpDate, "@Card_Street", sStreet, "@Card_Zip", sZip, "@PayMethod", iPayMethod, "@Card_Type", sCardType, "@TripID", sTripID)
    End Sub
End Class

''' <summary>
''' The cards saved for a customer (CustAcctHist), for a company (by EntityID), for the web
''' default booking and on a trip.
''' </summary>
Public Class CustAcctHistService
    ''' <summary>
    ''' The one mapper behind every card query. Each query must return every column read below,
    ''' which is why the trip and billing queries alias AcctHistKey, GroundPay_CountryCode and
    ''' Card_Default; a missing column throws ArgumentException.
    ''' </summary>
    Friend Shared Function ReadCard(ByVal sSQL As String, ByVal sConnectString As String, ByVal ParamArray args() As Object) As CustAcctHist
        ' args is handed on as the same array, so Db.GetTable sees the original name/value pairs.
        Dim row As DataRow = Db.FirstRow(Db.GetTable(sSQL, sConnectString, args))
        If row Is Nothing Then Return Nothing
        Dim card As New CustAcctHist
        card.AcctHistKey = Utils.ObjectToInteger(row("AcctHistKey"))
        card.CustomerAcct = Utils.ObjectToString(row("CustomerAcct"))
        card.AcctName = Utils.ObjectToString(row("AcctName"))
        If Not IsDBNull(row("Card_ExpDt")) Then card.Card_ExpDt = CDate(row("Card_ExpDt"))
        card.Card_Street = Utils.ObjectToString(row("Card_Street"))
        card.Card_zip = Utils.ObjectToString(row("Card_Zip"))
        card.PayMethod = Utils.ObjectToInteger(row("PayMethod"))
        card.GroundPay_CountryCode = Utils.ObjectToString(row("GroundPay_CountryCode"))
        card.Card_type = Utils.ObjectToString(row("Card_Type"))
        ' A bit column reads as "True" and a numeric one as "1"; any other value, including NULL,
        ' counts as false.
        card.Card_Default = Utils.ObjectToString(row("Card_Default")) = "1" Or Utils.ObjectToString(row("Card_Default")) = "True"
        Return card
    End Function

    Public Shared Sub AddAcctHist(ByVal sTripID As String, ByVal sCustomerID As String, ByVal sConnectString As String, ByVal sAcctName As String, ByVal sCustomerAcct As String, ByVal dExpDate As Date, ByVal sStreet As String, ByVal sZip As String,
                                  ByVal iPayMethod As Integer, ByVal sToken As String, ByVal dOrderDate As Date, ByVal sInvoiceNumReq As String, ByVal sEntityID As String, ByVal sCountry As String, ByVal sCardType As String, ByVal bDefault As Boolean, ByVal sResponseCode As String)
        ' The token is stored as passed, with no encryption step, unlike ResdetailExtension's
        ' copy.
        Db.Execute("insert into CustAcctHist (CustomerID, TripID, AcctName, CustomerAcct, Card_ExpDt, Card_Street, Card_Zip, PayMethod, Token, OrderDate, InvoiceNumReq, EntityID, GroundPay_CountryCode, Card_Type, Card_Default, ResponseCode) " &
                   "values (@CustomerID, @TripID, @AcctName, @CustomerAcct, @Card_ExpDt, @Card_Street, @Card_Zip, @PayMethod, @Token, @OrderDate, @InvoiceNumReq, @EntityID, @Country, @Card_Type, @Card_Default, @ResponseCode)", sConnectString,
                   "@CustomerID", sCustomerID, "@TripID", sTripID, "@AcctName", sAcctName, "@CustomerAcct", sCustomerAcct, "@Card_ExpDt", dExpDate, "@Card_Street", sStreet, "@Card_Zip", sZip, "@PayMethod", iPayMethod,
                   "@Token", sToken, "@OrderDate", dOrderDate, "@InvoiceNumReq", sInvoiceNumReq, "@EntityID", sEntityID, "@Country", sCountry, "@Card_Type", sCardType, "@Card_Default", bDefault, "@ResponseCode", sResponseCode)
    End Sub

    Public Shared Function GetCustAcctHist(ByVal sCustomerID As String, ByVal sToken As String, ByVal sConnectString As String) As CustAcctHist
        ' A card matches only on both customer and token; the first match is returned, or Nothing.
        Return ReadCard("select * from CustAcctHist where CustomerID = @CustomerID and Token = @Token", sConnectString, "@CustomerID", sCustomerID, "@Token", sToken)
    End Function

    Public Shared Function GetCustAcctHistByCompany(ByVal sCompanyID As String, ByVal sToken As String, ByVal sConnectString As String) As CustAcctHist
        Return ReadCard("select * from CustAcctHist where EntityID = @EntityID and Token = @Token", sConnectString, "@EntityID", sCompanyID, "@Token", sToken)
    End Function

    Public Shared Function GetCardInfoByTripID(ByVal sCustomerID As String, ByVal sTripID As String, ByVal sConnectString As String) As CustAcctHist
        ' The card is built from the trip itself: AcctHistKey and Card_Default are fixed at 0, and
        ' the country comes through a left join, so a trip without an extension row gives a NULL
        ' country. A trip of another customer returns Nothing.
        Return ReadCard("select 0 as AcctHistKey, r.*, e.GroundPayCountry as GroundPay_CountryCode, 0 as Card_Default from Reservations r left join ResdetailExtension e on e.TripID = r.TripID where r.TripID = @TripID and r.CustomerID = @CustomerID",
                        sConnectString, "@TripID", sTripID, "@CustomerID", sCustomerID)
    End Function

    Public Shared Sub UpdateAcctHist(ByVal sAcctHistKey As String, ByVal sConnectString As String, ByVal sAcctName As String, ByVal dExpDate As Date, ByVal sStreet As String, ByVal sZip As String, ByVal sCountry As String, ByVal sCardType As String, ByVal bDefault As Boolean, ByVal sCustomerID As String)
        ' Both key and customer must match, so another customer's key changes nothing.
        Db.Execute("update CustAcctHist set AcctName = @AcctName, Card_ExpDt = @Card_ExpDt, Card_Street = @Card_Street, Card_Zip = @Card_Zip, GroundPay_CountryCode = @Country, Card_Type = @Card_Type, Card_Default = @Card_Default where AcctHistKey = @AcctHistKey and CustomerID = @CustomerID", sConnectString,
                   "@AcctName", sAcctName, "@Card_ExpDt", dExpDate, "@Card_Street", sStreet, "@Card_Zip", sZip, "@Country", sCountry, "@Card_Type", sCardType, "@Card_Default", bDefault, "@AcctHistKey", sAcctHistKey, "@CustomerID", sCustomerID)
    End Sub

    Public Shared Sub SaveCardInfoFromWebDefaultBooking(ByVal sConnectString As String, ByVal iPayMethod As Integer, ByVal sAcctName As String, ByVal dExpDate As Date, ByVal sStreet As String, ByVal sZip As String, ByVal sCountry As String, ByVal sCardType As String, ByVal bDefault As Boolean, ByVal sCustomerID As String)
        ' Every WebDefaultBooking row of the customer is updated; a customer without one changes
        ' nothing.
        Db.Execute("update WebDefaultBooking set PayMethod = @PayMethod, AcctName = @AcctName, Card_ExpDt = @Card_ExpDt, Card_Street = @Card_Street, Card_Zip = @Card_Zip, GroundPay_CountryCode = @Country, Card_Type = @Card_Type, Card_Default = @Card_Default where CustomerID = @CustomerID", sConnectString,
                   "@PayMethod", iPayMethod, "@AcctName", sAcctName, "@Card_ExpDt", dExpDate, "@Card_Street", sStreet, "@Card_Zip", sZip, "@Country", sCountry, "@Card_Type", sCardType, "@Card_Default", bDefault, "@CustomerID", sCustomerID)
    End Sub

    Public Shared Sub UpdateCardInfoIntotrip(ByVal sTripID As String, ByVal sConnectString As String, ByVal sAcctName As String, ByVal dExpDate As Date, ByVal sStreet As String, ByVal sZip As String, ByVal sCountry As String, ByVal sCardType As String, ByVal sCustomerID As String)
        ' The second update writes the country only where a ResdetailExtension row exists for the
        ' trip, and unlike the first it does not check the customer.
        Db.Execute("update Reservations set AcctName = @AcctName, Card_ExpDt = @Card_ExpDt, Card_Street = @Card_Street, Card_Zip = @Card_Zip, Card_Type = @Card_Type where TripID = @TripID and CustomerID = @CustomerID; update ResdetailExtension set GroundPayCountry = @Country where TripID = @TripID", sConnectString,
                   "@AcctName", sAcctName, "@Card_ExpDt", dExpDate, "@Card_Street", sStreet, "@Card_Zip", sZip, "@Card_Type", sCardType, "@TripID", sTripID, "@CustomerID", sCustomerID, "@Country", sCountry)
    End Sub
End Class

Public Class CreditCardHolderUsedForBillingAccountService
    Public Shared Sub AddCreditCardHolderUsedForBillingAccount(ByVal sBillingAccount As String, ByVal sConnectString As String, ByVal sAcctName As String, ByVal sCustomerAcct As String, ByVal dExpDate As Date, ByVal sStreet As String, ByVal sZip As String,
                                                               ByVal iPayMethod As Integer, ByVal sToken As String, ByVal dOrderDate As Date, ByVal sInvoiceNumReq As String, ByVal sCountry As String, ByVal sCardType As String, ByVal iManual As Integer, ByVal sAccountGroup As String, ByVal sResponseCode As String)
        ' This inserts one row per call, so saving the same token twice gives two rows.
        Db.Execute("insert into CreditCardHolderUsedForBillingAccount (BillingAccount, AcctName, CustomerAcct, Card_ExpDt, Card_Street, Card_Zip, PayMethod, Token, OrderDate, InvoiceNumReq, GroundPay_CountryCode, Card_Type, iManual, AccountGroup, ResponseCode) " &
                   "values (@BillingAccount, @AcctName, @CustomerAcct, @Card_ExpDt, @Card_Street, @Card_Zip, @PayMethod, @Token, @OrderDate, @InvoiceNumReq, @Country, @Card_Type, @iManual, @AccountGroup, @ResponseCode)", sConnectString,
                   "@BillingAccount", sBillingAccount, "@AcctName", sAcctName, "@CustomerAcct", sCustomerAcct, "@Card_ExpDt", dExpDate, "@Card_Street", sStreet, "@Card_Zip", sZip, "@PayMethod", iPayMethod, "@Token", sToken,
                   "@OrderDate", dOrderDate, "@InvoiceNumReq", sInvoiceNumReq, "@Country", sCountry, "@Card_Type", sCardType, "@iManual", iManual, "@AccountGroup", sAccountGroup, "@ResponseCode", sResponseCode)
    End Sub

    Public Shared Function GetCreditCardHolderUsedForBillingAccount(ByVal sBillingAccount As String, ByVal sToken As String, ByVal sConnectString As String) As CustAcctHist
        ' ID is aliased as AcctHistKey and Card_Default is fixed at 0 so that ReadCard finds every
        ' column it reads.
        Return CustAcctHistService.ReadCard("select ID as AcctHistKey, *, 0 as Card_Default from CreditCardHolderUsedForBillingAccount where BillingAccount = @BillingAccount and Token = @Token", sConnectString, "@BillingAccount", sBillingAccount, "@Token", sToken)
    End Function

    Public Shared Sub UpdateCreditCardHolderUsedForBillingAccount(ByVal sBillingAccount As String, ByVal sConnectString As String, ByVal sAcctName As String, ByVal dExpDate As Date, ByVal sStreet As String, ByVal sZip As String, ByVal sToken As String, ByVal sCountry As String, ByVal sCardType As String)
        ' Every row with this billing account and token is updated.
        Db.Execute("update CreditCardHolderUsedForBillingAccount set AcctName = @AcctName, Card_ExpDt = @Card_ExpDt, Card_Street = @Card_Street, Card_Zip = @Card_Zip, GroundPay_CountryCode = @Country, Card_Type = @Card_Type where BillingAccount = @BillingAccount and Token = @Token", sConnectString,
                   "@AcctName", sAcctName, "@Card_ExpDt", dExpDate, "@Card_Street", sStreet, "@Card_Zip", sZip, "@Country", sCountry, "@Card_Type", sCardType, "@BillingAccount", sBillingAccount, "@Token", sToken)
    End Sub
End Class

Public Class InvoiceRequestService
    Public Shared Function GetInvoiceRequestByTripID(ByVal iTripID As Integer, ByVal sConnectString As String) As InvoiceRequest
        Dim row As DataRow = Db.FirstRow(Db.GetTable("select * from InvoiceRequest where TripID = @TripID", sConnectString, "@TripID", iTripID))
        ' A missing row gives an InvoiceRequest whose fields are all Nothing, including the due
        ' date.
        Dim oRequest As New InvoiceRequest
        If row IsNot Nothing Then
            If Not IsDBNull(row("DueDate")) Then oRequest.invoiceInfo_dueDate = CDate(row("DueDate"))
            oRequest.Customer_Company = Utils.ObjectToString(row("Customer_Company"))
            oRequest.Customer_FirstName = Utils.ObjectToString(row("Customer_FirstName"))
            oRequest.Customer_LastName = Utils.ObjectToString(row("Customer_LastName"))
            oRequest.Customer_Email = Utils.ObjectToString(row("Customer_Email"))
            oRequest.Customer_Address1 = Utils.ObjectToString(row("Customer_Address1"))
            oRequest.Customer_City = Utils.ObjectToString(row("Customer_City"))
            oRequest.Customer_State = Utils.ObjectToString(row("Customer_State"))
            oRequest.Customer_Zip = Utils.ObjectToString(row("Customer_Zip"))
            oRequest.Customer_Country = Utils.ObjectToString(row("Customer_Country"))
        End If
        Return oRequest
    End Function
End Class

Public Class TripBookProcessedHoldListService
    Public Shared Sub Insert(ByVal oItem As TripBookProcessedHoldList, ByVal sConnectString As String)
        ' LogDate and Sequence are stored as the caller set them, not taken from the database.
        Db.Execute("insert into TripBookProcessedHoldList (Sequence, ProcessedKey, LogDate, Caption, LinkItem, OwnerID, TripID) values (@Sequence, @ProcessedKey, @LogDate, @Caption, @LinkItem, @OwnerID, @TripID)", sConnectString,
                   "@Sequence", oItem.Sequence, "@ProcessedKey", oItem.ProcessedKey, "@LogDate", oItem.LogDate, "@Caption", oItem.Caption, "@LinkItem", oItem.LinkItem, "@OwnerID", oItem.OwnerID, "@TripID", oItem.TripID)
    End Sub
End Class

Public Class DepositService
    Public Shared Function InsertDeposit(ByVal oDeposit As Deposit, ByVal sConnectString As String) As Integer
        ' SCOPE_IDENTITY returns the identity made by this batch's insert as a decimal, which is
        ' converted to the new deposit's Integer key. DepositDate comes from the database server's
        ' clock.
        Return Utils.ObjectToInteger(Db.Execute("insert into Deposit (TripID, PayMethod, Amount, Description, PNRef, AuthCode, Refunded, CustomerAcct, UserID, TransactionType, DepositDate) " &
                   "values (@TripID, @PayMethod, @Amount, @Description, @PNRef, @AuthCode, @Refunded, @CustomerAcct, @UserID, @TransactionType, getdate()); select SCOPE_IDENTITY()", sConnectString,
                   "@TripID", oDeposit.TripID, "@PayMethod", oDeposit.PayMethod, "@Amount", oDeposit.Amount, "@Description", oDeposit.Description, "@PNRef", oDeposit.PNRef, "@AuthCode", oDeposit.AuthCode,
                   "@Refunded", oDeposit.Refunded, "@CustomerAcct", oDeposit.Customeracct, "@UserID", oDeposit.userid, "@TransactionType", oDeposit.transactionType))
    End Function
End Class
