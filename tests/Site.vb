' What the tests share: the site served by the README's start command (on SITE_URL, by default
' http://127.0.0.1:8080/), a browser-like form client, the stand-ins' database and hosted card fields.
' System.Web's HttpUtility is not used here: under Mono it turns the tests' settings into a web site's.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

Public Class PageReply
    Public Status As Integer
    Public Location As String
    Public Body As String
    Public Fields As New Dictionary(Of String, String)

    ''' <summary>
    ''' The inner text of the element with this id.
    ''' </summary>
    Public Function Text(ByVal id As String) As String
        Return WebUtility.HtmlDecode(Regex.Match(Body, "id=""" & id & """[^>]*>([^<]*)<").Groups(1).Value).Trim()
    End Function
End Class

Public Class Browser
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/")
    Private ReadOnly m_Cookies As New CookieContainer
    Private m_Last As PageReply
    ''' <summary>
    ''' The browser's language (Accept-Language), when set.
    ''' </summary>
    Public Language As String

    Public Function Open(ByVal path As String) As PageReply
        m_Last = Send(path, Nothing)
        Return m_Last
    End Function

    ''' <summary>
    ''' Posts the form of the last page opened, with its fields (first option of each list,
    ''' no buttons) changed or added by pairs of name and value.
    ''' </summary>
    Public Function Post(ByVal path As String, ParamArray ByVal pairs() As String) As PageReply
        Dim fields As New Dictionary(Of String, String)(m_Last.Fields)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            fields(pairs(i)) = pairs(i + 1)
        Next
        Return Send(path, String.Join("&", fields.Select(Function(f) f.Key & "=" & Uri.EscapeDataString(f.Value))))
    End Function

    Private Function Send(ByVal path As String, ByVal form As String) As PageReply
        Dim request As HttpWebRequest = WebRequest.Create(BaseUrl & path)
        request.AllowAutoRedirect = False
        request.CookieContainer = m_Cookies
        If Language IsNot Nothing Then request.Headers(HttpRequestHeader.AcceptLanguage) = Language
        If form IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Using writer As New StreamWriter(request.GetRequestStream())
                writer.Write(form)
            End Using
        End If
        Dim response As HttpWebResponse
        Try
            response = request.GetResponse()
        Catch ex As WebException When ex.Response IsNot Nothing
            response = ex.Response
        End Try
        Dim reply As New PageReply With {.Status = response.StatusCode, .Location = response.Headers("Location")}
        Using reader As New StreamReader(response.GetResponseStream())
            reply.Body = reader.ReadToEnd()
        End Using
        For Each input As Match In Regex.Matches(reply.Body, "<input([^>]*)>")
            Dim name As String = Regex.Match(input.Value, "name=""([^""]*)""").Groups(1).Value
            If name = "" OrElse Regex.IsMatch(input.Value, "type=""(submit|checkbox)""") Then Continue For
            reply.Fields(name) = WebUtility.HtmlDecode(Regex.Match(input.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        For Each list As Match In Regex.Matches(reply.Body, "<select name=""([^""]*)""(.*?)</select>", RegexOptions.Singleline)
            Dim chosen As Match = Regex.Match(list.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not chosen.Success Then chosen = Regex.Match(list.Groups(2).Value, "<option value=""([^""]*)""")
            If chosen.Success Then reply.Fields(list.Groups(1).Value) = chosen.Groups(1).Value
        Next
        Return reply
    End Function

    ''' <summary>
    ''' Enters a card in the gateway's hosted fields, as the page's script would, and returns the
    ''' HostedPaymentsAccountId that the page posts.
    ''' </summary>
    Public Shared Function HostedAccount(ByVal cardNumber As String, ByVal month As Integer, ByVal year As Integer) As String
        Using client As New WebClient()
            client.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
            Dim reply As String = client.UploadString("http://127.0.0.1:8091/hosted/accounts", String.Format("cardNumber={0}&nameOnAccount=Jane+Doe&expirationMonth={1}&expirationYear={2}&cvv=123&zip=02110", cardNumber, month, year))
            Return Regex.Match(reply, """hostedPaymentsAccountId"":""([^""]*)""").Groups(1).Value
        End Using
    End Function

    ''' <summary>
    ''' The Info parameter that links to the pages carry: the fields joined by "[[!]]", encrypted.
    ''' </summary>
    Public Shared Function Info(ParamArray ByVal fields() As String) As String
        Return ProjectTools.Encrypt(String.Join("[[!]]", fields), False)
    End Function

    ''' <summary>
    ''' The decrypted result parameter of a redirect to Result.aspx.
    ''' </summary>
    Public Shared Function Result(ByVal reply As PageReply) As String
        Return ProjectTools.Decrypt(Regex.Match(reply.Location, "result=([0-9A-F]+)").Groups(1).Value, False)
    End Function

    Public Shared Function Now() As String
        Return Date.Now.ToString("yyyy-MM-dd HH:mm:ss")
    End Function
End Class

''' <summary>
''' The customer database C1 in the SQL Server stand-in.
''' </summary>
Public Class Db
    Private Const ConnectString As String = "Data Source=127.0.0.1,14330;Initial Catalog=C1;User ID=site;Password=site;Encrypt=false"

    Public Shared Function Scalar(ByVal sql As String, ParamArray ByVal values() As Object) As Object
        Using connection As New SqlConnection(ConnectString)
            connection.Open()
            Using command As New SqlCommand(sql, connection)
                For i As Integer = 0 To values.Length - 1
                    command.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return command.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A new open card request, whose number the link carries; each use of a page needs its own.
    ''' </summary>
    Public Shared Function NewRequest() As String
        Dim sRequest As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Scalar("insert into iDataCustomerReq (InvoiceNumReq, Status, iManual, AccountGroup) values (@p0, 0, 0, 'A')", sRequest)
        Return sRequest
    End Function
End Class
