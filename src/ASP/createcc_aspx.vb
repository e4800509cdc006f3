' Builds the add-credit-card page's server control tree and writes its HTML, wiring each server
' control into a field inherited from CreateCC so page logic can read and fill it. On each request
' FrameworkInitialize points the page at the shared string resource, then __BuildControlTree calls
' the nested __BuildControl methods, each of which creates one control, stores it in its field,
' and appends it to its parent. Render delegates then write the page by mixing literal text and
' resource slices with children picked by index, so the order in which a builder adds children
' fixes what each index means. The captcha block is always built but only rendered when captcha is
' enabled and isShowCaptcha holds "1". Static state (the string resource and file dependency list)
' is filled once by the first constructor call and reused by every later instance.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' Page class for ~/CreateCC.aspx; the fields it assigns (Head1, hdLanguage, btnSubmit and the
''' rest) are declared on Global.CreateCC, so the names used in the builders must match that base
''' class exactly.
''' </summary>
Public Class createcc_aspx
    Inherits Global.CreateCC

    ''' <summary>
    ''' Set True once the shared resource and dependency list are loaded, so later page instances
    ''' skip the reads in New.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Shared string resource that CreateResourceBasedLiteralControl and WriteUTF8ResourceString
    ''' read slices from by offset and length; it is attached to each instance in
    ''' FrameworkInitialize.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped dependency list for the .aspx markup file and its .aspx.vb code file, built once and
    ''' added to every instance in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' The virtual path is set before the resource read below, on every instance, even when the
        ' shared state is already loaded.
        Me.AppRelativeVirtualPath = "~/CreateCC.aspx"
        ' Only the first constructed instance takes this branch; all later instances reuse the
        ' static fields it fills.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' A two-element array (indexes 0 and 1), holding the markup file and its code file.
            Dim dependencies(1) As String
            dependencies(0) = "~/CreateCC.aspx"
            dependencies(1) = "~/CreateCC.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    ''' <summary>
    ''' Returning False means Page_Load-style handlers are not bound by method name, so event
    ''' handlers in CreateCC must be attached explicitly, for example with Handles clauses.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Charset meta element; it becomes Controls(0) of the head and is rendered first by
    ''' __RenderHead1.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlMeta
        Dim __ctrl As New HtmlMeta()
        CType(__ctrl, IAttributeAccessor).SetAttribute("charset", "utf-8")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Viewport meta element; it becomes Controls(1) of the head.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlMeta
        Dim __ctrl As New HtmlMeta()
        __ctrl.Name = "viewport"
        __ctrl.Content = "width=device-width, initial-scale=1.0"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Title element with fixed text, added as the head's third child, so __RenderHead1 writes it
    ''' after the script tags.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlTitle
        Dim __ctrl As New HtmlTitle()
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("Add Credit Card"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Builds the head with three children in a fixed order (charset, viewport, title). Because a
    ''' render delegate is attached, the head's other markup is written by __RenderHead1 instead of
    ''' being added as literal children, so only these three indexes exist.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlHead1() As HtmlHead
        Dim __ctrl As New HtmlHead("head")
        Head1 = __ctrl
        __ctrl.ID = "Head1"
        Dim ctlCharset As HtmlMeta = Me.__BuildControl__control2()
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(ctlCharset)
        Dim ctlViewport As HtmlMeta = Me.__BuildControl__control3()
        __parser.AddParsedSubObject(ctlViewport)
        Dim ctlTitle As HtmlTitle = Me.__BuildControl__control4()
        __parser.AddParsedSubObject(ctlTitle)
        ' From here on the head renders through __RenderHead1, not through its child collection's
        ' default rendering.
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderHead1))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Writes the head contents. Controls(0) and Controls(1) are the two meta tags, followed by
    ''' jQuery, the hosted-fields script whose URL comes from GetHostedControlsJavaScriptURL, and
    ''' the reCAPTCHA API, then Controls(2), the title, and finally the stylesheet link and a stored
    ''' resource block.
    ''' </summary>
    Private Sub __RenderHead1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        parameterContainer.Controls(0).RenderControl(__w)
        parameterContainer.Controls(1).RenderControl(__w)
        ' jQuery is loaded first so that page script relying on $ is defined after it.
        __w.Write(vbCrLf & "    " & vbCrLf & "    <script src=""Javascript/jquery-3.5.1.min.js""></script>" & vbCrLf & "    <script src=""")
        ' The hosted-fields script URL is chosen at render time, so it can differ per request; it
        ' is written straight into the src attribute without further encoding here.
        __w.Write(Me.GetHostedControlsJavaScriptURL())
        ' The reCAPTCHA API script is always loaded, even when the captcha block itself is not
        ' rendered; async and defer keep it from blocking parsing.
        __w.Write(""" type=""text/javascript""></script>" & vbCrLf & "    <script src=""https://www.google.com/recaptcha/api.js"" async defer></script>" & vbCrLf & "    ")
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write(vbCrLf & "    <link href=""Css/LC.css?version=")
        ' The CssVersion config value (with "1.0" passed as the second argument) is appended as a
        ' query string, so changing the config value changes the stylesheet URL and makes browsers
        ' fetch it again.
        __w.Write(Utils.GetConfigKey("CssVersion", "1.0"))
        ' Writes a stored text block from the shared resource, starting at offset 29994 and
        ' running 6209 characters, right after the version value.
        Me.WriteUTF8ResourceString(__w, 29994, 6209, True)
    End Sub

    ''' <summary>
    ''' Success banner placed outside the main bordered container; it is built empty, so any message
    ''' shown in it is set on the divSuccessMessage field before render. The negative margins pull
    ''' it over the form area.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivSuccessMessage() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divSuccessMessage = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "color: green; font-size: 14pt; text-align: center; margin-top: 40px; margin-bottom: -40px; margin-left: -415px; font-weight: bold")
        ' Static client id mode makes the rendered id exactly "divSuccessMessage", so script can
        ' look it up by that literal id.
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        __ctrl.ID = "divSuccessMessage"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Right-aligned container whose only content is a resource-based literal (offset 36203, length
    ''' 372); it is the first child of divcontain, above the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllangswitchcontainer() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        langswitchcontainer = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "lang-switch-container")
        __ctrl.ID = "langswitchcontainer"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(36203, 372, False))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden fields with Static ids keep their values across postbacks because they post inside
    ''' the form, and client script can address them by their literal ids; the builders from here to
    ''' __BuildControlhdIsCA all follow this shape.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdPaymethodSelected() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdPaymethodSelected = __ctrl
        __ctrl.ID = "hdPaymethodSelected"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdPaymentName() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdPaymentName = __ctrl
        __ctrl.ID = "hdPaymentName"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdPayMethod() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdPayMethod = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdPayMethod"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden field hdPramOK, posted with the form like the other hidden fields; its value is set
    ''' elsewhere, not in this builder.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdPramOK() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdPramOK = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdPramOK"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlisWebType() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        isWebType = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "isWebType"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdCEC() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdCEC = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdCEC"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdDefaultZip() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdDefaultZip = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdDefaultZip"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdUseDefaultZip() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdUseDefaultZip = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdUseDefaultZip"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    ''' <summary>
    ''' Read during render: __RenderdivInfoCard only writes the captcha block when this field's
    ''' Value is exactly "1", so the value must be set before rendering starts.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlisShowCaptcha() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        isShowCaptcha = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "isShowCaptcha"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    ''' <summary>
    ''' Hidden copy of the hosted-controls script location, held separately from the script tag
    ''' written in __RenderHead1.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdHostedControlsJavaScriptURL() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdHostedControlsJavaScriptURL = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdHostedControlsJavaScriptURL"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdIsCA() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdIsCA = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdIsCA"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    ''' <summary>
    ''' Logo image with a fixed relative source and alt text; it has no Static client id mode, so
    ''' its rendered id follows the page's default naming.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlcompanyLogo() As HtmlImage
        Dim __ctrl As New HtmlImage()
        companyLogo = __ctrl
        __ctrl.Src = "Image/companyLogoP.jpg"
        __ctrl.ID = "companyLogo"
        __ctrl.Alt = "Livery logo"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "logo-image")
        Return __ctrl
    End Function

    ''' <summary>
    ''' The company address, email and phone divs are built with no content and a fixed 325px width;
    ''' whatever appears in them is put there after the tree is built.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivComAddress() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divComAddress = __ctrl
        __ctrl.ID = "divComAddress"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 325px;")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivComEmail() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divComEmail = __ctrl
        __ctrl.ID = "divComEmail"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 325px;")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivComPhone() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divComPhone = __ctrl
        __ctrl.ID = "divComPhone"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 325px;")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Groups the three company detail divs; the whitespace literals are real child controls here
    ''' because no render delegate is attached, so this div's Controls indexes include them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivCompanyInfo() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divCompanyInfo = __ctrl
        __ctrl.ID = "divCompanyInfo"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 3px; text-align: left; margin-left: 50px;")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Dim ctlDivComAddress As HtmlGenericControl = Me.__BuildControldivComAddress()
        __parser.AddParsedSubObject(ctlDivComAddress)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Dim ctlDivComEmail As HtmlGenericControl = Me.__BuildControldivComEmail()
        __parser.AddParsedSubObject(ctlDivComEmail)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Dim ctlDivComPhone As HtmlGenericControl = Me.__BuildControldivComPhone()
        __parser.AddParsedSubObject(ctlDivComPhone)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Legend element built empty; its text is supplied later through the legendCardType field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllegendCardType() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("legend")
        legendCardType = __ctrl
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        __ctrl.ID = "legendCardType"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Right-aligned trip display and, below, the contact name display; both are built empty and
    ''' sit in the same right-floated block of the fieldset.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivTripID() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divTripID = __ctrl
        __ctrl.ID = "divTripID"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "color: black; font-size: 17px; text-align: right")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivContactName() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divContactName = __ctrl
        __ctrl.ID = "divContactName"
        ' nowrap keeps a long contact name on one line instead of wrapping inside the
        ' right-aligned block.
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "color: black; font-size: 17px; text-align: right; white-space: nowrap;")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    ''' <summary>
    ''' This hidden field and the eight after it (trip, customer code, invoice flag, customer id,
    ''' type, entity, lc type, language) become Controls(0) to Controls(8) of divInfoCard, and
    ''' __RenderdivInfoCard writes them in that order.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdTextInformationCardSelect() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdTextInformationCardSelect = __ctrl
        __ctrl.ID = "hdTextInformationCardSelect"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdTripID() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdTripID = __ctrl
        __ctrl.ID = "hdTripID"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdCustCode() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdCustCode = __ctrl
        __ctrl.ID = "hdCustCode"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdInvoiceNumReq() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdInvoiceNumReq = __ctrl
        __ctrl.ID = "hdInvoiceNumReq"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdCustomerID() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdCustomerID = __ctrl
        __ctrl.ID = "hdCustomerID"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdType() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdType = __ctrl
        __ctrl.ID = "hdType"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdEntityID() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdEntityID = __ctrl
        __ctrl.ID = "hdEntityID"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdLcType() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdLcType = __ctrl
        __ctrl.ID = "hdLcType"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return __ctrl
    End Function

    ''' <summary>
    ''' hdLanguage's ClientID is written several times into the page script by __Render__control1,
    ''' where a saved language value is copied into this field so it posts back with the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdLanguage() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdLanguage = __ctrl
        __ctrl.ID = "hdLanguage"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Label cell for the card number with a required-field marker; it becomes Controls(9) of
    ''' divInfoCard, and the input area that follows it comes from a resource block written by
    ''' __RenderdivInfoCard.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivCardNumber() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divCardNumber = __ctrl
        __ctrl.ID = "divCardNumber"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("<span id=""Span1"" class=""Require"">* </span>"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Label for the expiry group; unlike the card number label it has no Static client id mode.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivCardExpLabel() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divCardExpLabel = __ctrl
        __ctrl.ID = "divCardExpLabel"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("<span id=""Span2"" class=""Require"">* </span>"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Expiry group: whitespace, the label, then a resource-based literal (offset 36575, length
    ''' 859) that holds the rest of the group's markup. It becomes Controls(10) of divInfoCard.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivExpirationCard() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divExpirationCard = __ctrl
        __ctrl.ID = "divExpirationCard"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Dim ctlDivCardExpLabel As HtmlGenericControl = Me.__BuildControldivCardExpLabel()
        __parser.AddParsedSubObject(ctlDivCardExpLabel)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(36575, 859, True))
        Return __ctrl
    End Function

    ''' <summary>
    ''' CVV label with a required-field marker; it is the second child of divCVV after the leading
    ''' whitespace literal.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivLabelCVV() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divLabelCVV = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
        __ctrl.ID = "divLabelCVV"
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("<span id=""Span3"" class=""Require"">* </span>"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Label that receives the CVV response text; it is built empty and is reachable from server
    ''' code through the CVVResponseDescription field.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCVVResponseDescription() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("label")
        CVVResponseDescription = __ctrl
        __ctrl.ID = "CVVResponseDescription"
        Return __ctrl
    End Function

    ''' <summary>
    ''' CVV group, Controls(11) of divInfoCard. The children are whitespace, label, a resource
    ''' literal (offset 37434, length 394), the response label, then closing markup that includes
    ''' the CVV error span.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivCVV() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divCVV = __ctrl
        __ctrl.ID = "divCVV"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        " & vbCrLf & "                                        "))
        Dim ctlDivLabelCVV As HtmlGenericControl = Me.__BuildControldivLabelCVV()
        __parser.AddParsedSubObject(ctlDivLabelCVV)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(37434, 394, True))
        Dim ctlCVVResponseDescription As HtmlGenericControl = Me.__BuildControlCVVResponseDescription()
        __parser.AddParsedSubObject(ctlCVVResponseDescription)
        ' The error span id embeds the field name CVV, matching the pattern used for the billing,
        ' zip and name-on-card error spans, so renaming a field means renaming its span id too.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </div>" & vbCrLf & vbCrLf & "                                        </div>" & vbCrLf & "                                        <span class=""text-danger"" id=""fullsteam-hosted-CVV-error""></span>" & vbCrLf & "                                    "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' "Name on card" label, Controls(12) of divInfoCard; __RenderdivInfoCard wraps it and the
    ''' NameOnAccount input in a divNameOnCard group it writes itself.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivNameCard() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divNameCard = __ctrl
        __ctrl.ID = "divNameCard"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("Name on card:<span id=""Span3"" class=""Require"">* </span>"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Plain HTML text input for the cardholder name, Controls(13) of divInfoCard. Autocomplete is
    ''' off, and on blur it calls checkInputBlur with the literal id string 'NameOnAccount', which
    ''' matches its Static client id.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlNameOnAccount() As HtmlInputText
        Dim __ctrl As New HtmlInputText()
        NameOnAccount = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "hosted-control")
        __ctrl.ID = "NameOnAccount"
        __ctrl.Name = "NameOnAccount"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("onblur", "checkInputBlur('NameOnAccount')")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    ''' <summary>
    ''' Required marker for the street field; it has a Static id, so script can show or hide it by
    ''' its literal id.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlstarStreet() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("span")
        starStreet = __ctrl
        __ctrl.ID = "starStreet"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "Require")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("*"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Label cell for the billing address; its only child is the starStreet marker.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivBillingAddress() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divBillingAddress = __ctrl
        __ctrl.ID = "divBillingAddress"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
        Dim ctlStarStreet As HtmlGenericControl = Me.__BuildControlstarStreet()
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(ctlStarStreet)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Billing address text box. ApplyStyleSheetSkin runs before the other properties are set, so
    ''' the CssClass and attributes assigned below win over any skin values.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtCardBilling() As TextBox
        Dim __ctrl As New TextBox()
        txtCardBilling = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "txtCardBilling"
        __ctrl.CssClass = "hosted-control"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100%")
        ' The blur handler gets the literal 'txtCardBilling'; this control has no Static client id
        ' mode, so that string only lines up with the rendered id as long as the default naming
        ' produces the same id.
        CType(__ctrl, IAttributeAccessor).SetAttribute("onblur", "checkInputBlur('txtCardBilling')")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Billing group, Controls(14) of divInfoCard: label, an info-input wrapper holding the text
    ''' box, and its error span.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivBilling() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divBilling = __ctrl
        __ctrl.ID = "divBilling"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        " & vbCrLf & "                                        "))
        Dim ctlDivBillingAddress As HtmlGenericControl = Me.__BuildControldivBillingAddress()
        __parser.AddParsedSubObject(ctlDivBillingAddress)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & "                                            " & vbCrLf & "                                            "))
        Dim ctlTxtCardBilling As TextBox = Me.__BuildControltxtCardBilling()
        __parser.AddParsedSubObject(ctlTxtCardBilling)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                        </div>" & vbCrLf & "                                        <span class=""text-danger"" id=""fullsteam-hosted-txtCardBilling-error""></span>" & vbCrLf & "                                    "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Required marker for the postal code, addressable by its Static id "starZip".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlstarZip() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("span")
        starZip = __ctrl
        __ctrl.ID = "starZip"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "Require")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("*"))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivZipPostal() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divZipPostal = __ctrl
        __ctrl.ID = "divZipPostal"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
        Dim ctlStarZip As HtmlGenericControl = Me.__BuildControlstarZip()
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(ctlStarZip)
        Return __ctrl
    End Function

    ''' <summary>
    ''' Postal code text box, floated left at 100px so the AVS response text can sit beside it; skin
    ''' first, then the explicit settings.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlZip() As TextBox
        Dim __ctrl As New TextBox()
        Zip = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Zip"
        __ctrl.CssClass = "hosted-control"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px; float: left")
        CType(__ctrl, IAttributeAccessor).SetAttribute("onblur", "checkInputBlur('Zip')")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Label for the address-verification response text; it is built empty and shown in red next to
    ''' the Zip box.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlAVSResponseDescription() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("label")
        AVSResponseDescription = __ctrl
        __ctrl.ID = "AVSResponseDescription"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Postal group, Controls(15) of divInfoCard: label with starZip, the Zip box, a floated red
    ''' block with AVSResponseDescription, and the Zip error span.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivPostal() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divPostal = __ctrl
        __ctrl.ID = "divPostal"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        " & vbCrLf & vbCrLf & "                                        "))
        Dim ctlDivZipPostal As HtmlGenericControl = Me.__BuildControldivZipPostal()
        __parser.AddParsedSubObject(ctlDivZipPostal)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & "                                            "))
        Dim ctlZip As TextBox = Me.__BuildControlZip()
        __parser.AddParsedSubObject(ctlZip)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            " & vbCrLf & "                                            <div style=""width: 300px; float: left; color: red; margin-left: 10px;"">" & vbCrLf & "                                                "))
        Dim ctlAVSResponseDescription As HtmlGenericControl = Me.__BuildControlAVSResponseDescription()
        __parser.AddParsedSubObject(ctlAVSResponseDescription)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            </div>" & vbCrLf & "                                        </div>" & vbCrLf & "                                        <span class=""text-danger"" id=""fullsteam-hosted-Zip-error""></span>" & vbCrLf & vbCrLf & "                                    "))
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivCountryLabel() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divCountryLabel = __ctrl
        __ctrl.ID = "divCountryLabel"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Country list with no items added here. Changing the selection calls setCountryValue, which
    ''' __Render__control1 defines to copy the selected option's value into the Country text box.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlddlCountry() As DropDownList
        Dim __ctrl As New DropDownList()
        ddlCountry = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "ddlCountry"
        __ctrl.CssClass = "hosted-control"
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 200px")
        CType(__ctrl, IAttributeAccessor).SetAttribute("onchange", "setCountryValue(this);")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Country text box inside a display:none wrapper (see divCountry). It carries the value that
    ''' setCountryValue copies from ddlCountry, so that value posts back as a text field. Example:
    ''' picking an option whose value is "US" puts "US" here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCountry() As TextBox
        Dim __ctrl As New TextBox()
        Country = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "Country"
        __ctrl.CssClass = "hosted-control"
        CType(__ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
        CType(__ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Danger-styled message span under the country row, built empty and addressable by its Static
    ''' id "lbMessage".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllbMessage() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("span")
        lbMessage = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "text-danger")
        __ctrl.ID = "lbMessage"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    ''' <summary>
    ''' Country group, Controls(16) of divInfoCard: label, the visible dropdown, the hidden Country
    ''' box, then lbMessage.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivCountry() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divCountry = __ctrl
        __ctrl.ID = "divCountry"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                           " & vbCrLf & vbCrLf & "                                        "))
        Dim ctlDivCountryLabel As HtmlGenericControl = Me.__BuildControldivCountryLabel()
        __parser.AddParsedSubObject(ctlDivCountryLabel)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & "                                            "))
        Dim ctlDdlCountry As DropDownList = Me.__BuildControlddlCountry()
        __parser.AddParsedSubObject(ctlDdlCountry)
        ' This wrapper hides the Country text box, so users only see the dropdown while the text
        ' box still posts its value.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            <div style=""display: none"">" & vbCrLf & "                                                "))
        Dim ctlCountry As TextBox = Me.__BuildControlCountry()
        __parser.AddParsedSubObject(ctlCountry)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                            </div>" & vbCrLf & "                                            " & vbCrLf & "                                        </div>" & vbCrLf & "                                        "))
        Dim ctlLbMessage As HtmlGenericControl = Me.__BuildControllbMessage()
        __parser.AddParsedSubObject(ctlLbMessage)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Label cell for the save-as dropdown; it holds only whitespace here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivSaveAsLabel() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divSaveAsLabel = __ctrl
        __ctrl.ID = "divSaveAsLabel"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Save-as dropdown with no items added here; the extra save-as-dropdown class sits next to the
    ''' shared hosted-control class.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlddlSaveAs() As DropDownList
        Dim __ctrl As New DropDownList()
        ddlSaveAs = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "ddlSaveAs"
        __ctrl.CssClass = "hosted-control save-as-dropdown"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Set-default checkbox with a Static id, so script can read it as "chkSetDefault"; its caption
    ''' text comes from the resource literal added in divSetDefault.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkSetDefault() As CheckBox
        Dim __ctrl As New CheckBox()
        chkSetDefault = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "chkSetDefault"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    ''' <summary>
    ''' Wraps the set-default checkbox; the closing markup and caption come from a resource literal
    ''' (offset 37828, length 399).
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivSetDefault() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divSetDefault = __ctrl
        __ctrl.ID = "divSetDefault"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "set-default")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            <div style=""margin-right: 8px !important;"">" & vbCrLf & "                                                "))
        Dim ctlChkSetDefault As CheckBox = Me.__BuildControlchkSetDefault()
        __parser.AddParsedSubObject(ctlChkSetDefault)
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(37828, 399, True))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Save-as and set-default row, Controls(17) of divInfoCard: label, dropdown in an info-input
    ''' wrapper, then the set-default block.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivSaveAsAndDefault() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divSaveAsAndDefault = __ctrl
        __ctrl.ID = "divSaveAsAndDefault"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-group save-as-default")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                        "))
        Dim ctlDivSaveAsLabel As HtmlGenericControl = Me.__BuildControldivSaveAsLabel()
        __parser.AddParsedSubObject(ctlDivSaveAsLabel)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & "                                            "))
        Dim ctlDdlSaveAs As DropDownList = Me.__BuildControlddlSaveAs()
        __parser.AddParsedSubObject(ctlDdlSaveAs)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </div>" & vbCrLf & "                                        "))
        Dim ctlDivSetDefault As HtmlGenericControl = Me.__BuildControldivSetDefault()
        __parser.AddParsedSubObject(ctlDivSetDefault)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Virtual-card checkbox using the larger-checkbox class; it has no Static client id mode.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkVirtualCard() As CheckBox
        Dim __ctrl As New CheckBox()
        chkVirtualCard = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.ID = "chkVirtualCard"
        __ctrl.CssClass = "larger-checkbox"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Virtual-card row, Controls(18) of divInfoCard, with its label written inline as literal
    ''' text.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivVirtualcard() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divVirtualcard = __ctrl
        __ctrl.ID = "divVirtualcard"
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-label"">Virtual card:</div>" & vbCrLf & "                                        <div style=""text-align: left; float: left; padding-top: 10px"">" & vbCrLf & "                                            "))
        Dim ctlChkVirtualCard As CheckBox = Me.__BuildControlchkVirtualCard()
        __parser.AddParsedSubObject(ctlChkVirtualCard)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            " & vbCrLf & "                                        </div>" & vbCrLf & "                                    "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Bold "CAPTCHA:" heading floated left, the first child of the captcha group.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivapcha() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divapcha = __ctrl
        __ctrl.ID = "divapcha"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "float: left; font-weight: bold")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("CAPTCHA: "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Explanatory text floated beside the captcha heading, the second child of the captcha group.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivapcha2() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divapcha2 = __ctrl
        __ctrl.ID = "divapcha2"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "float: left; margin-left: 5px")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("This question is to prevent automated spam submissions."))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Captcha group with no ID and no field, so server code can only reach it as Controls(19) of
    ''' divInfoCard. It is always built, but __RenderdivInfoCard decides whether it is written.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Dim ctlDivapcha As HtmlGenericControl = Me.__BuildControldivapcha()
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(ctlDivapcha)
        Dim ctlDivapcha2 As HtmlGenericControl = Me.__BuildControldivapcha2()
        __parser.AddParsedSubObject(ctlDivapcha2)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control5))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Writes the two captcha labels (Controls(0) and Controls(1)), then the reCAPTCHA widget div.
    ''' Its data-sitekey comes from Utils.GetDataSiteKey, and its success, expired and error
    ''' callbacks name page functions that turn the Save button on or off.
    ''' </summary>
    Private Sub __Render__control5(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & "                                        ")
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "                                        ")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & vbCrLf & "                                        <div class=""captcha-container"">" & vbCrLf & "                                            <div class=""g-recaptcha"" data-sitekey=""")
        ' The site key is read on each render, so a config change shows up without rebuilding the
        ' page.
        __w.Write(Utils.GetDataSiteKey())
        __w.Write(""" data-callback=""onCaptchaSuccess"" data-expired-callback=""onCaptchaExpired"" data-error-callback=""onCaptchaError""></div>" & vbCrLf & "                                        </div>" & vbCrLf & "                                    ")
    End Sub

    ''' <summary>
    ''' Main field area. It adds exactly 20 child controls and no literals, because
    ''' __RenderdivInfoCard writes all the surrounding markup, so each Controls index used there is
    ''' fixed by the order of the calls below.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivInfoCard() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divInfoCard = __ctrl
        __ctrl.ID = "divInfoCard"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "clear: both; width: 98%; padding-top: 10px; padding-left: 10px; text-align: left;")
        Dim ctlHdTextInformationCardSelect As HtmlInputHidden = Me.__BuildControlhdTextInformationCardSelect()
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(ctlHdTextInformationCardSelect)
        Dim ctlHdTripID As HtmlInputHidden = Me.__BuildControlhdTripID()
        __parser.AddParsedSubObject(ctlHdTripID)
        Dim ctlHdCustCode As HtmlInputHidden = Me.__BuildControlhdCustCode()
        __parser.AddParsedSubObject(ctlHdCustCode)
        Dim ctlHdInvoiceNumReq As HtmlInputHidden = Me.__BuildControlhdInvoiceNumReq()
        __parser.AddParsedSubObject(ctlHdInvoiceNumReq)
        Dim ctlHdCustomerID As HtmlInputHidden = Me.__BuildControlhdCustomerID()
        __parser.AddParsedSubObject(ctlHdCustomerID)
        Dim ctlHdType As HtmlInputHidden = Me.__BuildControlhdType()
        __parser.AddParsedSubObject(ctlHdType)
        Dim ctlHdEntityID As HtmlInputHidden = Me.__BuildControlhdEntityID()
        __parser.AddParsedSubObject(ctlHdEntityID)
        Dim ctlHdLcType As HtmlInputHidden = Me.__BuildControlhdLcType()
        __parser.AddParsedSubObject(ctlHdLcType)
        Dim ctlHdLanguage As HtmlInputHidden = Me.__BuildControlhdLanguage()
        __parser.AddParsedSubObject(ctlHdLanguage)
        Dim ctlDivCardNumber As HtmlGenericControl = Me.__BuildControldivCardNumber()
        __parser.AddParsedSubObject(ctlDivCardNumber)
        Dim ctlDivExpirationCard As HtmlGenericControl = Me.__BuildControldivExpirationCard()
        __parser.AddParsedSubObject(ctlDivExpirationCard)
        Dim ctlDivCVV As HtmlGenericControl = Me.__BuildControldivCVV()
        __parser.AddParsedSubObject(ctlDivCVV)
        Dim ctlDivNameCard As HtmlGenericControl = Me.__BuildControldivNameCard()
        __parser.AddParsedSubObject(ctlDivNameCard)
        Dim ctlNameOnAccount As HtmlInputText = Me.__BuildControlNameOnAccount()
        __parser.AddParsedSubObject(ctlNameOnAccount)
        Dim ctlDivBilling As HtmlGenericControl = Me.__BuildControldivBilling()
        __parser.AddParsedSubObject(ctlDivBilling)
        Dim ctlDivPostal As HtmlGenericControl = Me.__BuildControldivPostal()
        __parser.AddParsedSubObject(ctlDivPostal)
        Dim ctlDivCountry As HtmlGenericControl = Me.__BuildControldivCountry()
        __parser.AddParsedSubObject(ctlDivCountry)
        Dim ctlDivSaveAsAndDefault As HtmlGenericControl = Me.__BuildControldivSaveAsAndDefault()
        __parser.AddParsedSubObject(ctlDivSaveAsAndDefault)
        Dim ctlDivVirtualcard As HtmlGenericControl = Me.__BuildControldivVirtualcard()
        __parser.AddParsedSubObject(ctlDivVirtualcard)
        ' Added last so it is Controls(19), the only index rendered conditionally.
        Dim ctlCaptchaGroup As HtmlGenericControl = Me.__BuildControl__control5()
        __parser.AddParsedSubObject(ctlCaptchaGroup)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderdivInfoCard))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Renders divInfoCard's children in index order: 0 to 8 are the hidden fields, 9 card number,
    ''' 10 expiry, 11 CVV, 12 name label, 13 NameOnAccount, 14 billing, 15 postal, 16 country, 17
    ''' save-as, 18 virtual card, 19 captcha. Inserting or reordering a child in the builder shifts
    ''' these indexes.
    ''' </summary>
    Private Sub __RenderdivInfoCard(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(7).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(8).RenderControl(__w)
        ' Resource block (offset 38227, length 981) written between the card number label and the
        ' expiry group.
        Me.WriteUTF8ResourceString(__w, 38227, 981, True)
        parameterContainer.Controls(9).RenderControl(__w)
        ' Second resource block (offset 39208, length 826), between the expiry group and the CVV
        ' group.
        Me.WriteUTF8ResourceString(__w, 39208, 826, True)
        parameterContainer.Controls(10).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(11).RenderControl(__w)
        ' Opens the name-on-card group as literal markup, since no server control exists for it;
        ' NameOnAccount's error span is closed in the literal after Controls(13).
        __w.Write(vbCrLf & "                                    <div id=""divNameOnCard"" run class=""info-group"">" & vbCrLf & "                                        " & vbCrLf & vbCrLf & "                                        ")
        parameterContainer.Controls(12).RenderControl(__w)
        __w.Write(vbCrLf & vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & vbCrLf & "                                            ")
        parameterContainer.Controls(13).RenderControl(__w)
        __w.Write(vbCrLf & vbCrLf & "                                        </div>" & vbCrLf & "                                        <span class=""text-danger"" id=""fullsteam-hosted-NameOnAccount-error""></span>" & vbCrLf & "                                    </div>" & vbCrLf & "                                    ")
        parameterContainer.Controls(14).RenderControl(__w)
        __w.Write(vbCrLf & vbCrLf & vbCrLf & vbCrLf & "                                    ")
        parameterContainer.Controls(15).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(16).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(17).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        parameterContainer.Controls(18).RenderControl(__w)
        __w.Write(vbCrLf & "                                    ")
        ' VB And evaluates both sides, so IsCaptchaEnabled is always called. The block renders
        ' only when it returns True and the value is exactly "1"; for example, enabled with a
        ' value of "0" or "" leaves no g-recaptcha div in the page, though the API script is still
        ' loaded in the head.
        If Utils.IsCaptchaEnabled() And isShowCaptcha.Value = "1" Then
            parameterContainer.Controls(19).RenderControl(__w)
            __w.Write(vbCrLf & "                                    ")
        End If
        ' Clearing spacer that ends the floated rows whether or not the captcha block was written.
        __w.Write(vbCrLf & "                                    <div style=""width: 100%; height: 10px; clear: both;"">&nbsp;</div>" & vbCrLf & "                                ")
    End Sub

    ''' <summary>
    ''' Loading overlay with a Static id "loading", rendered visible (display: block) in the initial
    ''' HTML.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlloading() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        loading = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "loading")
        __ctrl.ID = "loading"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "display: block")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Save button. OnClientClick returns CheckValid's result, so a false result cancels the click
    ''' before any postback; the page's captcha callbacks enable and disable it through its
    ''' ClientID.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnSubmit() As Button
        Dim __ctrl As New Button()
        btnSubmit = __ctrl
        __ctrl.ApplyStyleSheetSkin(Me)
        __ctrl.Text = "Save"
        __ctrl.ID = "btnSubmit"
        __ctrl.OnClientClick = "return CheckValid()"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "btn btn-primary")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Cancel button that calls CloseWindow on click; it has no Static client id mode and no server
    ''' handler is attached here.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnCancel() As HtmlButton
        Dim __ctrl As New HtmlButton()
        btnCancel = __ctrl
        __ctrl.ID = "btnCancel"
        CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "CloseWindow();")
        CType(__ctrl, IAttributeAccessor).SetAttribute("autopostback", "false")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "btn btn-secondary")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl("Cancel"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Styled div built empty, placed after the privacy-policy placeholder div.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivRRPA() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divRRPA = __ctrl
        __ctrl.ID = "divRRPA"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 14px; font-family: Helvetica, Tahoma, Calibri, sans-serif; color: #3a3a3a;")
        Return __ctrl
    End Function

    ''' <summary>
    ''' Terms link: an href of javascript:void(0) keeps the browser from navigating, and the click
    ''' opens the popup through showPopup. Its only content is a newline, so any visible text is set
    ''' elsewhere.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllinkbutton() As HtmlAnchor
        Dim __ctrl As New HtmlAnchor()
        linkbutton = __ctrl
        __ctrl.ID = "linkbutton"
        __ctrl.HRef = "javascript:void(0)"
        CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "showPopup()")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "color: #007bff;")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbLf))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Bold block wrapping the terms link.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivTerm() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divTerm = __ctrl
        __ctrl.ID = "divTerm"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 14px; font-family: Helvetica, Tahoma, Calibri, sans-serif; font-weight: bold")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim ctlLinkbutton As HtmlAnchor = Me.__BuildControllinkbutton()
        __parser.AddParsedSubObject(ctlLinkbutton)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Version div built empty, the last child of the fieldset.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllbVersion() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        lbVersion = __ctrl
        __ctrl.ID = "lbVersion"
        Return __ctrl
    End Function

    ''' <summary>
    ''' Fieldset holding the visible layout in order: logo and company info, legend, trip and
    ''' contact block, divInfoCard, loading overlay, Save and Cancel buttons, privacy placeholder,
    ''' divRRPA, terms link and version. Its literals are real children, since it has no render
    ''' delegate.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlfieldset() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("fieldset")
        fieldset = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "border: hidden; margin-left: 15px; margin-top: 0px")
        __ctrl.ID = "fieldset"
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div class=""logo-container"" style=""overflow: visible !important; height: 120px !important;"">" & vbCrLf & "                                "))
        Dim ctlCompanyLogo As HtmlImage = Me.__BuildControlcompanyLogo()
        __parser.AddParsedSubObject(ctlCompanyLogo)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim ctlDivCompanyInfo As HtmlGenericControl = Me.__BuildControldivCompanyInfo()
        __parser.AddParsedSubObject(ctlDivCompanyInfo)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf & "                            <div class=""flex-container"">" & vbCrLf & "                                <div class=""legend-container"">" & vbCrLf & "                                    " & vbCrLf & vbCrLf & "                                    "))
        Dim ctlLegendCardType As HtmlGenericControl = Me.__BuildControllegendCardType()
        __parser.AddParsedSubObject(ctlLegendCardType)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                </div>" & vbCrLf & "                                <div style=""clear: both; margin-top: 10px; width: 100%; float: right; padding-right: 35px"">" & vbCrLf & "                                    "))
        Dim ctlDivTripID As HtmlGenericControl = Me.__BuildControldivTripID()
        __parser.AddParsedSubObject(ctlDivTripID)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Dim ctlDivContactName As HtmlGenericControl = Me.__BuildControldivContactName()
        __parser.AddParsedSubObject(ctlDivContactName)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </div>" & vbCrLf & "                            </div>" & vbCrLf & vbCrLf & "                            <div style=""clear: both; width: 100%; text-align: left;"">" & vbCrLf & "                                "))
        Dim ctlDivInfoCard As HtmlGenericControl = Me.__BuildControldivInfoCard()
        __parser.AddParsedSubObject(ctlDivInfoCard)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                            </div>" & vbCrLf & "                            "))
        Dim ctlLoading As HtmlGenericControl = Me.__BuildControlloading()
        __parser.AddParsedSubObject(ctlLoading)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                            <div class=""button-container"" style=""padding-bottom: 15px"">" & vbCrLf & "                                "))
        Dim ctlBtnSubmit As Button = Me.__BuildControlbtnSubmit()
        __parser.AddParsedSubObject(ctlBtnSubmit)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim ctlBtnCancel As HtmlButton = Me.__BuildControlbtnCancel()
        __parser.AddParsedSubObject(ctlBtnCancel)
        ' The privacy-policy placeholder div is plain markup, not a server control, so only client
        ' script can reach it.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf & "                            <div style=""width: 100%; height: 10px; clear: both;"">&nbsp;</div>" & vbCrLf & "                            <div id=""fullsteam-hosted-privacy-policy-div""></div>" & vbCrLf & "                            "))
        Dim ctlDivRRPA As HtmlGenericControl = Me.__BuildControldivRRPA()
        __parser.AddParsedSubObject(ctlDivRRPA)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            " & vbCrLf & "                            "))
        Dim ctlDivTerm As HtmlGenericControl = Me.__BuildControldivTerm()
        __parser.AddParsedSubObject(ctlDivTerm)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
        Dim ctlLbVersion As HtmlGenericControl = Me.__BuildControllbVersion()
        __parser.AddParsedSubObject(ctlLbVersion)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Wraps the fieldset in a full-width block with a Static id, "divCreateCC".
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivCreateCC() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divCreateCC = __ctrl
        __ctrl.ID = "divCreateCC"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "clear: both; width: 100%; margin-top: 10px; text-align: left;")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim ctlFieldset As HtmlGenericControl = Me.__BuildControlfieldset()
        __parser.AddParsedSubObject(ctlFieldset)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Close button for the terms popup, calling closePopup; it is not kept in a field, so server
    ''' code cannot reach it directly.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As HtmlButton
        Dim __ctrl As New HtmlButton()
        CType(__ctrl, IAttributeAccessor).SetAttribute("onclick", "closePopup()")
        CType(__ctrl, IAttributeAccessor).SetAttribute("autopostback", "false")
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "    margin-left: 43%; margin-top: 3%; margin-bottom: 1%;")
        CType(__ctrl, IAttributeAccessor).SetAttribute("class", "btn btn-primary")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(" Close"))
        Return __ctrl
    End Function

    ''' <summary>
    ''' The hdTerms, hdCompanyInfo, hdLogo and hdHeader hidden fields supply the popup: showPopup,
    ''' defined in __Render__control1, reads their values by ClientID, so they must be filled before
    ''' the page renders.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdTerms() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdTerms = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdTerms"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdCompanyInfo() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdCompanyInfo = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdCompanyInfo"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdLogo() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdLogo = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdLogo"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhdHeader() As HtmlInputHidden
        Dim __ctrl As New HtmlInputHidden()
        hdHeader = __ctrl
        CType(__ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        __ctrl.ID = "hdHeader"
        __ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static
        Return __ctrl
    End Function

    ''' <summary>
    ''' The page form. It holds the top-level hidden fields, the main layout, the terms popup markup
    ''' and the popup's hidden fields, so all of them post back together.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlhostedPaymentAccountIdform() As HtmlForm
        Dim __ctrl As New HtmlForm()
        hostedPaymentAccountIdform = __ctrl
        __ctrl.ID = "hostedPaymentAccountIdform"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                " & vbCrLf & "                <div>" & vbCrLf & "                    "))
        Dim ctlHdPaymethodSelected As HtmlInputHidden = Me.__BuildControlhdPaymethodSelected()
        __parser.AddParsedSubObject(ctlHdPaymethodSelected)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim ctlHdPaymentName As HtmlInputHidden = Me.__BuildControlhdPaymentName()
        __parser.AddParsedSubObject(ctlHdPaymentName)
        ' HostedPaymentsAccountId is a plain HTML hidden input rather than a server control, so
        ' server code can reach its posted value only by name, through the request's form
        ' collection.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <input type=""hidden"" id=""HostedPaymentsAccountId"" name=""HostedPaymentsAccountId"" />" & vbCrLf & "                    "))
        Dim ctlHdPayMethod As HtmlInputHidden = Me.__BuildControlhdPayMethod()
        __parser.AddParsedSubObject(ctlHdPayMethod)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim ctlHdPramOK As HtmlInputHidden = Me.__BuildControlhdPramOK()
        __parser.AddParsedSubObject(ctlHdPramOK)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim ctlIsWebType As HtmlInputHidden = Me.__BuildControlisWebType()
        __parser.AddParsedSubObject(ctlIsWebType)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim ctlHdCEC As HtmlInputHidden = Me.__BuildControlhdCEC()
        __parser.AddParsedSubObject(ctlHdCEC)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim ctlHdDefaultZip As HtmlInputHidden = Me.__BuildControlhdDefaultZip()
        __parser.AddParsedSubObject(ctlHdDefaultZip)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim ctlHdUseDefaultZip As HtmlInputHidden = Me.__BuildControlhdUseDefaultZip()
        __parser.AddParsedSubObject(ctlHdUseDefaultZip)
        ' g-recaptcha-response-hidden is also plain markup; any value placed in it posts back
        ' under that name and has no server field.
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <input type=""hidden"" id=""g-recaptcha-response-hidden"" name=""g-recaptcha-response-hidden"" />" & vbCrLf & "                    "))
        Dim ctlIsShowCaptcha As HtmlInputHidden = Me.__BuildControlisShowCaptcha()
        __parser.AddParsedSubObject(ctlIsShowCaptcha)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim ctlHdHostedControlsJavaScriptURL As HtmlInputHidden = Me.__BuildControlhdHostedControlsJavaScriptURL()
        __parser.AddParsedSubObject(ctlHdHostedControlsJavaScriptURL)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim ctlHdIsCA As HtmlInputHidden = Me.__BuildControlhdIsCA()
        __parser.AddParsedSubObject(ctlHdIsCA)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Dim ctlDivCreateCC As HtmlGenericControl = Me.__BuildControldivCreateCC()
        __parser.AddParsedSubObject(ctlDivCreateCC)
        ' Resource literal (offset 40034, length 1177) between divCreateCC and the popup's Close
        ' button; the closing divs after that button end the markup this block opens.
        __parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(40034, 1177, True))
        Dim ctlClosePopup As HtmlButton = Me.__BuildControl__control6()
        __parser.AddParsedSubObject(ctlClosePopup)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "     </div>" & vbCrLf & "                        </div>" & vbCrLf & vbCrLf & "                   " & vbCrLf & vbCrLf & "                    </div>" & vbCrLf & vbCrLf & "                </div>" & vbCrLf & vbCrLf & vbCrLf & "                "))
        Dim ctlHdTerms As HtmlInputHidden = Me.__BuildControlhdTerms()
        __parser.AddParsedSubObject(ctlHdTerms)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Dim ctlHdCompanyInfo As HtmlInputHidden = Me.__BuildControlhdCompanyInfo()
        __parser.AddParsedSubObject(ctlHdCompanyInfo)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  "))
        Dim ctlHdLogo As HtmlInputHidden = Me.__BuildControlhdLogo()
        __parser.AddParsedSubObject(ctlHdLogo)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                  "))
        Dim ctlHdHeader As HtmlInputHidden = Me.__BuildControlhdHeader()
        __parser.AddParsedSubObject(ctlHdHeader)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Outer bordered container: the language switch sits above the form, so it is outside the form
    ''' and its contents do not post with it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivcontain() As HtmlGenericControl
        Dim __ctrl As New HtmlGenericControl("div")
        divcontain = __ctrl
        __ctrl.ID = "divcontain"
        CType(__ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; border: 1px solid black;")
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim ctlLangswitchcontainer As HtmlGenericControl = Me.__BuildControllangswitchcontainer()
        __parser.AddParsedSubObject(ctlLangswitchcontainer)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim ctlForm As HtmlForm = Me.__BuildControlhostedPaymentAccountIdform()
        __parser.AddParsedSubObject(ctlForm)
        __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return __ctrl
    End Function

    ''' <summary>
    ''' Root of the build. The page title is set and InitializeCulture runs before any child is
    ''' created, then the head, success banner and main container are added as the page's only three
    ''' children, Controls(0) to Controls(2), for __Render__control1.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As createcc_aspx)
        __ctrl.Title = "GroundPay"
        ' Culture is initialized before the builders run, so anything the child controls resolve
        ' during construction already sees the request's culture.
        Me.InitializeCulture()
        Dim ctlHead1 As HtmlHead = Me.__BuildControlHead1()
        Dim __parser As IParserAccessor = __ctrl
        __parser.AddParsedSubObject(ctlHead1)
        Dim ctlDivSuccessMessage As HtmlGenericControl = Me.__BuildControldivSuccessMessage()
        __parser.AddParsedSubObject(ctlDivSuccessMessage)
        Dim ctlDivcontain As HtmlGenericControl = Me.__BuildControldivcontain()
        __parser.AddParsedSubObject(ctlDivcontain)
        __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    ''' <summary>
    ''' Writes the whole document: doctype, the html element with zoom 0.92, the head (Controls(0)),
    ''' the body with the success banner (1) and the main container (2), then the page script. The
    ''' script is assembled from resource slices with server-side values spliced in between.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" style=""zoom: 0.92"">" & vbCrLf)
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write(vbCrLf & "<body>" & vbCrLf & vbCrLf & "    <div class=""container"">" & vbCrLf & vbCrLf & "        " & vbCrLf & "        ")
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & "        ")
        parameterContainer.Controls(2).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 41211, 3982, True)
        ' ClientIDs are written into the script, not typed as literals, so the script targets
        ' whatever id each control actually renders; with Static mode, btnSubmit becomes
        ' 'btnSubmit'.
        __w.Write(hdLanguage.ClientID)
        Me.WriteUTF8ResourceString(__w, 45193, 789, True)
        __w.Write(hdLanguage.ClientID)
        ' When both a saved language and the hdLanguage element exist, the saved value is copied
        ' into the hidden field, so it posts back with the form.
        __w.Write("');" & vbCrLf & vbCrLf & "            if (savedLang && hdLangObj) {" & vbCrLf & "                hdLangObj.value = savedLang;" & vbCrLf & "            }" & vbCrLf & vbCrLf & "            var languageTag = $('#")
        __w.Write(hdLanguage.ClientID)
        Me.WriteUTF8ResourceString(__w, 45982, 510, True)
        ' The value returned by GetAuthenticationKey is written into the page script text at this
        ' point, between two resource slices.
        __w.Write(Me.GetAuthenticationKey())
        Me.WriteUTF8ResourceString(__w, 46492, 802, True)
        __w.Write(btnSubmit.ClientID)
        __w.Write("').disabled = true;" & vbCrLf & "                document.getElementById('")
        __w.Write(btnSubmit.ClientID)
        ' From here the script sets Save's disabled flag and class: one function enables it with
        ' "btn btn-primary zIndex", onCaptchaExpired disables it with a "disabled" class, and
        ' onCaptchaError enables it again with "btn btn-primary".
        Me.WriteUTF8ResourceString(__w, 47294, 5229, False)
        __w.Write(btnSubmit.ClientID)
        __w.Write("').disabled = false;" & vbCrLf & "            document.getElementById('")
        __w.Write(btnSubmit.ClientID)
        __w.Write("').className = ""btn btn-primary zIndex""" & vbCrLf & "        }" & vbCrLf & "        function onCaptchaExpired() {" & vbCrLf & "            document.getElementById('")
        __w.Write(btnSubmit.ClientID)
        __w.Write("').disabled = true;" & vbCrLf & "            document.getElementById('")
        __w.Write(btnSubmit.ClientID)
        __w.Write("').className = ""btn btn-primary disabled""" & vbCrLf & "        }" & vbCrLf & "        function onCaptchaError() {" & vbCrLf & "            document.getElementById('")
        __w.Write(btnSubmit.ClientID)
        __w.Write("').disabled = false;" & vbCrLf & "            document.getElementById('")
        __w.Write(btnSubmit.ClientID)
        ' setCountryValue copies the selected option's value into the Country text box by
        ' ClientID; it is the handler named in ddlCountry's onchange attribute.
        __w.Write("').className = ""btn btn-primary""" & vbCrLf & "        }" & vbCrLf & "        function setCountryValue(ddl) {" & vbCrLf & "            var txtCountry = document.getElementById('")
        __w.Write(Country.ClientID)
        ' showPopup starts by reading the terms, company info, logo and header strings from the
        ' four hidden fields, so the popup shows whatever the server stored in them.
        __w.Write("');" & vbCrLf & "            txtCountry.value = ddl.options[ddl.selectedIndex].value;" & vbCrLf & "        }" & vbCrLf & "        function showPopup() {" & vbLf & vbLf & "            var terms = document.getElementById('")
        __w.Write(hdTerms.ClientID)
        __w.Write("').value;" & vbLf & vbLf & "            var companyInfo = document.getElementById('")
        __w.Write(hdCompanyInfo.ClientID)
        __w.Write("').value;" & vbLf & vbLf & "            var logo = document.getElementById('")
        __w.Write(hdLogo.ClientID)
        __w.Write("').value;" & vbLf & "            var header = document.getElementById('")
        __w.Write(hdHeader.ClientID)
        ' Final resource block (offset 52523, length 1354) finishes the script and the document.
        Me.WriteUTF8ResourceString(__w, 52523, 1354, True)
    End Sub

    ''' <summary>
    ''' Order matters here: the string resource pointer must be set before __BuildControlTree,
    ''' because the builders call CreateResourceBasedLiteralControl. File dependencies and input
    ''' validation follow once the tree exists.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation, so potentially dangerous values in form, query string or
        ' cookie collections raise an exception when those collections are read.
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed integer for this page type instead of computing one.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 552406283
    End Function

    ''' <summary>
    ''' Passes the request straight to the base page's processing, which runs the build, lifecycle
    ''' and render steps above.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
