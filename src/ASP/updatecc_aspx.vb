' Builds the server-side control tree for the card-edit page and writes its HTML, as a subclass of
' Global.UpdateCC whose fields each builder fills in. FrameworkInitialize points the page at its
' string resource, then __BuildControlTree calls one builder per element, nesting them by adding
' each child through IParserAccessor, so child order is fixed at build time. Containers that mix
' controls with computed text get a render delegate that writes literal markup and renders
' children by index, so those indexes must follow the order the builder added them. The only state
' shared across instances is the string resource and the file dependency list, filled by the first
' constructor call.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    Public Class updatecc_aspx
        Inherits Global.UpdateCC

        ''' <summary>
        ''' Set once the two Shared fields below are filled, so later page instances skip that work;
        ''' being Shared, it lasts for the whole application domain rather than one request.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the page's string resource, which FrameworkInitialize passes to
        ''' SetStringResourcePointer; every WriteUTF8ResourceString and
        ''' CreateResourceBasedLiteralControl call reads markup out of it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped form of the markup and code-behind paths, registered on every instance in
        ''' FrameworkInitialize as the page's file dependencies.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Sets the app-relative path on each instance, then, only for the first instance, loads
        ''' the string resource and wraps the dependency list into the Shared fields.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Assigned on every instance, outside the first-time block, because it is per-instance
            ' state that each page object needs.
            Me.AppRelativeVirtualPath = "~/UpdateCC.aspx"
            If Not __initialized Then
                ' ReadStringResource loads the resource a single time; every later instance reuses
                ' it through the Shared field.
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) declares an upper bound of 1, so the array has two slots:
                ' index 0 for the markup file and index 1 for its code-behind.
                Dim dependencies(1) As String
                dependencies(0) = "~/UpdateCC.aspx"
                dependencies(1) = "~/UpdateCC.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is set only after both Shared fields have been assigned, so an instance
                ' that reads True on this thread finds them already filled.
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Returning False means the framework does not bind handlers such as Page_Load by their
        ''' method names; any page event handler has to be attached explicitly.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Dim value As Boolean = False
                Return value
            End Get
        End Property

        ''' <summary>
        ''' Builds the charset meta tag, setting charset as a raw attribute through
        ''' IAttributeAccessor so it renders as written.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlMeta
            Dim result As HtmlMeta
            Dim ctrl As HtmlMeta = New HtmlMeta()
            CType(ctrl, IAttributeAccessor).SetAttribute("charset", "utf-8")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Viewport meta tag: name and content make mobile browsers lay the page out at the device
        ''' width with 1:1 initial zoom.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlMeta
            Dim result As HtmlMeta
            Dim ctrl As HtmlMeta = New HtmlMeta()
            ctrl.Name = "viewport"
            ctrl.Content = "width=device-width, initial-scale=1.0"
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Title element whose only child is a literal text control; __RenderHead1 writes it as
        ''' Controls(2).
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlTitle
            Dim result As HtmlTitle
            Dim ctrl As HtmlTitle = New HtmlTitle()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Edit Credit Card"))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Builds the head and stores it in Head1 before any child is added. Children go in as
        ''' charset meta, viewport meta, then title, giving indexes 0, 1 and 2; __RenderHead1
        ''' depends on exactly that order, so inserting a child here without changing the render
        ''' delegate would shift which control each index writes.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim result As HtmlHead
            Dim ctrl As HtmlHead = New HtmlHead("head")
            Head1 = ctrl
            ctrl.ID = "Head1"
            Dim charsetMeta As HtmlMeta = Me.__BuildControl__control2()
            Dim viewportMeta As HtmlMeta
            Dim pageTitle As HtmlTitle
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(charsetMeta)
            viewportMeta = Me.__BuildControl__control3()
            parser.AddParsedSubObject(viewportMeta)
            pageTitle = Me.__BuildControl__control4()
            parser.AddParsedSubObject(pageTitle)
            ' Once a render delegate is set, the head does not render its children by itself; only
            ' what __RenderHead1 writes appears inside the head tag.
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderHead1))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Writes the head contents in order: both meta tags, the jQuery, stylesheet, reCAPTCHA API
        ''' and right-click scripts, then the title, then a markup block read from the string
        ''' resource.
        ''' </summary>
        Private Sub __RenderHead1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "    " & vbCrLf & "    <script src=""Javascript/jquery-3.5.1.min.js""></script>" & vbCrLf & "    " & vbCrLf & "    <link href=""Css/LC.css?version=")
            ' The stylesheet URL carries a version query taken from Utils.GetConfigKey for the
            ' CssVersion key, with "1.0" as its second argument; changing the value, say from 1.0
            ' to 1.1, gives browsers a new URL, so they fetch the stylesheet again instead of
            ' reusing a cached copy.
            __w.Write(Global.Utils.GetConfigKey("CssVersion", "1.0"))
            ' The reCAPTCHA API script loads async and defer, so it does not block parsing; the
            ' widget it draws comes from the g-recaptcha div that __Render__control5 writes, and
            ' that div is present only when the CAPTCHA group is rendered.
            __w.Write(""" rel=""stylesheet"" type=""text/css"" />" & vbCrLf & "    <script src=""https://www.google.com/recaptcha/api.js"" async defer></script>" & vbCrLf & "      <script src=""Javascript/disableRightClick.js""></script>" & vbCrLf & "    ")
            ' The title is written after the scripts and stylesheet, even though it was the third
            ' child added in __BuildControlHead1.
            parameterContainer.Controls(2).RenderControl(__w)
            ' The rest of the head markup comes from the string resource rather than an inline
            ' literal.
            Me.WriteUTF8ResourceString(__w, 53877, 2752, True)
        End Sub

        ''' <summary>
        ''' Empty div placed before the main container by __BuildControlTree; with
        ''' ClientIDMode.Static its rendered id is exactly divSuccessMessage, so script can find it
        ''' by that literal id. Nothing shows in it unless its content is set.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivSuccessMessage() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divSuccessMessage = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: green; font-size: 14pt; text-align: center; margin-top: 40px; margin-bottom: -40px; margin-left: -415px; font-weight: bold")
            ctrl.ClientIDMode = ClientIDMode.Static
            ctrl.ID = "divSuccessMessage"
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Right-aligned container whose only child is a literal read from the string resource; it
        ''' keeps the default client id mode.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllangswitchcontainer() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            langswitchcontainer = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "lang-switch-container")
            ctrl.ID = "langswitchcontainer"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(56629, 372, False))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' The hidden inputs from here down follow one pattern: each is stored in its field, and
        ''' most get a static client id, then render inside the form, so the value posts back with a
        ''' submit and script can read or set it by its literal id.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdPaymethodSelected() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hdPaymethodSelected = ctrl
            ctrl.ID = "hdPaymethodSelected"
            ctrl.ClientIDMode = ClientIDMode.Static
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            result = ctrl
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdPaymentName() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hdPaymentName = ctrl
            ctrl.ID = "hdPaymentName"
            ctrl.ClientIDMode = ClientIDMode.Static
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            result = ctrl
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlisWebType() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            isWebType = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "isWebType"
            ctrl.ClientIDMode = ClientIDMode.Static
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Its Value, together with Utils.IsCaptchaEnabled, decides whether __RenderdivInfoCard
        ''' writes the CAPTCHA group; only the exact string "1" counts as on.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlisShowCaptcha() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            isShowCaptcha = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "isShowCaptcha"
            ctrl.ClientIDMode = ClientIDMode.Static
            result = ctrl
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdCardType() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hdCardType = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdCardType"
            ctrl.ClientIDMode = ClientIDMode.Static
            result = ctrl
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdTripID() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hdTripID = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdTripID"
            ctrl.ClientIDMode = ClientIDMode.Static
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Its ClientID is spliced into the page script twice in __Render__control1: once to
        ''' complete a jQuery selector and once at the start of switchLanguage.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdLanguage() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hdLanguage = ctrl
            ctrl.ID = "hdLanguage"
            ctrl.ClientIDMode = ClientIDMode.Static
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            result = ctrl
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdIsCA() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hdIsCA = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdIsCA"
            ctrl.ClientIDMode = ClientIDMode.Static
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Logo image written inside the logo container at the top of the fieldset.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcompanyLogo() As HtmlImage
            Dim result As HtmlImage
            Dim ctrl As HtmlImage = New HtmlImage()
            companyLogo = ctrl
            ctrl.Src = "Image/companyLogoP.jpg"
            ctrl.ID = "companyLogo"
            ctrl.Alt = "Livery logo"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "logo-image")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Empty legend with a static id in the legend container; it carries no text of its own
        ''' here.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllegendCardType() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("legend")
            legendCardType = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: blue; font-size: 35px; padding-top: 40px; margin-left: 15px;")
            ctrl.ClientIDMode = ClientIDMode.Static
            ctrl.ID = "legendCardType"
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Right-aligned, initially empty div with a static id for the trip line; it sits beside
        ''' divContactName in the same floated wrapper.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivTripID() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divTripID = ctrl
            ctrl.ID = "divTripID"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: black; font-size: 17px; text-align: right;")
            ctrl.ClientIDMode = ClientIDMode.Static
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Same styling as divTripID, plus white-space: nowrap, so the text in it stays on one line
        ''' however long it is.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivContactName() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divContactName = ctrl
            ctrl.ID = "divContactName"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: black; font-size: 17px; text-align: right; white-space: nowrap;")
            ctrl.ClientIDMode = ClientIDMode.Static
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' First child of divInfoCard, so __RenderdivInfoCard writes it as Controls(0);
        ''' hdCustomerID, hdType and hdtoken follow as Controls(1) to Controls(3).
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdCustCode() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hdCustCode = ctrl
            ctrl.ID = "hdCustCode"
            ctrl.ClientIDMode = ClientIDMode.Static
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            result = ctrl
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdCustomerID() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hdCustomerID = ctrl
            ctrl.ID = "hdCustomerID"
            ctrl.ClientIDMode = ClientIDMode.Static
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            result = ctrl
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdType() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hdType = ctrl
            ctrl.ID = "hdType"
            ctrl.ClientIDMode = ClientIDMode.Static
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            result = ctrl
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdtoken() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hdtoken = ctrl
            ctrl.ID = "hdtoken"
            ctrl.ClientIDMode = ClientIDMode.Static
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Written as Controls(4) of divInfoCard. Unlike the other hidden fields it sets no
        ''' ClientIDMode, so its rendered id follows the inherited mode; script that looks it up
        ''' should go through its ClientID rather than the literal ID.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdAccthistKey() As HtmlInputHidden
            Dim result As HtmlInputHidden
            Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
            hdAccthistKey = ctrl
            ctrl.ID = "hdAccthistKey"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Label div for the card number, written as Controls(5) right after the resource markup in
        ''' __RenderdivInfoCard.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivCardNumber() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divCardNumber = ctrl
            ctrl.ID = "divCardNumber"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
            ctrl.ClientIDMode = ClientIDMode.Static
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' This is a div, not an input, so the card number shown in it is not posted back with the
        ''' form. Its 50px left padding leaves room for cardImage, which sits at left 5px with width
        ''' 40px, ending at 45px, so the text starts 5px past the icon.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtCardNumber() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            txtCardNumber = ctrl
            ctrl.ID = "txtCardNumber"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "hosted-control")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding-left: 50px;")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Absolutely positioned, so it lies over txtCardNumber inside the position: relative
        ''' wrapper that __RenderdivInfoCard writes around Controls(6) and Controls(7).
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcardImage() As HtmlImage
            Dim result As HtmlImage
            Dim ctrl As HtmlImage = New HtmlImage()
            cardImage = ctrl
            ctrl.Src = "Image/CreditCard.png"
            ctrl.ID = "cardImage"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input-image")
            ctrl.Alt = "Card Icon"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: absolute; top: 8px; left: 5px; width: 40px; height: 24px; object-fit: cover;")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Label div whose only child is the required-field star span; it carries no label text of
        ''' its own here.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivCardExpLabel() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divCardExpLabel = ctrl
            ctrl.ID = "divCardExpLabel"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("<span id=""Span2"" class=""Require"">* </span>"))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Built with no items, so entries must be added before render or the list offers no
        ''' choices. AutoPostBack False means picking a month posts nothing until the form is
        ''' submitted; the width is fixed at 100 pixels.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlddlHostedExpirationMonth() As DropDownList
            Dim result As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            ddlHostedExpirationMonth = ctrl
            ' ApplyStyleSheetSkin runs before the properties below are set, so any
            ' stylesheet-theme skin values are overridden by the ones set here.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "hosted-control hosted-Expiration"
            ctrl.AutoPostBack = False
            Dim list As DropDownList = ctrl
            Dim listWidth As Unit = New Unit(100.0R, UnitType.Pixel)
            list.Width = listWidth
            ctrl.ID = "ddlHostedExpirationMonth"
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Same setup as the month list, also empty at build time, with a 20px left margin to
        ''' separate it from the month list.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlddlHostedExpirationYear() As DropDownList
            Dim result As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            ddlHostedExpirationYear = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "hosted-control hosted-Expiration"
            ctrl.AutoPostBack = False
            Dim list As DropDownList = ctrl
            Dim listWidth As Unit = New Unit(100.0R, UnitType.Pixel)
            list.Width = listWidth
            ctrl.ID = "ddlHostedExpirationYear"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-left: 20px;")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Assembles the expiration group: the label, then the month and year lists inside an
        ''' info-input div opened by the literal here. The markup after the year list comes from the
        ''' string resource, so the divs opened here are closed there.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivExpirationCard() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divExpirationCard = ctrl
            ctrl.ID = "divExpirationCard"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
            ctrl.ClientIDMode = ClientIDMode.Static
            Dim expLabel As HtmlGenericControl
            Dim monthList, yearList As DropDownList
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            expLabel = Me.__BuildControldivCardExpLabel()
            parser.AddParsedSubObject(expLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & "                                            <div style=""width: 100%;"">" & vbCrLf & "                                                "))
            monthList = Me.__BuildControlddlHostedExpirationMonth()
            parser.AddParsedSubObject(monthList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
            yearList = Me.__BuildControlddlHostedExpirationYear()
            parser.AddParsedSubObject(yearList)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(57001, 311, True))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Label div for the cardholder name, holding only the required-field star; written as
        ''' Controls(9) of divInfoCard.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivNameCard() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divNameCard = ctrl
            ctrl.ID = "divNameCard"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
            ctrl.ClientIDMode = ClientIDMode.Static
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("<span id=""Span3"" class=""Require"">* </span>"))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Plain HTML text input whose Name and static ID are both NameOnAccount, so the posted
        ''' form key, the rendered id and the string passed to checkInputBlur all agree.
        ''' Autocomplete off stops the browser offering saved values.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlNameOnAccount() As HtmlInputText
            Dim result As HtmlInputText
            Dim ctrl As HtmlInputText = New HtmlInputText()
            NameOnAccount = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "hosted-control")
            ctrl.ID = "NameOnAccount"
            ctrl.Name = "NameOnAccount"
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "checkInputBlur('NameOnAccount')")
            ctrl.ClientIDMode = ClientIDMode.Static
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Star span for the billing address. Unlike the inline stars in the expiration and name
        ''' labels, it is a server control with its own static id, so it can be addressed on its
        ''' own.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlstarStreet() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
            starStreet = ctrl
            ctrl.ID = "starStreet"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Require")
            ctrl.ClientIDMode = ClientIDMode.Static
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("*"))
            result = ctrl
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivBillingAddress() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divBillingAddress = ctrl
            ctrl.ID = "divBillingAddress"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
            Dim star As HtmlGenericControl = Me.__BuildControlstarStreet()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(star)
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Server TextBox, so its text posts back and is read through the Text property; a width of
        ''' 100% fills the info-input div. The onblur handler passes the literal 'txtCardBilling',
        ''' which matches the rendered id only while the client id stays equal to the ID.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtCardBilling() As TextBox
            Dim result As TextBox
            Dim ctrl As TextBox = New TextBox()
            txtCardBilling = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "txtCardBilling"
            ctrl.CssClass = "hosted-control"
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100%")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "checkInputBlur('txtCardBilling')")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Wraps the address label and text box, then writes an error span whose id embeds the
        ''' field ID txtCardBilling; renaming the box means changing that span id as well to keep
        ''' the pairing.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivBilling() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divBilling = ctrl
            ctrl.ID = "divBilling"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
            ctrl.ClientIDMode = ClientIDMode.Static
            Dim addressLabel As HtmlGenericControl
            Dim billingBox As TextBox
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            addressLabel = Me.__BuildControldivBillingAddress()
            parser.AddParsedSubObject(addressLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & "                                            " & vbCrLf & "                                            "))
            billingBox = Me.__BuildControltxtCardBilling()
            parser.AddParsedSubObject(billingBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                        </div>" & vbCrLf & "                                        <span class=""text-danger"" id=""fullsteam-hosted-txtCardBilling-error""></span>" & vbCrLf & "                                    "))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Star span for the postal code, built like starStreet with its own static id.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlstarZip() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
            starZip = ctrl
            ctrl.ID = "starZip"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Require")
            ctrl.ClientIDMode = ClientIDMode.Static
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("*"))
            result = ctrl
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivZipPostal() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divZipPostal = ctrl
            ctrl.ID = "divZipPostal"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
            Dim star As HtmlGenericControl = Me.__BuildControlstarZip()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(star)
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Server TextBox for the postal code, fixed at 100px wide; its onblur passes the literal
        ''' 'Zip', which relies on the rendered id staying equal to the ID.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlZip() As TextBox
            Dim result As TextBox
            Dim ctrl As TextBox = New TextBox()
            Zip = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Zip"
            ctrl.CssClass = "hosted-control"
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 100px")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "checkInputBlur('Zip')")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Postal group: label, text box inside an info-input div, then an error span whose id
        ''' embeds the field ID Zip.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivPostal() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divPostal = ctrl
            ctrl.ID = "divPostal"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
            ctrl.ClientIDMode = ClientIDMode.Static
            Dim zipLabel As HtmlGenericControl
            Dim zipBox As TextBox
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            zipLabel = Me.__BuildControldivZipPostal()
            parser.AddParsedSubObject(zipLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & "                                            "))
            zipBox = Me.__BuildControlZip()
            parser.AddParsedSubObject(zipBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            " & vbCrLf & "                                        </div>" & vbCrLf & "                                        <span class=""text-danger"" id=""fullsteam-hosted-Zip-error""></span>" & vbCrLf & vbCrLf & "                                    "))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Label div with no children; it carries no text of its own here.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivCountryLabel() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divCountryLabel = ctrl
            ctrl.ID = "divCountryLabel"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Country list built with no items and AutoPostBack left at its default, so a change of
        ''' country posts nothing until the form is submitted.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlddlCountry() As DropDownList
            Dim result As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            ddlCountry = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ddlCountry"
            ctrl.CssClass = "hosted-control"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 200px")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Message span placed under the country list in divCountry; its static id lets script find
        ''' it by the literal id lbMessage.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllbMessage() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("span")
            lbMessage = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "text-danger")
            ctrl.ID = "lbMessage"
            ctrl.ClientIDMode = ClientIDMode.Static
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Country group: label, the country list inside an info-input div, then lbMessage; written
        ''' as Controls(13) of divInfoCard.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivCountry() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divCountry = ctrl
            ctrl.ID = "divCountry"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
            ctrl.ClientIDMode = ClientIDMode.Static
            Dim countryLabel As HtmlGenericControl
            Dim countryList As DropDownList
            Dim messageSpan As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            countryLabel = Me.__BuildControldivCountryLabel()
            parser.AddParsedSubObject(countryLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & "                                            "))
            countryList = Me.__BuildControlddlCountry()
            parser.AddParsedSubObject(countryList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            " & vbCrLf & "                                        </div>" & vbCrLf & "                                        "))
            messageSpan = Me.__BuildControllbMessage()
            parser.AddParsedSubObject(messageSpan)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Label div that holds only whitespace at build time.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivSaveAsLabel() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divSaveAsLabel = ctrl
            ctrl.ID = "divSaveAsLabel"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-label")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Save-as list, empty at build time; entries must be added before render for it to offer
        ''' choices.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlddlSaveAs() As DropDownList
            Dim result As DropDownList
            Dim ctrl As DropDownList = New DropDownList()
            ddlSaveAs = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ddlSaveAs"
            ctrl.CssClass = "hosted-control save-as-dropdown"
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Server CheckBox with a static id; its checked state posts back with the form.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlchkSetDefault() As CheckBox
            Dim result As CheckBox
            Dim ctrl As CheckBox = New CheckBox()
            chkSetDefault = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "chkSetDefault"
            ctrl.ClientIDMode = ClientIDMode.Static
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Opens a div around the checkbox in a literal; the closing markup after the checkbox
        ''' comes from the string resource.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivSetDefault() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divSetDefault = ctrl
            ctrl.ID = "divSetDefault"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "set-default")
            Dim defaultCheck As CheckBox
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            <div style=""margin-right: 8px !important;"">" & vbCrLf & "                                                "))
            defaultCheck = Me.__BuildControlchkSetDefault()
            parser.AddParsedSubObject(defaultCheck)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(57312, 399, True))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Save-as group: label, list inside an info-input div, then the set-default block; written
        ''' as Controls(14) of divInfoCard.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivSaveAsAndDefault() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divSaveAsAndDefault = ctrl
            ctrl.ID = "divSaveAsAndDefault"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group save-as-default")
            ctrl.ClientIDMode = ClientIDMode.Static
            Dim saveAsLabel As HtmlGenericControl
            Dim saveAsList As DropDownList
            Dim setDefaultDiv As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                        "))
            saveAsLabel = Me.__BuildControldivSaveAsLabel()
            parser.AddParsedSubObject(saveAsLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & "                                            "))
            saveAsList = Me.__BuildControlddlSaveAs()
            parser.AddParsedSubObject(saveAsList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </div>" & vbCrLf & "                                        "))
            setDefaultDiv = Me.__BuildControldivSetDefault()
            parser.AddParsedSubObject(setDefaultDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "                                    "))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Bold CAPTCHA label floated left, the first child of the CAPTCHA group.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivapcha() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divapcha = ctrl
            ctrl.ID = "divapcha"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: left; font-weight: bold")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("CAPTCHA: "))
            result = ctrl
            Return result
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivapcha2() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divapcha2 = ctrl
            ctrl.ID = "divapcha2"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: left; margin-left: 5px")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("This question is to prevent automated spam submissions."))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' No field holds this group; it is reached only as Controls(15) of divInfoCard. Its render
        ''' delegate writes the two text divs and then the g-recaptcha div.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "info-group")
            ctrl.ClientIDMode = ClientIDMode.Static
            Dim captchaLabel As HtmlGenericControl = Me.__BuildControldivapcha()
            Dim captchaNote As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(captchaLabel)
            captchaNote = Me.__BuildControldivapcha2()
            parser.AddParsedSubObject(captchaNote)
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control5))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' The g-recaptcha div gets its site key from Utils.GetDataSiteKey and names three
        ''' callbacks; each name must match a function the page script defines, or the widget has
        ''' nothing to call on success, expiry or error.
        ''' </summary>
        Private Sub __Render__control5(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "                                        " & vbCrLf & "                                        ")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "                                        ")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & vbCrLf & vbCrLf & "                                        <div class=""g-recaptcha"" data-sitekey=""")
            __w.Write(Global.Utils.GetDataSiteKey())
            __w.Write(""" data-callback=""onCaptchaSuccess"" data-expired-callback=""onCaptchaExpired"" data-error-callback=""onCaptchaError""></div>" & vbCrLf & "                                    ")
        End Sub

        ''' <summary>
        ''' Children are added in the fixed order that __RenderdivInfoCard reads by index: 0 to 4
        ''' the hidden fields hdCustCode, hdCustomerID, hdType, hdtoken and hdAccthistKey; 5
        ''' card-number label; 6 card-number div; 7 card image; 8 expiration group; 9 name label; 10
        ''' name input; 11 billing; 12 postal; 13 country; 14 save-as group; 15 CAPTCHA group.
        ''' Adding or moving a child here shifts every later index.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivInfoCard() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divInfoCard = ctrl
            ctrl.ID = "divInfoCard"
            ctrl.ClientIDMode = ClientIDMode.Static
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "clear: both; width: 98%; padding-top: 10px; padding-left: 10px; text-align: left;")
            Dim custCodeHidden As HtmlInputHidden = Me.__BuildControlhdCustCode()
            Dim nameCardDiv As HtmlGenericControl
            Dim nameInput As HtmlInputText
            Dim billingDiv, postalDiv, countryDiv, saveAsDiv, captchaDiv As HtmlGenericControl
            Dim customerIdHidden, typeHidden, tokenHidden, accthistKeyHidden As HtmlInputHidden
            Dim cardNumberLabel, cardNumberDiv As HtmlGenericControl
            Dim cardImg As HtmlImage
            Dim expirationDiv As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(custCodeHidden)
            customerIdHidden = Me.__BuildControlhdCustomerID()
            parser.AddParsedSubObject(customerIdHidden)
            typeHidden = Me.__BuildControlhdType()
            parser.AddParsedSubObject(typeHidden)
            tokenHidden = Me.__BuildControlhdtoken()
            parser.AddParsedSubObject(tokenHidden)
            accthistKeyHidden = Me.__BuildControlhdAccthistKey()
            parser.AddParsedSubObject(accthistKeyHidden)
            cardNumberLabel = Me.__BuildControldivCardNumber()
            parser.AddParsedSubObject(cardNumberLabel)
            cardNumberDiv = Me.__BuildControltxtCardNumber()
            parser.AddParsedSubObject(cardNumberDiv)
            cardImg = Me.__BuildControlcardImage()
            parser.AddParsedSubObject(cardImg)
            expirationDiv = Me.__BuildControldivExpirationCard()
            parser.AddParsedSubObject(expirationDiv)
            nameCardDiv = Me.__BuildControldivNameCard()
            parser.AddParsedSubObject(nameCardDiv)
            nameInput = Me.__BuildControlNameOnAccount()
            parser.AddParsedSubObject(nameInput)
            billingDiv = Me.__BuildControldivBilling()
            parser.AddParsedSubObject(billingDiv)
            postalDiv = Me.__BuildControldivPostal()
            parser.AddParsedSubObject(postalDiv)
            countryDiv = Me.__BuildControldivCountry()
            parser.AddParsedSubObject(countryDiv)
            saveAsDiv = Me.__BuildControldivSaveAsAndDefault()
            parser.AddParsedSubObject(saveAsDiv)
            captchaDiv = Me.__BuildControl__control5()
            parser.AddParsedSubObject(captchaDiv)
            ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderdivInfoCard))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Writes each child in order with layout markup between them, wrapping some children in
        ''' groups that exist only as literal HTML. The CAPTCHA group is the only child written
        ''' under a condition, so it is always built but not always sent.
        ''' </summary>
        Private Sub __RenderdivInfoCard(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & "                                    " & vbCrLf & "                                    ")
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "                                    ")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "                                    ")
            parameterContainer.Controls(2).RenderControl(__w)
            __w.Write(vbCrLf & "                                    ")
            parameterContainer.Controls(3).RenderControl(__w)
            __w.Write(vbCrLf & "                                    ")
            parameterContainer.Controls(4).RenderControl(__w)
            ' The markup between the hidden fields and the card-number label is read from the
            ' string resource. The literal written after Controls(7) closes three divs, two of
            ' which are opened just before Controls(6).
            Me.WriteUTF8ResourceString(__w, 57711, 865, True)
            parameterContainer.Controls(5).RenderControl(__w)
            ' The card-number div and icon share a position: relative wrapper, which anchors the
            ' icon's absolute offsets of top 8px and left 5px.
            __w.Write(vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & "                                            <div style=""position: relative;"">" & vbCrLf & "                                                ")
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & "                                                ")
            parameterContainer.Controls(7).RenderControl(__w)
            __w.Write(vbCrLf & "                                            </div>" & vbCrLf & vbCrLf & "                                        </div>" & vbCrLf & "                                    </div>" & vbCrLf & "                                    ")
            parameterContainer.Controls(8).RenderControl(__w)
            ' The name label and input sit in a group div written as literal HTML, not a server
            ' control, so divNameOnCard has no field in server code.
            __w.Write(vbCrLf & "                                    " & vbCrLf & "                                    <div id=""divNameOnCard"" class=""info-group"">" & vbCrLf & "                                        ")
            parameterContainer.Controls(9).RenderControl(__w)
            __w.Write(vbCrLf & "                                        <div class=""info-input"">" & vbCrLf & vbCrLf & "                                            ")
            parameterContainer.Controls(10).RenderControl(__w)
            __w.Write(vbCrLf & vbCrLf & "                                        </div>" & vbCrLf & "                                        <span class=""text-danger"" id=""fullsteam-hosted-NameOnAccount-error""></span>" & vbCrLf & "                                    </div>" & vbCrLf & "                                    ")
            parameterContainer.Controls(11).RenderControl(__w)
            __w.Write(vbCrLf & vbCrLf & vbCrLf & vbCrLf & "                                    ")
            parameterContainer.Controls(12).RenderControl(__w)
            __w.Write(vbCrLf & "                                    ")
            parameterContainer.Controls(13).RenderControl(__w)
            __w.Write(vbCrLf & "                                    ")
            parameterContainer.Controls(14).RenderControl(__w)
            __w.Write(vbCrLf & "                                    ")
            ' Both conditions must hold: with the CAPTCHA enabled but isShowCaptcha.Value "0" or
            ' empty, Controls(15) is skipped and no widget appears. And does not short-circuit, so
            ' IsCaptchaEnabled is called and the Value comparison is made on every render.
            If Global.Utils.IsCaptchaEnabled() And isShowCaptcha.Value = "1" Then
                parameterContainer.Controls(15).RenderControl(__w)
                __w.Write(vbCrLf & "                                    ")
            End If
            ' A 10px clearing spacer closes the info card so the floated content above does not
            ' overlap what follows.
            __w.Write(vbCrLf & "                                    <div style=""width: 100%; height: 10px; clear: both;"">&nbsp;</div>" & vbCrLf & "                                ")
        End Sub

        ''' <summary>
        ''' Shows the text "Processing..."; its static id lets the page script find it by the
        ''' literal id loading.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlloading() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            loading = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "loading")
            ctrl.ID = "loading"
            ctrl.ClientIDMode = ClientIDMode.Static
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("Processing..."))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' OnClientClick returns the script's result, so a false return stops the browser from
        ''' submitting and no postback happens, while true lets the postback reach the server. The
        ''' page script also writes this button's ClientID when enabling or disabling it around the
        ''' CAPTCHA.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnSubmit() As Button
            Dim result As Button
            Dim ctrl As Button = New Button()
            btnSubmit = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.Text = "Save"
            ctrl.ID = "btnSubmit"
            ctrl.OnClientClick = "return showLoadingAndCheckValid();"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "btn btn-primary")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Cancel runs CloseWindow() without a return, so once that script finishes the button
        ''' still submits the form as a normal postback, unless the script stops it or the window
        ''' closes first.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlButton1() As Button
            Dim result As Button
            Dim ctrl As Button = New Button()
            Button1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.Text = "Cancel"
            ctrl.ID = "Button1"
            ctrl.OnClientClick = "CloseWindow();"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "btn btn-secondary")
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Empty div at the end of the fieldset, keeping the default client id mode.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllbVersion() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            lbVersion = ctrl
            ctrl.ID = "lbVersion"
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Lays out the fieldset in reading order: logo, legend, trip and contact lines, the info
        ''' card, the loading note, the Save and Cancel buttons, then the version div. It has no
        ''' render delegate, so the framework renders its literals and controls in the order they
        ''' were added.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivCreateCC() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divCreateCC = ctrl
            ctrl.ID = "divCreateCC"
            ctrl.ClientIDMode = ClientIDMode.Static
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "clear: both; width: 100%; margin-top: 10px; text-align: left;")
            Dim logoImage As HtmlImage
            Dim legendDiv, tripIdDiv, contactNameDiv, infoCardDiv, loadingDiv As HtmlGenericControl
            Dim submitButton, cancelButton As Button
            Dim versionDiv As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <fieldset style=""border: hidden; margin-left: 15px; margin-top: 0px"">" & vbCrLf & "                            <div class=""logo-container"">" & vbCrLf & "                                "))
            logoImage = Me.__BuildControlcompanyLogo()
            parser.AddParsedSubObject(logoImage)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf & "                            <div class=""flex-container"">" & vbCrLf & "                                <div class=""legend-container"">" & vbCrLf & "                                    "))
            legendDiv = Me.__BuildControllegendCardType()
            parser.AddParsedSubObject(legendDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                </div>" & vbCrLf & "                                <div style=""clear: both; margin-top: 10px; width: 100%; float: right; padding-right: 35px"">" & vbCrLf & "                                    "))
            tripIdDiv = Me.__BuildControldivTripID()
            parser.AddParsedSubObject(tripIdDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            contactNameDiv = Me.__BuildControldivContactName()
            parser.AddParsedSubObject(contactNameDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </div>" & vbCrLf & "                            </div>" & vbCrLf & vbCrLf & vbCrLf & "                            <div style=""clear: both; width: 100%; text-align: left;"">" & vbCrLf & "                                "))
            infoCardDiv = Me.__BuildControldivInfoCard()
            parser.AddParsedSubObject(infoCardDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                            </div>" & vbCrLf & "                            "))
            loadingDiv = Me.__BuildControlloading()
            parser.AddParsedSubObject(loadingDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            <div class=""button-container"" style=""padding-bottom: 15px"">" & vbCrLf & "                                "))
            submitButton = Me.__BuildControlbtnSubmit()
            parser.AddParsedSubObject(submitButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                " & vbCrLf & "                                "))
            cancelButton = Me.__BuildControlButton1()
            parser.AddParsedSubObject(cancelButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf & "                            " & vbCrLf & "                            "))
            versionDiv = Me.__BuildControllbVersion()
            parser.AddParsedSubObject(versionDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </fieldset>" & vbCrLf & "                    "))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' The page's form: every input inside it, server control or literal, posts with a submit.
        ''' The hidden fields come first, then divCreateCC with all visible fields and both buttons.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhostedPaymentAccountIdform() As HtmlForm
            Dim result As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            hostedPaymentAccountIdform = ctrl
            ctrl.ID = "hostedPaymentAccountIdform"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%;")
            Dim paymethodSelectedHidden, paymentNameHidden, webTypeHidden, showCaptchaHidden, cardTypeHidden, tripIdHidden, languageHidden, isCAHidden As HtmlInputHidden
            Dim createCCDiv As HtmlGenericControl
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div>" & vbCrLf & "                    "))
            paymethodSelectedHidden = Me.__BuildControlhdPaymethodSelected()
            parser.AddParsedSubObject(paymethodSelectedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            paymentNameHidden = Me.__BuildControlhdPaymentName()
            parser.AddParsedSubObject(paymentNameHidden)
            ' HostedPaymentsAccountId is a literal input, not a server control, so no field refers
            ' to it; its posted value can be read only from the request's form collection by that
            ' name.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <input type=""hidden"" id=""HostedPaymentsAccountId"" name=""HostedPaymentsAccountId"" />" & vbCrLf & "                    "))
            webTypeHidden = Me.__BuildControlisWebType()
            parser.AddParsedSubObject(webTypeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            showCaptchaHidden = Me.__BuildControlisShowCaptcha()
            parser.AddParsedSubObject(showCaptchaHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            cardTypeHidden = Me.__BuildControlhdCardType()
            parser.AddParsedSubObject(cardTypeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            tripIdHidden = Me.__BuildControlhdTripID()
            parser.AddParsedSubObject(tripIdHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            languageHidden = Me.__BuildControlhdLanguage()
            parser.AddParsedSubObject(languageHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            isCAHidden = Me.__BuildControlhdIsCA()
            parser.AddParsedSubObject(isCAHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            createCCDiv = Me.__BuildControldivCreateCC()
            parser.AddParsedSubObject(createCCDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                </div>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "            "))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Bordered container holding the language switch and then the form; the switch markup sits
        ''' outside the form element, so nothing in it posts with a submit.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivcontain() As HtmlGenericControl
            Dim result As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
            divcontain = ctrl
            ctrl.ID = "divcontain"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; border: 1px solid black;")
            Dim langSwitchDiv As HtmlGenericControl
            Dim paymentForm As HtmlForm
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            langSwitchDiv = Me.__BuildControllangswitchcontainer()
            parser.AddParsedSubObject(langSwitchDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            paymentForm = Me.__BuildControlhostedPaymentAccountIdform()
            parser.AddParsedSubObject(paymentForm)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            result = ctrl
            Return result
        End Function

        ''' <summary>
        ''' Adds the top-level children in the order head (0), success message (1), container (2),
        ''' which are the indexes __Render__control1 uses.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As updatecc_aspx)
            __ctrl.Title = "GroundPay"
            ' Culture is initialized before any builder runs, so a culture set in an
            ' InitializeCulture override is already current while controls and resource text are
            ' created.
            Me.InitializeCulture()
            Dim headControl As HtmlHead = Me.__BuildControlHead1()
            Dim successDiv, containDiv As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(headControl)
            successDiv = Me.__BuildControldivSuccessMessage()
            parser.AddParsedSubObject(successDiv)
            containDiv = Me.__BuildControldivcontain()
            parser.AddParsedSubObject(containDiv)
            ' From here on the page renders through __Render__control1 instead of writing its
            ' children in sequence.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the doctype and html element around the three top-level children, then the page
        ''' script. That script is assembled from resource blocks and literals with
        ''' btnSubmit.ClientID and hdLanguage.ClientID spliced in, so one script statement can begin
        ''' in one write and end in another.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
            parameterContainer.Controls(0).RenderControl(__w)
            __w.Write(vbCrLf & "<body>" & vbCrLf & "    <div class=""container"">" & vbCrLf & "        " & vbCrLf & "        ")
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write(vbCrLf & "        ")
            parameterContainer.Controls(2).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 58576, 399, True)
            ' These writes disable the submit button and give it the disabled class; they complete
            ' statements begun in the resource block just written.
            __w.Write(btnSubmit.ClientID)
            __w.Write("').disabled = true;" & vbCrLf & "                document.getElementById('")
            __w.Write(btnSubmit.ClientID)
            __w.Write("').className = ""btn btn-primary disabled""" & vbCrLf & "            }" & vbCrLf & "            var languageTag = $('#")
            ' hdLanguage's client id completes the jQuery selector $('#…') opened by the literal
            ' just before.
            __w.Write(hdLanguage.ClientID)
            Me.WriteUTF8ResourceString(__w, 58975, 4327, False)
            ' This function body ends by enabling the button and restoring the plain btn-primary
            ' class, the reverse of the disabled state set above.
            __w.Write(btnSubmit.ClientID)
            __w.Write("').disabled = false;" & vbCrLf & "            document.getElementById('")
            __w.Write(btnSubmit.ClientID)
            ' onCaptchaExpired puts the button back into the disabled state, so after a solved
            ' CAPTCHA times out it has to be solved again before Save can be used.
            __w.Write("').className = ""btn btn-primary""" & vbCrLf & "        }" & vbCrLf & "        function onCaptchaExpired() {" & vbCrLf & "            document.getElementById('")
            __w.Write(btnSubmit.ClientID)
            __w.Write("').disabled = true;" & vbCrLf & "            document.getElementById('")
            __w.Write(btnSubmit.ClientID)
            ' onCaptchaError enables the button rather than disabling it, so a widget error leaves
            ' Save clickable.
            __w.Write("').className = ""btn btn-primary disabled""" & vbCrLf & "        }" & vbCrLf & "        function onCaptchaError() {" & vbCrLf & "            document.getElementById('")
            __w.Write(btnSubmit.ClientID)
            __w.Write("').disabled = false;" & vbCrLf & "            document.getElementById('")
            __w.Write(btnSubmit.ClientID)
            ' switchLanguage starts by finding hdLanguage by its client id; the rest of its body
            ' and the closing page markup come from the final resource block.
            __w.Write("').className = ""btn btn-primary""" & vbCrLf & "        }" & vbCrLf & "        function switchLanguage(langCode) {" & vbCrLf & "            var hdLang = document.getElementById('")
            __w.Write(hdLanguage.ClientID)
            Me.WriteUTF8ResourceString(__w, 63302, 285, True)
        End Sub

        ''' <summary>
        ''' Order matters here: the resource pointer is set before the tree is built because the
        ''' builders call CreateResourceBasedLiteralControl, which reads from it; file dependencies
        ''' are registered next, and request validation is switched on last.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput turns on request validation for this request: form, query string and
            ' cookie values are checked when first read, and input that looks like markup raises
            ' HttpRequestValidationException.
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed number that identifies this page type; the framework uses it when
        ''' building and checking this page's view state.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Dim hash As Integer = -2141817161
            Return hash
        End Function

        ''' <summary>
        ''' Passes the request straight to the base page's processing.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
