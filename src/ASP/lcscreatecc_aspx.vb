' Builds and renders a page for entering a credit card: a head with scripts and styles, a success
' banner, and one form that holds hidden state fields, the card entry rows, a save-as and
' set-default choice, an optional captcha row and a Save button. Each __BuildControl function
' creates one control, stores it in the matching field inherited from ELROLIACreateCC, sets its ID and
' attributes, and appends its children in a fixed order through IParserAccessor. Render delegates
' on the head, the card-info div and the page then write the surrounding markup and render those
' children by numeric index, so the order in which a builder adds children is what its renderer
' relies on. FrameworkInitialize drives this for every instance: it sets the string resource
' pointer, builds the tree, then adds file dependencies and turns on request validation. Shared
' fields hold the string resource and the dependency list after the first instance reads them, and
' every later instance reuses them.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class for ~/ELROLIACreateCC.aspx. It inherits ELROLIACreateCC, whose fields receive every named
    ''' control built here and whose methods GetHostedControlsJavaScriptURL and GetAuthenticationKey
    ''' supply values written straight into the markup at render time, so those methods must be
    ''' ready to answer by the time rendering starts.
    ''' </summary>
    Public Class lcscreatecc_aspx
        Inherits Global.ELROLIACreateCC

        ''' <summary>
        ''' Set to True once the first instance has filled the two shared caches below, so later
        ''' constructions skip reading the resource and building the dependency list; being Shared,
        ''' it lasts for the whole application domain rather than for one request.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource, read once. FrameworkInitialize points each instance at
        ''' it, and both CreateResourceBasedLiteralControl and WriteUTF8ResourceString copy stored
        ''' markup blocks out of it by offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the .aspx file and its code file, built once and added to every instance
        ''' in FrameworkInitialize so that responses for this page depend on both files.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Base construction runs first so the inherited page state exists before the path and
            ' caches are set.
            MyBase.New()
            ' Records the app-relative path this page answers to; the framework uses it when
            ' resolving paths relative to the page.
            Me.AppRelativeVirtualPath = "~/ELROLIACreateCC.aspx"
            ' Only construction with the flag still False reads the resource and builds the
            ' dependency list; the flag is set last, after both shared fields hold values.
            If Not lcscreatecc_aspx.__initialized Then
                lcscreatecc_aspx.__stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) creates two slots, indexes 0 and 1, one for each file listed
                ' below.
                Dim dependencies(1) As String
                dependencies(0) = "~/ELROLIACreateCC.aspx"
                dependencies(1) = "~/ELROLIACreateCC.aspx.vb"
                lcscreatecc_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                lcscreatecc_aspx.__initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False turns off binding of page events by method name, so a load or init
        ''' handler in ELROLIACreateCC runs only if it is attached explicitly with Handles or
        ''' AddHandler.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Meta tag declaring UTF-8; the charset goes through the attribute accessor because
        ''' HtmlMeta has no charset property. It becomes Controls(0) of the head.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlMeta
            Dim ctrl As HtmlMeta = New HtmlMeta()
            CType(ctrl, IAttributeAccessor).SetAttribute("charset", "utf-8")
            Return ctrl
        End Function

        ''' <summary>
        ''' Viewport meta for device width at scale 1.0; it becomes Controls(1) of the head.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlMeta
            Dim ctrl As HtmlMeta = New HtmlMeta()
            ctrl.Name = "viewport"
            ctrl.Content = "width=device-width, initial-scale=1.0"
            Return ctrl
        End Function

        ''' <summary>
        ''' Title element whose only child is the fixed literal text; it becomes Controls(2) of the
        ''' head and is rendered after the script tags.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlTitle
            Dim ctrl As HtmlTitle = New HtmlTitle()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Add Credit Card"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the head with the charset meta at index 0, the viewport meta at 1 and the title
        ''' at 2. __RenderHead1 renders exactly these three indexes, so adding, removing or
        ''' reordering a head child means changing that renderer to match.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim ctrl As HtmlHead = New HtmlHead("head")
            Me.Head1 = ctrl
            ctrl.ID = "Head1"
            Dim charsetMeta As HtmlMeta = Me.__BuildControl__control2()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(charsetMeta)
            Dim viewportMeta As HtmlMeta = Me.__BuildControl__control3()
            parser.AddParsedSubObject(viewportMeta)
            Dim pageTitle As HtmlTitle = Me.__BuildControl__control4()
            parser.AddParsedSubObject(pageTitle)
            ' With a render delegate set, the head's children are no longer rendered in list order
            ' by default; __RenderHead1 writes them itself, interleaved with the script and
            ' stylesheet markup.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderHead1))
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes the head content in a fixed sequence: charset, viewport, jQuery, the
        ''' hosted-controls script, the reCAPTCHA api script, the title, the stylesheet link and
        ''' finally a stored markup block from the string resource.
        ''' </summary>
        Private Sub __RenderHead1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            ' jQuery is loaded first and without async, so it is available before the
            ' hosted-controls script that follows it in document order.
            __w.Write(vbCrLf & "    " & vbCrLf & "    <script src=""Javascript/jquery-3.5.1.min.js""></script>" & vbCrLf & "    <script src=""")
            ' The URL from GetHostedControlsJavaScriptURL is written into the src attribute
            ' verbatim, with no encoding applied here, and it is fetched on every page view.
            __w.Write(GetHostedControlsJavaScriptURL())
            ' The reCAPTCHA api script is async and deferred, so the widget can appear after the
            ' rest of the page; the callback names written into the captcha row point it at page
            ' functions.
            __w.Write(""" type=""text/javascript""></script>" & vbCrLf & "    <script src=""https://www.google.com/recaptcha/api.js"" async defer></script>" & vbCrLf & "    ")
            parameterContainer.Controls(2).RenderControl(__w)
            ' CssVersion becomes the version query value, so a setting of 2.3 yields
            ' Css/LC.css?version=2.3; changing the setting changes the URL and makes browsers
            ' fetch the stylesheet again.
            __w.Write(vbCrLf & "    <link href=""Css/LC.css?version=")
            __w.Write(Utils.GetConfigKey("CssVersion", "1.0"))
            ' A stored block from the string resource, taken by offset and length, completes the
            ' link tag and the rest of the head; its text is kept in the resource, not in this
            ' file.
            Me.WriteUTF8ResourceString(__w, 9310, 1372, True)
        End Sub

        ''' <summary>
        ''' Success banner, empty when built. Static client ID keeps its id exactly
        ''' divSuccessMessage so code on either side can fill or reveal it by that name; its
        ''' negative margins place it relative to the container that follows.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivSuccessMessage() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divSuccessMessage = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: green; font-size: 14pt; text-align: center; margin-top: 40px; margin-bottom: -40px; margin-left: -415px; font-weight: bold")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            ctrl.ID = "divSuccessMessage"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden inputs like this one carry values between server and page script and post back
        ''' with the form. Static ClientIDMode keeps the id attribute equal to the server ID, so
        ''' script can look each one up by that exact name.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdPaymethodSelected() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdPaymethodSelected = ctrl
            ctrl.ID = "hdPaymethodSelected"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Another Static hidden field inside the form; its value posts back with every submit.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdPaymentName() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdPaymentName = ctrl
            ctrl.ID = "hdPaymentName"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Static hidden field placed after the plain HostedPaymentsAccountId input in the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdPayMethod() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdPayMethod = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdPayMethod"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Static hidden field; its value is empty until something sets it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdPramOK() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdPramOK = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdPramOK"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Static hidden field read by name on the client.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlisWebType() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.isWebType = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "isWebType"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Static hidden field kept next to hdUseDefaultZip in the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdDefaultZip() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdDefaultZip = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdDefaultZip"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Static hidden field paired in the form with hdDefaultZip.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdUseDefaultZip() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdUseDefaultZip = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdUseDefaultZip"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Its Value is read while rendering the card section: the captcha row is written only when
        ''' it equals "1" and Utils.IsCaptchaEnabled() is true, so whatever sets it must do so
        ''' before rendering.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlisShowCaptcha() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.isShowCaptcha = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "isShowCaptcha"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Static hidden field; it is separate from the script URL written into the head, which
        ''' comes from GetHostedControlsJavaScriptURL at render time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdHostedControlsJavaScriptURL() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdHostedControlsJavaScriptURL = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdHostedControlsJavaScriptURL"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Last of the ten server hidden fields placed directly in the form, just before the
        ''' divCreateCC container.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdPaymentbutton() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdPaymentbutton = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdPaymentbutton"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Logo image with a relative src, which the browser resolves against the page URL; it is
        ''' not Static, and sits in the logo-container div at the top of the fieldset.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcompanyLogo() As HtmlImage
            Dim ctrl As HtmlImage = New HtmlImage()
            Me.companyLogo = ctrl
            ctrl.Src = "Image/companyLogoP.jpg"
            ctrl.ID = "companyLogo"
            ctrl.Alt = "Livery logo"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "logo-image")
            Return ctrl
        End Function

        ''' <summary>
        ''' Legend with fixed heading text inside the fieldset; Static ID keeps its id
        ''' legendCardType so it can be found by that name.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllegendCardType() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("legend")
            Me.legendCardType = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: blue; font-size: 35px; padding-top: 20px; margin-left: 15px;")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            ctrl.ID = "legendCardType"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Credit Card Information"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Right-aligned box with no content when built; Static ID divTripID lets it be filled by
        ''' name.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivTripID() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divTripID = ctrl
            ctrl.ID = "divTripID"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: black; font-size: 17px; text-align: right")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Right-aligned box that keeps its text on one line via white-space nowrap; empty when
        ''' built.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivContactName() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divContactName = ctrl
            ctrl.ID = "divContactName"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: black; font-size: 17px; text-align: right; white-space: nowrap;")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' First of eight hidden fields that __RenderdivInfoCard renders as Controls(0) through
        ''' Controls(7), in the order __BuildControldivInfoCard adds them.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdTextInformationCardSelect() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdTextInformationCardSelect = ctrl
            ctrl.ID = "hdTextInformationCardSelect"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field rendered as Controls(1) of the card section.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdTripID() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdTripID = ctrl
            ctrl.ID = "hdTripID"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field rendered as Controls(2) of the card section.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdCustCode() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdCustCode = ctrl
            ctrl.ID = "hdCustCode"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field rendered as Controls(3) of the card section.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdInvoiceNumReq() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdInvoiceNumReq = ctrl
            ctrl.ID = "hdInvoiceNumReq"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field rendered as Controls(4) of the card section.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdCustomerID() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdCustomerID = ctrl
            ctrl.ID = "hdCustomerID"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field rendered as Controls(5) of the card section.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdType() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdType = ctrl
            ctrl.ID = "hdType"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field rendered as Controls(6) of the card section.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdEntityID() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdEntityID = ctrl
            ctrl.ID = "hdEntityID"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden field rendered as Controls(7), the last hidden field before the stored block and
        ''' the card number label.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdLcType() As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            Me.hdLcType = ctrl
            ctrl.ID = "hdLcType"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Card number label with a red-star Require span; it is Controls(8) of the card section
        ''' and sits just before the wrapper that holds the box and icon.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivCardNumber() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divCardNumber = ctrl
            ctrl.ID = "divCardNumber"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Card number:<span id=""Span1"" class=""Require"">* </span>"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Server TextBox for the card number with browser autocomplete off; leaving focus calls
        ''' the page function checkCardNumberValid. Its 50px left padding leaves room for the card
        ''' icon, which starts at 5px and is 40px wide, so the icon ends at 45px.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCardNumber() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.txtCardNumber = ctrl
            ' ApplyStyleSheetSkin applies any theme skin before the explicit properties below, so
            ' these settings override the skin.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtCardNumber"
            ctrl.CssClass = "hosted-control"
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100%; padding-left: 50px;")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "checkCardNumberValid()")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Card icon positioned absolutely at top 8px and left 5px; the relative wrapper
        ''' __RenderdivInfoCard writes around Controls(9) and Controls(10) makes it sit over the
        ''' left edge of the card number box.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlcardImage() As HtmlImage
            Dim ctrl As HtmlImage = New HtmlImage()
            Me.cardImage = ctrl
            ctrl.Src = "Image/CreditCard.png"
            ctrl.ID = "cardImage"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input-image")
            ctrl.Alt = "Card Icon"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: absolute; top: 8px; left: 5px; width: 40px; height: 24px; object-fit: cover;")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Month list with no items added here; AutoPostBack False means a selection is sent to the
        ''' server only when the form is submitted. It sets no ClientIDMode, so its id follows the
        ''' inherited mode.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlddlHostedExpirationMonth() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.ddlHostedExpirationMonth = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "hosted-control hosted-Expiration"
            ctrl.AutoPostBack = False
            ctrl.Width = New Unit(100.0R, UnitType.Pixel)
            ctrl.ID = "ddlHostedExpirationMonth"
            Return ctrl
        End Function

        ''' <summary>
        ''' Year list built the same way as the month list, 100px wide and shifted 20px right of it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlddlHostedExpirationYear() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.ddlHostedExpirationYear = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "hosted-control hosted-Expiration"
            ctrl.AutoPostBack = False
            ctrl.Width = New Unit(100.0R, UnitType.Pixel)
            ctrl.ID = "ddlHostedExpirationYear"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 20px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Expiration row children in order: a stored block, the month list, whitespace, the year
        ''' list and a second stored block; both stored blocks come from the string resource and
        ''' supply the surrounding markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivExpirationCard() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divExpirationCard = ctrl
            ctrl.ID = "divExpirationCard"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Dim parser As IParserAccessor = ctrl
            ' A resource-based literal copies its text from the shared string resource at this
            ' offset and length instead of holding a string, which is why SetStringResourcePointer
            ' has to run before the tree is built.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10682, 318, True))
            Dim monthList As DropDownList = Me.__BuildControlddlHostedExpirationMonth()
            parser.AddParsedSubObject(monthList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            Dim yearList As DropDownList = Me.__BuildControlddlHostedExpirationYear()
            parser.AddParsedSubObject(yearList)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(11000, 311, True))
            Return ctrl
        End Function

        ''' <summary>
        ''' CVV box: onkeypress returns isNumberKey(event), and when that returns false the browser
        ''' drops the key. Leaving the box calls cvvValid. It is 70px wide and floated left so the
        ''' red message box can sit beside it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCVV() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.txtCVV = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtCVV"
            ctrl.CssClass = "hosted-control"
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return isNumberKey(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 70px;float:left")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "cvvValid()")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Label placed in the red message box beside the CVV box; it has no Static mode and no
        ''' content when built.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCVVResponseDescription() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
            Me.CVVResponseDescription = ctrl
            ctrl.ID = "CVVResponseDescription"
            Return ctrl
        End Function

        ''' <summary>
        ''' CVV row: a label column, an input column holding the CVV box and the floated red message
        ''' box side by side, then an error span whose id ends in -CVV-error for messages about this
        ''' field.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivCVV() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divCVV = ctrl
            ctrl.ID = "divCVV"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-label"">CVV:</div>" & vbCrLf &
                "                                        <div class=""info-input"">" & vbCrLf &
                "                                            " & vbCrLf &
                "                                            "))
            Dim cvvBox As TextBox = Me.__BuildControltxtCVV()
            parser.AddParsedSubObject(cvvBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                               <div style=""width: 200px;color:red;margin-left: 10px;margin-top: 12px;float:left"">" & vbCrLf &
                "                                                 "))
            Dim cvvResponse As HtmlGenericControl = Me.__BuildControlCVVResponseDescription()
            parser.AddParsedSubObject(cvvResponse)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                               </div>" & vbCrLf &
                "                                            </div>" & vbCrLf &
                "                                        <span class=""text-danger"" id=""fullsteam-hosted-CVV-error""></span>" & vbCrLf &
                "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Name label, Controls(13) of the card section, rendered inside the divNameOnCard wrapper
        ''' that __RenderdivInfoCard writes as plain markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivNameCard() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divNameCard = ctrl
            ctrl.ID = "divNameCard"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Name on card:<span id=""Span3"" class=""Require"">* </span>"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Plain HTML text input rather than a TextBox; its onblur passes the literal id
        ''' NameOnAccount to checkInputBlur, and that id matches the rendered element because the
        ''' client ID mode is Static.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlNameOnAccount() As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            Me.NameOnAccount = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "hosted-control")
            ctrl.ID = "NameOnAccount"
            ctrl.Name = "NameOnAccount"
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "checkInputBlur('NameOnAccount')")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Required-marker span for the street field, with its own Static id so it can be reached
        ''' apart from the label text around it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlstarStreet() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
            Me.starStreet = ctrl
            ctrl.ID = "starStreet"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Require")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("*"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Billing street TextBox; onblur passes the literal 'txtCardBilling' to checkInputBlur. It
        ''' sets no ClientIDMode, so its rendered id follows the inherited mode.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCardBilling() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.txtCardBilling = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtCardBilling"
            ctrl.CssClass = "hosted-control"
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100%")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "checkInputBlur('txtCardBilling')")
            Return ctrl
        End Function

        ''' <summary>
        ''' Street row: label text followed by starStreet, the billing TextBox in the input column,
        ''' then an error span whose id ends in -txtCardBilling-error.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivBilling() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divBilling = ctrl
            ctrl.ID = "divBilling"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-label"">Card billing street address:"))
            Dim streetStar As HtmlGenericControl = Me.__BuildControlstarStreet()
            parser.AddParsedSubObject(streetStar)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf &
                "                                        <div class=""info-input"">" & vbCrLf &
                "                                            " & vbCrLf &
                "                                            "))
            Dim billingBox As TextBox = Me.__BuildControltxtCardBilling()
            parser.AddParsedSubObject(billingBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf &
                "                                        </div>" & vbCrLf &
                "                                        <span class=""text-danger"" id=""fullsteam-hosted-txtCardBilling-error""></span>" & vbCrLf &
                "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Required-marker span for the postal field, built like starStreet with its own Static id.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlstarZip() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
            Me.starZip = ctrl
            ctrl.ID = "starZip"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Require")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("*"))
            Return ctrl
        End Function

        ''' <summary>
        ''' Postal TextBox 100px wide and floated left so the address-check message box sits beside
        ''' it; onblur passes the literal 'Zip' to checkInputBlur.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlZip() As TextBox
            Dim ctrl As TextBox = New TextBox()
            Me.Zip = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Zip"
            ctrl.CssClass = "hosted-control"
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px;float:left")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "checkInputBlur('Zip')")
            Return ctrl
        End Function

        ''' <summary>
        ''' Label inside the 300px red box next to the postal field; empty when built and not
        ''' Static.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAVSResponseDescription() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
            Me.AVSResponseDescription = ctrl
            ctrl.ID = "AVSResponseDescription"
            Return ctrl
        End Function

        ''' <summary>
        ''' Postal row: label with starZip, the Zip box, the red box holding AVSResponseDescription,
        ''' then an error span whose id ends in -Zip-error.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivPostal() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divPostal = ctrl
            ctrl.ID = "divPostal"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-label"">Zip/Postal code:"))
            Dim zipStar As HtmlGenericControl = Me.__BuildControlstarZip()
            parser.AddParsedSubObject(zipStar)
            parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf &
                "                                        <div class=""info-input"">" & vbCrLf &
                "                                            "))
            Dim zipBox As TextBox = Me.__BuildControlZip()
            parser.AddParsedSubObject(zipBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            " & vbCrLf &
                "                                                 <div style=""width: 300px;color:red; margin-left:10px;float:left"">" & vbCrLf &
                "                                                    "))
            Dim avsResponse As HtmlGenericControl = Me.__BuildControlAVSResponseDescription()
            parser.AddParsedSubObject(avsResponse)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                </div>" & vbCrLf &
                "                                        </div>" & vbCrLf &
                "                                        <span class=""text-danger"" id=""fullsteam-hosted-Zip-error""></span>" & vbCrLf & vbCrLf &
                "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Country list, 200px wide, with no items added here; it is not Static.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlddlCountry() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.ddlCountry = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ddlCountry"
            ctrl.CssClass = "hosted-control"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 200px")
            Return ctrl
        End Function

        ''' <summary>
        ''' Country row: plain label column and an input column holding ddlCountry only, with no
        ''' error span.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivCountry() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divCountry = ctrl
            ctrl.ID = "divCountry"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-label"">Country:</div>" & vbCrLf &
                "                                        <div class=""info-input"">" & vbCrLf &
                "                                            "))
            Dim countryList As DropDownList = Me.__BuildControlddlCountry()
            parser.AddParsedSubObject(countryList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf &
                "                                        </div>" & vbCrLf & vbCrLf &
                "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Save-as list with no items added here; its classes style it as part of the save-as row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlddlSaveAs() As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            Me.ddlSaveAs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ddlSaveAs"
            ctrl.CssClass = "hosted-control save-as-dropdown"
            Return ctrl
        End Function

        ''' <summary>
        ''' Set-default checkbox; Static ID keeps its input id chkSetDefault, and its checked state
        ''' posts back with the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlchkSetDefault() As CheckBox
            Dim ctrl As CheckBox = New CheckBox()
            Me.chkSetDefault = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkSetDefault"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Places the checkbox in one inner div and the Set Default text in another flex div nudged
        ''' up 3px; the text is a plain span, not a label tied to the checkbox, so clicking the text
        ''' does not toggle it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivSetDefault() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divSetDefault = ctrl
            ctrl.ID = "divSetDefault"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "set-default")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div style=""margin-right:8px !important;"">" & vbCrLf &
                "              "))
            Dim setDefaultBox As CheckBox = Me.__BuildControlchkSetDefault()
            parser.AddParsedSubObject(setDefaultBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf &
                "        </div>" & vbCrLf &
                "      <div style=""  display: flex;align-items: flex-end;margin-left: 3px; gap: 2px; white-space: nowrap; transform: translateY(-3px);"">" & vbCrLf &
                "             <span >Set Default</span>" & vbCrLf &
                "      </div>" & vbCrLf &
                "     " & vbCrLf &
                "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Save-as row: a label column, the save-as list in the input column, then divSetDefault on
        ''' the same row via the save-as-default class.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivSaveAsAndDefault() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divSaveAsAndDefault = ctrl
            ctrl.ID = "divSaveAsAndDefault"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group save-as-default")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf &
                "    <div class=""info-label"">" & vbCrLf &
                "        Save As:" & vbCrLf &
                "    </div>" & vbCrLf & vbCrLf &
                "    <div class=""info-input"">" & vbCrLf &
                "        "))
            Dim saveAsList As DropDownList = Me.__BuildControlddlSaveAs()
            parser.AddParsedSubObject(saveAsList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & " "))
            Dim setDefaultDiv As HtmlGenericControl = Me.__BuildControldivSetDefault()
            parser.AddParsedSubObject(setDefaultDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf))
            Return ctrl
        End Function

        ''' <summary>
        ''' Message span styled text-danger with no margin or padding; empty when built, with Static
        ''' id lbMessage.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllbMessage() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
            Me.lbMessage = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "text-danger")
            ctrl.ID = "lbMessage"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin: 0px; padding: 0px")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Return ctrl
        End Function

        ''' <summary>
        ''' Message row with an empty label column, so lbMessage lines up under the input fields
        ''' above it; it is Controls(19) of the card section.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldiv1() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.div1 = ctrl
            ctrl.ID = "div1"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-label""></div>" & vbCrLf &
                "                                        <div class=""info-input"">" & vbCrLf &
                "                                            "))
            Dim messageSpan As HtmlGenericControl = Me.__BuildControllbMessage()
            parser.AddParsedSubObject(messageSpan)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf &
                "                                        </div>" & vbCrLf & vbCrLf &
                "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Captcha row with no ID and no field; all its content comes from __Render__control5, so
        ''' it can be reached only as Controls(20) of divInfoCard.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
            ctrl.ClientIDMode = ClientIDMode.[Static]
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control5))
            Return ctrl
        End Function

        ''' <summary>
        ''' Writes a stored opening block, then the site key from Utils.GetDataSiteKey, which the
        ''' following text closes as a quoted attribute, and names onCaptchaSuccess,
        ''' onCaptchaExpired and onCaptchaError as the widget callbacks; the last two are defined in
        ''' the script written by __Render__control1.
        ''' </summary>
        Private Sub __Render__control5(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 11311, 407, True)
            __w.Write(Utils.GetDataSiteKey())
            __w.Write(""" data-callback=""onCaptchaSuccess"" data-expired-callback=""onCaptchaExpired"" data-error-callback=""onCaptchaError""></div>" & vbCrLf &
                "                                        </div>" & vbCrLf &
                "                                    ")
        End Sub

        ''' <summary>
        ''' Adds 21 children in a fixed order: eight hidden fields (0 to 7), card number label (8),
        ''' card number box (9), card icon (10), expiration (11), CVV (12), name label (13), name
        ''' input (14), billing (15), postal (16), country (17), save-as and default (18), message
        ''' (19) and captcha (20); __RenderdivInfoCard renders by exactly these indexes.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivInfoCard() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divInfoCard = ctrl
            ctrl.ID = "divInfoCard"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "clear: both; width: 98%; padding-top: 10px; padding-left: 10px; text-align: left;")
            Dim cardSelectHidden As HtmlInputHidden = Me.__BuildControlhdTextInformationCardSelect()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(cardSelectHidden)
            Dim tripIdHidden As HtmlInputHidden = Me.__BuildControlhdTripID()
            parser.AddParsedSubObject(tripIdHidden)
            Dim custCodeHidden As HtmlInputHidden = Me.__BuildControlhdCustCode()
            parser.AddParsedSubObject(custCodeHidden)
            Dim invoiceNumReqHidden As HtmlInputHidden = Me.__BuildControlhdInvoiceNumReq()
            parser.AddParsedSubObject(invoiceNumReqHidden)
            Dim customerIdHidden As HtmlInputHidden = Me.__BuildControlhdCustomerID()
            parser.AddParsedSubObject(customerIdHidden)
            Dim typeHidden As HtmlInputHidden = Me.__BuildControlhdType()
            parser.AddParsedSubObject(typeHidden)
            Dim entityIdHidden As HtmlInputHidden = Me.__BuildControlhdEntityID()
            parser.AddParsedSubObject(entityIdHidden)
            Dim lcTypeHidden As HtmlInputHidden = Me.__BuildControlhdLcType()
            parser.AddParsedSubObject(lcTypeHidden)
            Dim cardNumberDiv As HtmlGenericControl = Me.__BuildControldivCardNumber()
            parser.AddParsedSubObject(cardNumberDiv)
            Dim cardNumberBox As TextBox = Me.__BuildControltxtCardNumber()
            parser.AddParsedSubObject(cardNumberBox)
            Dim cardIcon As HtmlImage = Me.__BuildControlcardImage()
            parser.AddParsedSubObject(cardIcon)
            Dim expirationDiv As HtmlGenericControl = Me.__BuildControldivExpirationCard()
            parser.AddParsedSubObject(expirationDiv)
            Dim cvvDiv As HtmlGenericControl = Me.__BuildControldivCVV()
            parser.AddParsedSubObject(cvvDiv)
            Dim nameCardDiv As HtmlGenericControl = Me.__BuildControldivNameCard()
            parser.AddParsedSubObject(nameCardDiv)
            Dim nameOnAccountInput As HtmlInputText = Me.__BuildControlNameOnAccount()
            parser.AddParsedSubObject(nameOnAccountInput)
            Dim billingDiv As HtmlGenericControl = Me.__BuildControldivBilling()
            parser.AddParsedSubObject(billingDiv)
            Dim postalDiv As HtmlGenericControl = Me.__BuildControldivPostal()
            parser.AddParsedSubObject(postalDiv)
            Dim countryDiv As HtmlGenericControl = Me.__BuildControldivCountry()
            parser.AddParsedSubObject(countryDiv)
            Dim saveAsDiv As HtmlGenericControl = Me.__BuildControldivSaveAsAndDefault()
            parser.AddParsedSubObject(saveAsDiv)
            Dim messageDiv As HtmlGenericControl = Me.__BuildControldiv1()
            parser.AddParsedSubObject(messageDiv)
            Dim captchaDiv As HtmlGenericControl = Me.__BuildControl__control5()
            parser.AddParsedSubObject(captchaDiv)
            ' No whitespace literals are added between the children here, because the render
            ' delegate writes all spacing and wrapper markup itself; an extra child would shift
            ' every index after it.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderdivInfoCard))
            Return ctrl
        End Function

        ''' <summary>
        ''' Renders the children of divInfoCard by index and writes the plain wrapper markup between
        ''' them, including divNameOnCard and the relative wrapper around the card number box and
        ''' icon.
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
            ' Stored block from the string resource written between the last hidden field and the
            ' card number label.
            Me.WriteUTF8ResourceString(__w, 11718, 929, True)
            parameterContainer.Controls(8).RenderControl(__w)
            ' The position: relative wrapper is what the card icon's absolute top and left offsets
            ' are measured from, keeping the icon over the card number box.
            __w.Write(vbCrLf & "                                        <div class=""info-input"">" & vbCrLf &
                "                                            <div style=""position: relative;"">" & vbCrLf &
                "                                                " & vbCrLf &
                "                                                ")
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write(vbCrLf & "                                                ")
            parameterContainer.Controls(10).RenderControl(__w)
            ' Stored block that closes the card number wrapper before the expiration row is
            ' rendered.
            Me.WriteUTF8ResourceString(__w, 12647, 301, True)
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write(vbCrLf & "                                    ")
            parameterContainer.Controls(12).RenderControl(__w)
            ' divNameOnCard is plain markup, not a server control, so it has no field and cannot
            ' be changed from server code.
            __w.Write(vbCrLf & "                                    <div id=""divNameOnCard"" class=""info-group"">" & vbCrLf &
                "                                        ")
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write(vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & vbCrLf &
                "                                            ")
            parameterContainer.Controls(14).RenderControl(__w)
            __w.Write(vbCrLf & vbCrLf &
                "                                        </div>" & vbCrLf &
                "                                        <span class=""text-danger"" id=""fullsteam-hosted-NameOnAccount-error""></span>" & vbCrLf &
                "                                    </div>" & vbCrLf &
                "                                    ")
            ' Billing, postal, country, save-as and message rows follow in that order, separated
            ' only by whitespace.
            parameterContainer.Controls(15).RenderControl(__w)
            __w.Write(vbCrLf & vbCrLf & vbCrLf & vbCrLf & "                                    ")
            parameterContainer.Controls(16).RenderControl(__w)
            __w.Write(vbCrLf & "                                    ")
            parameterContainer.Controls(17).RenderControl(__w)
            __w.Write(vbCrLf & "                                           ")
            parameterContainer.Controls(18).RenderControl(__w)
            __w.Write(vbCrLf & "                                    ")
            parameterContainer.Controls(19).RenderControl(__w)
            __w.Write(vbCrLf & "                                    " & vbCrLf & "                                    ")
            ' The captcha row is written only when Utils.IsCaptchaEnabled() is true and
            ' isShowCaptcha holds exactly "1"; for an empty value or "0" the row is skipped,
            ' though the control stays in the tree and goes through the page lifecycle.
            If Utils.IsCaptchaEnabled() And isShowCaptcha.Value = "1" Then
                parameterContainer.Controls(20).RenderControl(__w)
                __w.Write(vbCrLf & "                                    ")
            End If
            ' Closing spacer div, 10px tall with clear: both, so floated elements above do not
            ' overlap the loading notice and button.
            __w.Write(vbCrLf & "                                    <div style=""width: 100%; height: 10px; clear: both;"">&nbsp;</div>" & vbCrLf &
                "                                ")
        End Sub

        ''' <summary>
        ''' Loading notice that starts with display: block, so the Processing... text is visible
        ''' when the page first renders until something hides it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlloading() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.loading = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "loading")
            ctrl.ID = "loading"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: block")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Processing..."))
            Return ctrl
        End Function

        ''' <summary>
        ''' Save button: OnClientClick returns CheckValid(), and a false result cancels the click,
        ''' so there is no postback and no server click handler runs. Static ID makes
        ''' btnSubmit.ClientID equal btnSubmit, which the inline script writes repeatedly.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnSubmit() As Button
            Dim ctrl As Button = New Button()
            Me.btnSubmit = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.Text = "Save"
            ctrl.ID = "btnSubmit"
            ctrl.OnClientClick = "return CheckValid()"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "btn btn-primary")
            Return ctrl
        End Function

        ''' <summary>
        ''' Version box holding a single space literal when built.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllbVersion() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.lbVersion = ctrl
            ctrl.ID = "lbVersion"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(" "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Fieldset contents in order: logo, heading, trip and contact boxes, the card section, the
        ''' loading notice, the Save button, a stored block and the version box.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivCreateCC() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divCreateCC = ctrl
            ctrl.ID = "divCreateCC"
            ctrl.ClientIDMode = ClientIDMode.[Static]
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "clear: both; width: 100%; margin-top: 10px; text-align: left;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <fieldset style=""border: hidden; margin-left: 15px; margin-top: 0px"">" & vbCrLf &
                "                            <div class=""logo-container"">" & vbCrLf &
                "                                "))
            Dim logoImage As HtmlImage = Me.__BuildControlcompanyLogo()
            parser.AddParsedSubObject(logoImage)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf &
                "                            <div class=""flex-container"">" & vbCrLf &
                "                                <div class=""legend-container"">" & vbCrLf &
                "                                    "))
            Dim cardTypeLegend As HtmlGenericControl = Me.__BuildControllegendCardType()
            parser.AddParsedSubObject(cardTypeLegend)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf &
                "                                </div>" & vbCrLf &
                "                                <div style=""clear: both; margin-top: 10px; width: 100%; float: right; padding-right: 35px"">" & vbCrLf &
                "                                    "))
            Dim tripIdDiv As HtmlGenericControl = Me.__BuildControldivTripID()
            parser.AddParsedSubObject(tripIdDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Dim contactNameDiv As HtmlGenericControl = Me.__BuildControldivContactName()
            parser.AddParsedSubObject(contactNameDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </div>" & vbCrLf &
                "                            </div>" & vbCrLf &
                "                            <div style=""clear: both; width: 100%; text-align: left;"">" & vbCrLf &
                "                                "))
            Dim infoCardDiv As HtmlGenericControl = Me.__BuildControldivInfoCard()
            parser.AddParsedSubObject(infoCardDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf &
                "                            </div>" & vbCrLf &
                "                            "))
            Dim loadingDiv As HtmlGenericControl = Me.__BuildControlloading()
            parser.AddParsedSubObject(loadingDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf &
                "                            <div class=""button-container"" style=""padding-bottom: 15px"">" & vbCrLf &
                "                                "))
            Dim submitButton As Button = Me.__BuildControlbtnSubmit()
            parser.AddParsedSubObject(submitButton)
            ' Stored block from the string resource written right after the Save button and before
            ' the version box.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12948, 428, True))
            Dim versionDiv As HtmlGenericControl = Me.__BuildControllbVersion()
            parser.AddParsedSubObject(versionDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </fieldset>" & vbCrLf &
                "                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' The only server form, so every field in it posts together. It holds ten server hidden
        ''' fields directly plus two plain hidden inputs, HostedPaymentsAccountId and
        ''' g-recaptcha-response-hidden, which have no control and can be read on the server only
        ''' from Request.Form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPaymentAccountIdform() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            Me.PaymentAccountIdform = ctrl
            ctrl.ID = "PaymentAccountIdform"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                " & vbCrLf &
                "                <div>" & vbCrLf &
                "                    "))
            Dim paymethodSelectedHidden As HtmlInputHidden = Me.__BuildControlhdPaymethodSelected()
            parser.AddParsedSubObject(paymethodSelectedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim paymentNameHidden As HtmlInputHidden = Me.__BuildControlhdPaymentName()
            parser.AddParsedSubObject(paymentNameHidden)
            ' Plain hidden input with fixed id and name HostedPaymentsAccountId; since it is not a
            ' server control, its value is not kept in view state.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <input type=""hidden"" id=""HostedPaymentsAccountId"" name=""HostedPaymentsAccountId"" />" & vbCrLf &
                "                    "))
            Dim payMethodHidden As HtmlInputHidden = Me.__BuildControlhdPayMethod()
            parser.AddParsedSubObject(payMethodHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim pramOkHidden As HtmlInputHidden = Me.__BuildControlhdPramOK()
            parser.AddParsedSubObject(pramOkHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim webTypeHidden As HtmlInputHidden = Me.__BuildControlisWebType()
            parser.AddParsedSubObject(webTypeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim defaultZipHidden As HtmlInputHidden = Me.__BuildControlhdDefaultZip()
            parser.AddParsedSubObject(defaultZipHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim useDefaultZipHidden As HtmlInputHidden = Me.__BuildControlhdUseDefaultZip()
            parser.AddParsedSubObject(useDefaultZipHidden)
            ' Plain hidden input named g-recaptcha-response-hidden, present in the form whether or
            ' not the captcha row is rendered.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <input type=""hidden"" id=""g-recaptcha-response-hidden"" name=""g-recaptcha-response-hidden"" />" & vbCrLf &
                "                    "))
            Dim showCaptchaHidden As HtmlInputHidden = Me.__BuildControlisShowCaptcha()
            parser.AddParsedSubObject(showCaptchaHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim scriptUrlHidden As HtmlInputHidden = Me.__BuildControlhdHostedControlsJavaScriptURL()
            parser.AddParsedSubObject(scriptUrlHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim paymentButtonHidden As HtmlInputHidden = Me.__BuildControlhdPaymentbutton()
            parser.AddParsedSubObject(paymentButtonHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Dim createCcDiv As HtmlGenericControl = Me.__BuildControldivCreateCC()
            parser.AddParsedSubObject(createCcDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf &
                "                </div>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf &
                "            "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Bordered container whose only server child is the form, so the form renders inside this
        ''' box.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivcontain() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            Me.divcontain = ctrl
            ctrl.ID = "divcontain"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; border: 1px solid black;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim paymentForm As HtmlForm = Me.__BuildControlPaymentAccountIdform()
            parser.AddParsedSubObject(paymentForm)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Page children are the head (0), the success banner (1) and this container (2);
        ''' __Render__control1 renders by these indexes.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As lcscreatecc_aspx)
            __ctrl.Title = "GroundPay"
            ' InitializeCulture runs before any control is created, so culture settings made in an
            ' override apply while the tree is built.
            Me.InitializeCulture()
            Dim head As HtmlHead = Me.__BuildControlHead1()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(head)
            Dim successMessageDiv As HtmlGenericControl = Me.__BuildControldivSuccessMessage()
            parser.AddParsedSubObject(successMessageDiv)
            Dim containDiv As HtmlGenericControl = Me.__BuildControldivcontain()
            parser.AddParsedSubObject(containDiv)
            ' The page-level delegate writes the doctype, html and body tags and the inline script
            ' around the three page children.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the whole document: doctype, html element at 0.92 zoom, the head, the body
        ''' container, the success banner and form container, then an inline script assembled from
        ''' stored blocks and run-time values.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf &
                "<html xmlns=""http://www.w3.org/1999/xhtml"" style=""zoom: 0.92"">" & vbCrLf)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "<body>" & vbCrLf & vbCrLf &
                "    <div class=""container"">" & vbCrLf &
                "        " & vbCrLf &
                "        ")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "        ")
            parameterContainer.Controls(2).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 13376, 3663, True)
            ' The value of GetAuthenticationKey is written into the script without encoding,
            ' between two stored blocks, so it must fit the script context the first block leaves
            ' open.
            __w.Write(GetAuthenticationKey())
            Me.WriteUTF8ResourceString(__w, 17039, 670, True)
            ' With Static client ID this writes the literal btnSubmit; this part of the script
            ' disables the button and then looks it up again.
            __w.Write(btnSubmit.ClientID)
            __w.Write("').disabled = true;" & vbCrLf & "                document.getElementById('")
            __w.Write(btnSubmit.ClientID)
            Me.WriteUTF8ResourceString(__w, 17709, 3517, True)
            ' The function ending here re-enables the Save button and gives it the btn btn-primary
            ' zIndex class.
            __w.Write(btnSubmit.ClientID)
            __w.Write("').disabled = false;" & vbCrLf & "            document.getElementById('")
            __w.Write(btnSubmit.ClientID)
            __w.Write("').className = ""btn btn-primary zIndex""" & vbCrLf &
                "        }" & vbCrLf &
                "        function onCaptchaExpired() {" & vbCrLf &
                "            document.getElementById('")
            ' onCaptchaExpired disables the Save button again and swaps its class.
            __w.Write(btnSubmit.ClientID)
            __w.Write("').disabled = true;" & vbCrLf & "            document.getElementById('")
            __w.Write(btnSubmit.ClientID)
            __w.Write("').className = ""btn btn-primary disabled""" & vbCrLf &
                "        }" & vbCrLf &
                "        function onCaptchaError() {" & vbCrLf &
                "            document.getElementById('")
            ' onCaptchaError re-enables the Save button, so a widget error leaves Save usable
            ' while an expired response does not.
            __w.Write(btnSubmit.ClientID)
            __w.Write("').disabled = false;" & vbCrLf & "            document.getElementById('")
            __w.Write(btnSubmit.ClientID)
            ' Final stored block closes the script and the document.
            Me.WriteUTF8ResourceString(__w, 21226, 4802, True)
        End Sub

        ''' <summary>
        ''' Steps run in this order: base setup, string resource pointer, control tree, file
        ''' dependencies, request validation. The pointer must precede the tree because builders
        ''' create resource-based literals that read from it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(lcscreatecc_aspx.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(lcscreatecc_aspx.__fileDependencies)
            ' Request.ValidateInput turns on request validation, so later reads of form or query
            ' values that contain markup-like text throw HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Fixed number the framework uses to identify this page type, for example when matching
        ''' view state; it is not computed at run time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -368425609
        End Function

        ''' <summary>
        ''' Hands the request straight to the base page, which runs the full page lifecycle,
        ''' including FrameworkInitialize and rendering.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
