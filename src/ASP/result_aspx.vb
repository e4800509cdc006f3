' Builds the control tree for the Result page. Each Build method creates one element and stores it
' in the matching Result field, so that Result_Load can use it. The tree is assembled in document
' order through IParserAccessor, with literal HTML placed in between. Shared setup in the
' constructor runs once per class: it reads the string resource and file dependencies that
' FrameworkInitialize attaches to each instance. RenderHead writes the head by child index, so it
' relies on the order in which BuildHead adds those children.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    Public Class result_aspx
        Inherits Global.Result

        ''' <summary>
        ''' These fields are shared across instances; the first constructor fills them, and
        ''' initialized stops later instances from repeating the work.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Result.aspx"
            If Not initialized Then
                stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/Result.aspx"
                dependencies(1) = "~/Result.aspx.vb"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
        End Sub

        ''' <summary>
        ''' False turns off name-based event wiring, so Result_Load runs only through its Handles
        ''' Me.Load clause.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' HtmlMeta has no charset property, so the attribute is set through IAttributeAccessor.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildCharsetMeta() As HtmlMeta
            Dim meta As New HtmlMeta()
            CType(meta, IAttributeAccessor).SetAttribute("charset", "utf-8")
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildViewportMeta() As HtmlMeta
            Dim meta As New HtmlMeta()
            meta.Content = "width=device-width, initial-scale=1.0"
            meta.Name = "viewport"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim parser As IParserAccessor = title
            parser.AddParsedSubObject(New LiteralControl("Payment Status"))
            Return title
        End Function

        ''' <summary>
        ''' Children are added in the order charset meta, viewport meta, title; RenderHead refers to
        ''' them as Controls(0), (1) and (2), so changing this order changes what is rendered where.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildHead() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim charsetMeta As HtmlMeta = BuildCharsetMeta()
            Dim viewportMeta As HtmlMeta
            Dim title As HtmlTitle
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(charsetMeta)
            viewportMeta = BuildViewportMeta()
            parser.AddParsedSubObject(viewportMeta)
            title = BuildTitle()
            parser.AddParsedSubObject(title)
            head.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderHead))
            Return head
        End Function

        ''' <summary>
        ''' Replaces the default head rendering. It writes the two meta tags, then a stylesheet link
        ''' and a script tag, then the title, then a block of the shared string resource.
        ''' </summary>
        Private Sub RenderHead(writer As HtmlTextWriter, parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(writer)
            parameterContainer.Controls(1).RenderControl(writer)
            writer.Write(vbCrLf & "    <link href=""Css/LC.css?version=")
            ' The CssVersion setting, "1.0" when absent, is appended as a query value, so each new
            ' value gives the stylesheet a new URL.
            writer.Write(Global.Utils.GetConfigKey("CssVersion", "1.0"))
            writer.Write("""  rel=""stylesheet"" type=""text/css"" />" & vbCrLf & "    <script src=""Javascript/disableRightClick.js""></script>" & vbCrLf & "    ")
            parameterContainer.Controls(2).RenderControl(writer)
            Me.WriteUTF8ResourceString(writer, 26028, 3966, True)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildHdLanguage() As HtmlInputHidden
            Dim control As New HtmlInputHidden()
            ' Assigning the field here is what lets Result_Load write hdLanguage.Value; static
            ' client id mode keeps the rendered id exactly "hdLanguage".
            hdLanguage = control
            control.ID = "hdLanguage"
            control.ClientIDMode = ClientIDMode.Static
            CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
            Return control
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildCompanyLogo() As HtmlImage
            Dim control As New HtmlImage()
            companyLogo = control
            ' This default image stays unless Result_Load finds a logo URL for the customer.
            control.Src = "Image/companyLogoP.jpg"
            control.ID = "companyLogo"
            control.Alt = "Livery logo"
            CType(control, IAttributeAccessor).SetAttribute("class", "logo")
            Return control
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHdParamOK() As HtmlInputHidden
            Dim control As New HtmlInputHidden()
            hdParamOK = control
            CType(control, IAttributeAccessor).SetAttribute("type", "hidden")
            control.ID = "hdParamOK"
            control.ClientIDMode = ClientIDMode.Static
            ' Starts empty; Result_Load fills it with the encrypted data plus "[$]OK" only on a
            ' first load that has a "result" value.
            control.Value = ""
            Return control
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLblMessage() As HtmlGenericControl
            Dim control As New HtmlGenericControl("p")
            lblMessage = control
            ' The initial class gives black text; for a cancelled request, Result_Load swaps it
            ' for a grey class.
            CType(control, IAttributeAccessor).SetAttribute("class", "text-lg text-black")
            control.ID = "lblMessage"
            Return control
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildBtnOK() As Button
            Dim control As New Button()
            btnOK = control
            control.ApplyStyleSheetSkin(Me)
            control.ID = "btnOK"
            control.Text = "OK"
            control.CssClass = "btn btn-secondary"
            ' The client-side CloseWindow() call runs on click before the form posts back; on that
            ' postback Result_Load does nothing.
            control.OnClientClick = "CloseWindow();"
            Return control
        End Function

        ''' <summary>
        ''' The form holds the language field, logo, parameter field, message and OK button, wrapped
        ''' in container divs given as literals.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function BuildForm1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim languageField As HtmlInputHidden
            Dim logo As HtmlImage
            Dim paramField As HtmlInputHidden
            Dim message As HtmlGenericControl
            Dim okButton As Button
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         "))
            languageField = BuildHdLanguage()
            parser.AddParsedSubObject(languageField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div class=""container"">" & vbCrLf & "            "))
            logo = BuildCompanyLogo()
            parser.AddParsedSubObject(logo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "             "))
            paramField = BuildHdParamOK()
            parser.AddParsedSubObject(paramField)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div style=""clear: both; height: 50px""></div>" & vbCrLf & "            <img src=""Image/CCIcon.svg"" class=""illustration"" width=""150"" height=""150"" />" & vbCrLf & "            "))
            message = BuildLblMessage()
            parser.AddParsedSubObject(message)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            " & vbCrLf & "            <div class=""button-container"" style=""padding-bottom: 15px;padding-top:30px; text-align: center"">" & vbCrLf & "                " & vbCrLf & "               " & vbCrLf & "                "))
            okButton = BuildBtnOK()
            parser.AddParsedSubObject(okButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </div>" & vbCrLf & "           " & vbCrLf & "        </div>" & vbCrLf & vbCrLf & "    "))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ctrl As result_aspx)
            ' Culture is initialized before any control is created.
            InitializeCulture()
            Dim head As HtmlHead
            Dim form As HtmlForm
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            head = BuildHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            form = BuildForm1()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The string resource pointer must be set before the tree is built and rendered,
            ' because RenderHead writes from that resource.
            Me.SetStringResourcePointer(stringResource, 0)
            BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
            ' Request validation makes later reads of request collections, such as
            ' Request.QueryString in Result_Load, throw on dangerous content; that exception is
            ' caught there and shows the expired message.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed number that the framework uses to identify this page type.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -2054427173
        End Function

        ''' <summary>
        ''' Only delegates to the base page processing.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
