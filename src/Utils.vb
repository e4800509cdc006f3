' Small shared helpers of the pages: settings from web.config, value conversions, captcha
' settings and the card rules (masking, pay method codes and names).
Imports System.Configuration

Public Class Utils
    Private Shared ReadOnly PayMethodNames As New Dictionary(Of Integer, String) From {
        {1, "American Express"}, {2, "MasterCard"}, {3, "Visa"}, {6, "Discover"}, {10, "Diners Club"}, {12, "JCB"}}

    Public Shared Function GetConfigKey(ByVal sKey As String, ByVal sDefault As String) As String
        Dim sValue As String = ConfigurationManager.AppSettings(sKey)
        If sValue Is Nothing Then Return sDefault
        Return sValue
    End Function

    Public Shared Function ObjectToString(ByVal obj As Object) As String
        If obj Is Nothing OrElse IsDBNull(obj) Then Return ""
        Return obj.ToString()
    End Function

    Public Shared Function ObjectToDec(ByVal obj As Object) As Decimal
        Dim dValue As Decimal = 0
        Decimal.TryParse(ObjectToString(obj), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, dValue)
        Return dValue
    End Function

    Public Shared Function ObjectToInteger(ByVal obj As Object) As Integer
        Dim iValue As Integer = 0
        Integer.TryParse(ObjectToString(obj), iValue)
        Return iValue
    End Function

    Public Shared Function IsCaptchaEnabled() As Boolean
        Return GetConfigKey("CaptchaEnabled", "0") = "1"
    End Function

    Public Shared Function GetDataSiteKey() As String
        Return GetConfigKey("RecaptchaSiteKey", "")
    End Function

    ''' <summary>
    ''' Masks every character but the last iShow (4 when negative) with X.
    ''' </summary>
    Public Shared Function HideCardNumber(ByVal sCardNumber As String, Optional ByVal iShow As Integer = -1) As String
        If iShow < 0 Then iShow = 4
        sCardNumber = ObjectToString(sCardNumber)
        If sCardNumber.Length <= iShow Then Return sCardNumber
        Return New String("X"c, sCardNumber.Length - iShow) & sCardNumber.Substring(sCardNumber.Length - iShow)
    End Function

    ''' <summary>
    ''' Pay method code of the gateway's card brand name; 0 when the brand is unknown.
    ''' </summary>
    Public Shared Function GetPaymentMethodByCardType(ByVal sCardType As String) As Integer
        Dim sKey As String = ObjectToString(sCardType).Replace(" ", "").ToUpper()
        For Each pair As KeyValuePair(Of Integer, String) In PayMethodNames
            If pair.Value.Replace(" ", "").ToUpper() = sKey Then Return pair.Key
        Next
        If sKey = "AMEX" Then Return 1
        If sKey = "MASTER" Then Return 2
        Return 0
    End Function

    Public Shared Function GetCardNameByCardType(ByVal iPayMethod As Integer) As String
        If PayMethodNames.ContainsKey(iPayMethod) Then Return PayMethodNames(iPayMethod)
        Return "Credit Card"
    End Function

    ''' <summary>
    ''' The card carried in a web "manage cards" parameter: token at 3, then from 6 name, expiry,
    ''' street, zip, card type (10), pay method, country and default flag.
    ''' </summary>
    Public Shared Function GetCardInfo(ByVal sData As String) As CustAcctHist
        Dim sToken As String = SplitStringBySeparator(sData, "[[!]]", 3, "")
        If sToken = "" Then Return Nothing
        Dim card As New CustAcctHist
        card.CustomerAcct = If(sToken.Length > 8, Left(sToken, 4) & "XXX" & Right(sToken, 4), sToken)
        card.AcctName = SplitStringBySeparator(sData, "[[!]]", 6, "")
        card.Card_ExpDt = CDate(SplitStringBySeparator(sData, "[[!]]", 7, Date.Today.ToString("yyyy-MM-dd")))
        card.Card_Street = SplitStringBySeparator(sData, "[[!]]", 8, "")
        card.Card_zip = SplitStringBySeparator(sData, "[[!]]", 9, "")
        card.Card_type = SplitStringBySeparator(sData, "[[!]]", 10, "")
        card.PayMethod = ObjectToInteger(SplitStringBySeparator(sData, "[[!]]", 11, "0"))
        card.GroundPay_CountryCode = SplitStringBySeparator(sData, "[[!]]", 12, "")
        card.Card_Default = SplitStringBySeparator(sData, "[[!]]", 13, "0") = "1"
        Return card
    End Function

    Public Shared Function GetCardInfoFromWebDefaultBooking(ByVal sCustomerID As String, ByVal sConnectString As String) As CustAcctHist
        Return CustAcctHistService.ReadCard("select 0 as AcctHistKey, * from WebDefaultBooking where CustomerID = @CustomerID", sConnectString, "@CustomerID", sCustomerID)
    End Function

    ''' <summary>
    ''' The element at iIndex of sData split by sSeparator, or sDefault when there is none.
    ''' </summary>
    Public Shared Function SplitStringBySeparator(ByVal sData As String, ByVal sSeparator As String, ByVal iIndex As Integer, ByVal sDefault As String) As String
        Dim arr() As String = Split(ObjectToString(sData), sSeparator)
        If iIndex < arr.Length Then Return arr(iIndex)
        Return sDefault
    End Function

    Public Shared Function Left(ByVal sText As String, ByVal iLength As Integer) As String
        Return Strings.Left(ObjectToString(sText), iLength)
    End Function

    Public Shared Function FormatDate(ByVal dDate As Date, ByVal sFormat As String) As String
        Return dDate.ToString(sFormat, Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Shared Function EscQuote(ByVal sText As String) As String
        Return ObjectToString(sText).Replace("'", "''")
    End Function
End Class
