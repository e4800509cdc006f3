Partial Public Class CreateCC

    '''<summary>
    '''Head1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead

    '''<summary>
    '''divSuccessMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divSuccessMessage As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''langswitchcontainer control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents langswitchcontainer As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hdPaymethodSelected control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdPaymethodSelected As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdPaymentName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdPaymentName As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdPayMethod control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdPayMethod As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdPramOK control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdPramOK As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''isWebType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents isWebType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdCEC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdCEC As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdDefaultZip control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdDefaultZip As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdUseDefaultZip control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdUseDefaultZip As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''isShowCaptcha control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents isShowCaptcha As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdHostedControlsJavaScriptURL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdHostedControlsJavaScriptURL As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdIsCA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdIsCA As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''companyLogo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents companyLogo As Global.System.Web.UI.HtmlControls.HtmlImage

    '''<summary>
    '''divComAddress control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divComAddress As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divComEmail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divComEmail As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divComPhone control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divComPhone As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divCompanyInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divCompanyInfo As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''legendCardType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents legendCardType As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divTripID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divTripID As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divContactName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divContactName As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hdTextInformationCardSelect control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdTextInformationCardSelect As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdTripID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdTripID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdCustCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdCustCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdInvoiceNumReq control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdInvoiceNumReq As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdCustomerID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdCustomerID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdEntityID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdEntityID As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdLcType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdLcType As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdLanguage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdLanguage As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''divCardNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divCardNumber As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divCardExpLabel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divCardExpLabel As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divExpirationCard control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divExpirationCard As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divLabelCVV control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divLabelCVV As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''CVVResponseDescription control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CVVResponseDescription As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divCVV control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divCVV As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divNameCard control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divNameCard As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''NameOnAccount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents NameOnAccount As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''starStreet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents starStreet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divBillingAddress control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divBillingAddress As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtCardBilling control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCardBilling As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''divBilling control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divBilling As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''starZip control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents starZip As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divZipPostal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divZipPostal As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Zip control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Zip As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''AVSResponseDescription control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AVSResponseDescription As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divPostal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divPostal As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divCountryLabel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divCountryLabel As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ddlCountry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlCountry As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''Country control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Country As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lbMessage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbMessage As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divCountry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divCountry As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divSaveAsLabel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divSaveAsLabel As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ddlSaveAs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlSaveAs As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''chkSetDefault control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkSetDefault As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''divSetDefault control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divSetDefault As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divSaveAsAndDefault control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divSaveAsAndDefault As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''chkVirtualCard control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkVirtualCard As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''divVirtualcard control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divVirtualcard As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divapcha control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divapcha As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divapcha2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divapcha2 As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divInfoCard control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divInfoCard As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''loading control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents loading As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''btnSubmit control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnSubmit As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''btnCancel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnCancel As Global.System.Web.UI.HtmlControls.HtmlButton

    '''<summary>
    '''divRRPA control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divRRPA As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''linkbutton control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents linkbutton As Global.System.Web.UI.HtmlControls.HtmlAnchor

    '''<summary>
    '''divTerm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divTerm As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''lbVersion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lbVersion As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''fieldset control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents fieldset As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''divCreateCC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divCreateCC As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hdTerms control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdTerms As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdCompanyInfo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdCompanyInfo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdLogo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdLogo As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdHeader control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdHeader As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hostedPaymentAccountIdform control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hostedPaymentAccountIdform As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''divcontain control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divcontain As Global.System.Web.UI.HtmlControls.HtmlGenericControl
End Class
