' Database and settings helpers of the pages: a customer's connection string and web service
' addresses (from the central database of sqlConnectionStringELROLIA), the customer's own
' settings (table Settings, Name/Value), company details, country and card-type lists.
Imports System.Configuration
Imports System.Data.SqlClient

Public Class Functions
    ''' <summary>
    ''' One logger for the class, named after Functions by reflection. Each catch below logs here
    ''' before returning its fallback value.
    ''' </summary>
    Private Shared ReadOnly log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Private Shared ReadOnly Property ELROLIAConnectString As String
        Get
            ' The central connection string is read from web.config on every use. A missing entry
            ' makes ConnectionStrings return Nothing, and .ConnectionString then throws
            ' NullReferenceException.
            Return ConfigurationManager.ConnectionStrings("sqlConnectionStringELROLIA").ConnectionString
        End Get
    End Property

    Private Shared Function GetCustomerDatabaseValue(ByVal sColumn As String, ByVal sCustCode As String, ByVal sConnectString As String) As String
        Try
            ' sColumn is joined into the SQL text, so only the fixed column names given by the
            ' wrappers below reach it; the customer code travels as a parameter.
            Return Utils.ObjectToString(Db.Execute("select " & sColumn & " from CustomerDatabase where CustCode = @CustCode", sConnectString, "@CustCode", sCustCode))
        Catch ex As Exception
            log.Error(ex)
            ' Any failure, such as an unreachable server or a missing column, is logged and turned
            ' into "".
            Return ""
        End Try
    End Function

    Public Shared Function GetConnectStringByCustCode(ByVal sCustCode As String) As String
        ' The connection string is looked up in the central database, and its result is the
        ' sConnectString that the other helpers expect.
        Return GetCustomerDatabaseValue("ConnectString", sCustCode, ELROLIAConnectString)
    End Function

    Public Shared Function GetILiveryWebServiceURL(ByVal sCustCode As String, ByVal sConnectString As String) As String
        ' Unlike ConnectString and CompanyName, this reads CustomerDatabase through whatever
        ' connection string the caller passes.
        Return GetCustomerDatabaseValue("ILiveryWebServiceURL", sCustCode, sConnectString)
    End Function

    Public Shared Function GetZenveRelWebServiceURL(ByVal sCustCode As String, ByVal sConnectString As String) As String
        Return GetCustomerDatabaseValue("ZenveRelWebServiceURL", sCustCode, sConnectString)
    End Function

    Public Shared Function GetCompanyName(ByVal sCustCode As String) As String
        Return GetCustomerDatabaseValue("CompanyName", sCustCode, ELROLIAConnectString)
    End Function

    Public Shared Function ExecuteScalarQuery(ByVal sSQL As String, ByVal sConnectString As String) As Object
        Try
            ' Db.Execute without parameters. A failure is logged and returns Nothing, so callers
            ' must expect Nothing as well as DBNull.
            Return Db.Execute(sSQL, sConnectString)
        Catch ex As Exception
            log.Error(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' A customer setting by name, or sDefault when it is missing or cannot be read.
    ''' </summary>
    Private Shared Function GetSetting(ByVal sConnectString As String, ByVal sName As String, ByVal sDefault As String) As String
        Try
            Dim value As Object = Db.Execute("select Value from Settings where Name = @Name", sConnectString, "@Name", sName)
            ' ExecuteScalar gives Nothing when no row matches and DBNull when Value is NULL; both
            ' fall back to sDefault, just as an exception does.
            If value Is Nothing OrElse IsDBNull(value) Then Return sDefault
            Return value.ToString()
        Catch ex As Exception
            log.Error(ex)
            Return sDefault
        End Try
    End Function

    Public Shared Function IsFullSteamCA(ByVal sConnectString As String) As Boolean
        ' A flag is true only when it is stored exactly as "1", so "true" or " 1" read as false.
        Return GetSetting(sConnectString, "IsFullSteamCA", "0") = "1"
    End Function

    Public Shared Function IsElmeRenCA(ByVal sConnectString As String) As Boolean
        Return GetSetting(sConnectString, "IsElmeRenCA", "0") = "1"
    End Function

    Public Shared Function GetHideCaptcha(ByVal sConnectString As String) As String
        Return GetSetting(sConnectString, "HideCaptcha", "0")
    End Function

    Public Shared Function GetExprireInHour(ByVal sConnectString As String) As Integer
        ' The default is 24 hours when the setting is absent; a stored value is converted by
        ' Utils.ObjectToInteger.
        Return Utils.ObjectToInteger(GetSetting(sConnectString, "ExpireInHour", "24"))
    End Function

    Public Shared Function GetEnforceEnteringStreetAddressAndZIP(ByVal sConnectString As String) As Boolean
        Return GetSetting(sConnectString, "EnforceEnteringStreetAddressAndZIP", "0") = "1"
    End Function

    Public Shared Function IsMilitaryTime(ByVal sConnectString As String) As Integer
        ' This returns the stored number itself, default 0, and not a Boolean.
        Return Utils.ObjectToInteger(GetSetting(sConnectString, "MilitaryTime", "0"))
    End Function

    Public Shared Function GetDefaultCountry(ByVal sConnectString As String) As String
        Return GetSetting(sConnectString, "DefaultCountry", "USA")
    End Function

    Public Shared Function GetCompanyPolicy(ByVal sCustomerID As String, ByVal sConnectString As String) As String
        Return GetSetting(sConnectString, "CompanyPolicy", "")
    End Function

    ''' <summary>
    ''' FullTitle, Address, CityStateZipCode, Email and Phone of the company, from its settings.
    ''' </summary>
    Public Shared Function GetCompanyInfo(ByVal sCustomerID As String, ByVal sConnectString As String, ByVal sLanguage As String) As Dictionary(Of String, String)
        Dim dic As New Dictionary(Of String, String)
        For Each sKey As String In New String() {"FullTitle", "Address", "CityStateZipCode", "Email", "Phone"}
            ' Each key comes from a setting named "Company" plus the key, so "Email" reads
            ' CompanyEmail. A missing setting gives "", so the dictionary always holds all five
            ' keys.
            dic(sKey) = GetSetting(sConnectString, "Company" & sKey, "")
        Next
        Return dic
    End Function

    Public Shared Function GetDateTimeStamp(ByVal sConnectString As String) As Date
        ' The timestamp comes from the database server's clock. There is no catch, so a failed
        ' query throws to the caller.
        Return CDate(Db.Execute("select getdate()", sConnectString))
    End Function

    Public Shared Function GetOwnerIDByTripID(ByVal sConnectString As String, ByVal iTripID As Integer) As String
        Return Utils.ObjectToString(Db.Execute("select OwnerID from Reservations where TripID = @TripID", sConnectString, "@TripID", iTripID))
    End Function

    ''' <summary>
    ''' The gateway account of an owner (its host, provider, terminal and payment name), falling
    ''' back to owner 0.
    ''' </summary>
    Public Shared Sub GetGroundPayInfo(ByVal sConnectString As String, ByVal sOwnerID As String, ByRef sHostName As String, ByRef sProviderID As String, ByRef sTerminalID As String, ByRef sPaymentName As String)
        Try
            ' The owner's row and the owner 0 row come back together. Ordering by OwnerID
            ' descending puts the owner's row first, so owner 7 with no row of its own gets owner
            ' 0's account.
            Dim table As DataTable = Db.GetTable("select * from GroundPayInfo where OwnerID = @OwnerID or OwnerID = 0 order by OwnerID desc", sConnectString, "@OwnerID", Utils.ObjectToInteger(sOwnerID))
            Dim row As DataRow = Db.FirstRow(table)
            ' With no row at all, the ByRef outputs keep what the caller passed. An exception
            ' part-way is only logged and can leave some outputs set and others unchanged.
            If row Is Nothing Then Return
            sHostName = Utils.ObjectToString(row("HostName"))
            sProviderID = Utils.ObjectToString(row("ProviderID"))
            sTerminalID = Utils.ObjectToString(row("TerminalID"))
            sPaymentName = Utils.ObjectToString(row("PaymentName"))
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills ddl with the countries (name shown, gateway country code as value) and selects
    ''' sSelected when it is in the list.
    ''' </summary>
    Public Shared Sub LoadCountryList(ByVal sConnectString As String, ByVal ddl As DropDownList, ByVal sSelected As String, ByVal iHasDefault As Integer)
        ddl.Items.Clear()
        For Each row As DataRow In Db.GetTable("select Name, GroundPayCountry from Country order by Name", sConnectString).Rows
            ddl.Items.Add(New ListItem(Utils.ObjectToString(row("Name")), Utils.ObjectToString(row("GroundPayCountry"))))
        Next
        ' Values are gateway country codes, so sSelected must be a code and not a name. With no
        ' match, nothing is selected explicitly and the first item shows.
        If ddl.Items.FindByValue(sSelected) IsNot Nothing Then ddl.SelectedValue = sSelected
    End Sub

    Public Shared Sub GetCardTypeSaveAs(ByVal sConnectString As String, ByVal ddl As DropDownList, ByVal sSelected As String)
        ddl.Items.Clear()
        For Each row As DataRow In Db.GetTable("select Name from CardTypeSaveAs order by Name", sConnectString).Rows
            ' ListItem(text) uses the name as both text and value, so FindByValue below matches on
            ' the name.
            ddl.Items.Add(New ListItem(Utils.ObjectToString(row("Name"))))
        Next
        If ddl.Items.FindByValue(sSelected) IsNot Nothing Then ddl.SelectedValue = sSelected
    End Sub

    Public Shared Sub LoadDataExpirationMonth(ByVal ddl As DropDownList)
        ddl.Items.Clear()
        For i As Integer = 1 To 12
            ' The values "01" to "12" are zero-padded and match their text.
            ddl.Items.Add(New ListItem(i.ToString("00"), i.ToString("00")))
        Next
    End Sub

    Public Shared Sub LoadDataExpirationYear(ByVal ddl As DropDownList)
        ddl.Items.Clear()
        ' This gives 31 entries, from the current year to 30 years ahead, read from the web
        ' server's clock.
        For i As Integer = Date.Now.Year To Date.Now.Year + 30
            ddl.Items.Add(New ListItem(i.ToString(), i.ToString()))
        Next
    End Sub

    Public Shared Sub InsertEventLog(ByVal oLog As EventLog, ByVal sConnectString As String)
        ' EventLog here is the site's model class. getdate() stamps the row with the database
        ' server's time instead of a value from the caller.
        Db.Execute("insert into EventLog (DateTimeStamp, OperatorID, TripID, Category, FromData, ToData) values(getdate(),@OperatorID,@TripID,@Category,@FromData,@ToData)", sConnectString,
                   "@OperatorID", oLog.OperatorID, "@TripID", oLog.TripID, "@Category", oLog.Category, "@FromData", oLog.FromData, "@ToData", oLog.ToData)
    End Sub

    Public Shared Function RemoveCardSpaces(ByVal sCardNumber As String) As String
        ' Only spaces and dashes are removed: "1234 5678-9012" becomes "123456789012".
        Return Utils.ObjectToString(sCardNumber).Replace(" ", "").Replace("-", "")
    End Function

    Public Shared Sub SetVersionLable(ByVal lbVersion As HtmlGenericControl)
        ' The label shows "Version " plus the Version key, or "Version 1.0" when the key is
        ' absent.
        lbVersion.InnerText = "Version " & Utils.GetConfigKey("Version", "1.0")
    End Sub
End Class
