' STAND-IN for the outside web services the site calls, for running and testing it on this
' machine only (System.Net.HttpListener on 127.0.0.1):
' - the payment gateway's API (POST /api/GroundPay/<function>, the body a JSON string "102_" +
'   the AES parameter of ProjectTools, fields joined by "[$]"), answering GroundpayResponse JSON;
' - the gateway's hosted card fields: POST /hosted/accounts with cardNumber, nameOnAccount,
'   expirationMonth, expirationYear, cvv and zip registers a card and returns the
'   hostedPaymentsAccountId that the browser would post to the site; /js/hostedcontrols.js is
'   an empty script in place of the gateway's;
' - reCAPTCHA's siteverify (POST /recaptcha/api/siteverify?secret=&response=);
' - the company web service folder (/ws/...), whose CompanyLogos images are a blank picture.
' A card is refused when its number fails the Luhn check, it has expired, its CVV has the wrong
' length, or it is the issuer's test decline number 4000000000000002; a charge of no amount is
' refused. Tokens and codes are derived from the account id or card number.
' Usage: mono WebServicesStub.exe <port> <site web.config>
Imports System.Collections.Concurrent
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml.Linq
Imports Newtonsoft.Json

Module WebServicesStub
    Private Class Card
        Public Number As String
        Public Name As String
        Public Month As Integer
        Public Year As Integer
        Public Cvv As String
    End Class

    Private ReadOnly m_Accounts As New ConcurrentDictionary(Of String, Card)
    Private m_EncryptionKey As String
    Private m_RecaptchaSecret As String
    Private ReadOnly BlankGif() As Byte = Convert.FromBase64String("R0lGODlhAQABAIAAAP///wAAACH5BAEAAAAALAAAAAABAAEAAAICRAEAOw==")

    Sub Main(ByVal args() As String)
        Dim settings = XDocument.Load(args(1)).Descendants("appSettings").Elements("add").ToDictionary(Function(x) x.Attribute("key").Value, Function(x) x.Attribute("value").Value)
        m_EncryptionKey = settings("EncryptionKey")
        m_RecaptchaSecret = settings("RecaptchaSecretKey")
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Web services stand-in listening on 127.0.0.1:" & args(0))
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Answer(context))
        Loop
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Try
            Dim path As String = context.Request.Url.AbsolutePath
            Dim body As String = New StreamReader(context.Request.InputStream).ReadToEnd()
            If path.StartsWith("/api/GroundPay/") Then
                Write(context, "application/json", Gateway(path.Substring(15), JsonConvert.DeserializeObject(Of String)(body)))
            ElseIf path = "/hosted/accounts" Then
                Dim form = Web.HttpUtility.ParseQueryString(body)
                Dim id As String = "hpa-" & Guid.NewGuid().ToString("N").Substring(0, 16)
                m_Accounts(id) = New Card With {.Number = form("cardNumber"), .Name = form("nameOnAccount"), .Month = CInt(form("expirationMonth")), .Year = CInt(form("expirationYear")), .Cvv = form("cvv")}
                Write(context, "application/json", JsonConvert.SerializeObject(New With {.hostedPaymentsAccountId = id}))
            ElseIf path = "/js/hostedcontrols.js" Then
                Write(context, "text/javascript", "// hosted card fields stand-in" & vbLf)
            ElseIf path = "/recaptcha/api/siteverify" Then
                ' Any non-empty response passes here when the secret matches the configured one,
                ' whereas reCAPTCHA's siteverify checks the response token itself and reports more
                ' than success, such as error-codes.
                Dim success As Boolean = context.Request.QueryString("secret") = m_RecaptchaSecret AndAlso context.Request.QueryString("response") > ""
                Write(context, "application/json", JsonConvert.SerializeObject(New With {.success = success}))
            ElseIf path.StartsWith("/ws/") AndAlso path.EndsWith(".jpg") Then
                context.Response.ContentType = "image/gif"
                context.Response.OutputStream.Write(BlankGif, 0, BlankGif.Length)
                context.Response.Close()
            Else
                context.Response.StatusCode = 404
                context.Response.Close()
            End If
        Catch ex As Exception
            Console.WriteLine(ex.ToString())
            context.Response.Abort()
        End Try
    End Sub

    Private Sub Write(ByVal context As HttpListenerContext, ByVal contentType As String, ByVal text As String)
        Dim data() As Byte = Encoding.UTF8.GetBytes(text)
        context.Response.ContentType = contentType
        context.Response.OutputStream.Write(data, 0, data.Length)
        context.Response.Close()
    End Sub

    ''' <summary>
    ''' One gateway function; sParam is "102_" and the encrypted "[$]"-separated fields.
    ''' </summary>
    Private Function Gateway(ByVal sFunction As String, ByVal sParam As String) As String
        Dim p() As String = Split(Decrypt(sParam.Substring(4)), "[$]")
        Select Case sFunction
            Case "GetAuthenticationKey"
                Return JsonConvert.SerializeObject(New With {.authenticationKey = Hash(String.Join("|", p)).Substring(0, 32)})
            Case "Token"
                Return Approve(p(2), 0)
            Case "ChargeByHostedPaymentsAccountId"
                Dim amount As Decimal = Decimal.Parse(p(8), CultureInfo.InvariantCulture)
                If amount <= 0 Then Return Refuse("Invalid amount.", Nothing)
                Return Approve(p(3), amount)
            Case "ClearTextToken"
                Dim expiry As Date = Date.ParseExact(p(4), "yyyy-MM-dd", CultureInfo.InvariantCulture)
                Dim id As String = "clear-" & Hash(p(2)).Substring(0, 16)
                m_Accounts(id) = New Card With {.Number = p(2), .Name = p(1), .Month = expiry.Month, .Year = expiry.Year, .Cvv = p(3)}
                Return Approve(id, 0)
            Case "UpdateToken"
                Dim token As String = Decrypt(p(2))
                If token.Length < 8 Then Return Refuse("Unknown token.", Nothing)
                If New Date(CInt(p(4)), CInt(p(3)), 1).AddMonths(1) <= Date.Today Then Return Refuse("The card has expired.", Nothing)
                Dim card As New Card With {.Number = Left(token, 4) & "00" & Right(token, 4), .Name = p(5), .Month = CInt(p(3)), .Year = CInt(p(4))}
                Return JsonConvert.SerializeObject(Response(True, "Approved", token, card, 0))
        End Select
        Return Refuse("Unknown function " & sFunction & ".", Nothing)
    End Function

    Private Function Approve(ByVal accountId As String, ByVal amount As Decimal) As String
        Dim card As Card = Nothing
        If Not m_Accounts.TryGetValue(accountId, card) Then Return Refuse("Unknown hosted payments account.", Nothing)
        Dim digits As String = New String(card.Number.Where(Function(c) Char.IsDigit(c)).ToArray())
        Dim luhn As Integer = 0
        For i As Integer = 0 To digits.Length - 1
            Dim d As Integer = AscW(digits(digits.Length - 1 - i)) - 48
            If i Mod 2 = 1 Then d = If(d * 2 > 9, d * 2 - 9, d * 2)
            luhn += d
        Next
        If digits.Length < 13 OrElse luhn Mod 10 <> 0 Then Return Refuse("Invalid card number.", Nothing)
        If New Date(card.Year, card.Month, 1).AddMonths(1) <= Date.Today Then Return Refuse("The card has expired.", Nothing)
        If card.Cvv > "" AndAlso card.Cvv.Length <> If(digits.StartsWith("34") Or digits.StartsWith("37"), 4, 3) Then Return Refuse("The CVV does not match.", "N")
        If digits = "4000000000000002" Then Return Refuse("Declined by the issuer.", "M")
        card.Number = digits
        Return JsonConvert.SerializeObject(Response(True, "Approved", Hash(accountId).Substring(0, 12), card, amount))
    End Function

    Private Function Refuse(ByVal sMessage As String, ByVal cvvCode As String) As String
        Return JsonConvert.SerializeObject(Response(False, sMessage, Nothing, Nothing, 0, cvvCode))
    End Function

    Private Function Response(ByVal ok As Boolean, ByVal sMessage As String, ByVal token As String, ByVal card As Card, ByVal amount As Decimal, Optional ByVal cvvCode As String = "M") As Object
        Dim result As New Dictionary(Of String, Object) From {
            {"isSuccessful", ok}, {"token", token}, {"responseCode", If(ok, "0", "1")},
            {"responseDetails", {New With {.message = sMessage}}}}
        If cvvCode IsNot Nothing Then
            result("issuerResponseDetails") = New With {.cvvResponseCode = cvvCode, .cvvResponseDescription = If(cvvCode = "M", "CVV matches", "CVV does not match"),
                                                        .avsResponseCode = "Y", .avsResponseDescription = "Address and ZIP match",
                                                        .authCode = If(ok, Hash(token & amount.ToString(CultureInfo.InvariantCulture)).Substring(0, 6), Nothing),
                                                        .issuerResponseCode = If(ok, "00", "05"), .issuerResponseDescription = sMessage}
        End If
        If card IsNot Nothing Then
            Dim brand As String = "Visa"
            If card.Number.StartsWith("34") Or card.Number.StartsWith("37") Then brand = "American Express"
            If card.Number.StartsWith("5") Then brand = "MasterCard"
            If card.Number.StartsWith("6") Then brand = "Discover"
            result("transactionID") = Guid.NewGuid().ToString("N").Substring(0, 12)
            result("accountDetails") = New With {.paymentMethod = brand, .cardBIN = Left(card.Number, 6), .paymentAccountLast4 = Right(card.Number, 4),
                                                 .nameOnAccount = card.Name, .expirationMonth = card.Month.ToString("00"), .expirationYear = card.Year.ToString()}
            result("amountDetails") = New With {.approvedTotalAmount = amount}
        End If
        Return result
    End Function

    Private Function Hash(ByVal sText As String) As String
        Using sha As SHA256 = SHA256.Create()
            Return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(sText))).Replace("-", "")
        End Using
    End Function

    ''' <summary>
    ''' The site's parameter encryption read back: hex of a 16-byte IV and AES-256-CBC, with the
    ''' SHA-256 of the EncryptionKey setting as key. "" when it cannot be read.
    ''' </summary>
    Private Function Decrypt(ByVal sHex As String) As String
        Try
            Dim bytes() As Byte = Enumerable.Range(0, sHex.Length \ 2).Select(Function(i) Convert.ToByte(sHex.Substring(i * 2, 2), 16)).ToArray()
            Using aes As Aes = Aes.Create()
                Using sha As SHA256 = SHA256.Create()
                    aes.Key = sha.ComputeHash(Encoding.UTF8.GetBytes(m_EncryptionKey))
                End Using
                aes.IV = bytes.Take(16).ToArray()
                Return Encoding.UTF8.GetString(aes.CreateDecryptor().TransformFinalBlock(bytes, 16, bytes.Length - 16))
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function
End Module
