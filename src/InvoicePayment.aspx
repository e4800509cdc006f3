<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="InvoicePayment.aspx.vb" Inherits="InvoicePayment" %>


<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
    <meta charset="utf-8" />
    <meta name="viewport" content="width=device-width, initial-scale=1.0" />
    <script src="https://ajax.aspnetcdn.com/ajax/jquery/jquery-3.5.1.min.js"></script>
    
    <script src="<%=GetHostedControlsJavaScriptURL() %>" type="text/javascript"></script>
    
    <link href="Css/LC.css?version=<%=Utils.GetConfigKey("CssVersion", "1.0") %>" rel="stylesheet" type="text/css" />
    <script src="https://www.google.com/recaptcha/api.js" async defer></script>
    <title>Invoice Payment</title>
    <style>
     
    </style>
</head>
<body>
    <div class="container">
        <div id="divMessage" style="color: red; font-size: 14pt; text-align: center; margin-top: 40px; font-weight: bold" runat="server" clientidmode="Static"></div>
        <div id="divSuccessMessage" style="color: green; font-size: 14pt; text-align: center; margin-top: 40px; margin-bottom: -40px; margin-left: -415px; font-weight: bold" runat="server" clientidmode="Static"></div>
        <div id="divcontain" runat="server" style="width: 100%; border: 1px solid black; margin-top: 30px;">
            <form id="hostedPaymentAccountIdform" style="width: 100%;" runat="server">
                <div>
                    <input type="hidden" id="hdPaymethodSelected" runat="server" clientidmode="Static" />
                    <input type="hidden" id="hdPaymentName" runat="server" clientidmode="Static" />
                    <input type="hidden" id="hdAmount" runat="server" clientidmode="static" />
                    <input type="hidden" id="HostedPaymentsAccountId" name="HostedPaymentsAccountId" />
                    <input type="hidden" id="hdType" value="" runat="server" />
                    <input type="hidden" id="hdInvoiceNumReq" runat="server" clientidmode="static" />
                    <input type="hidden" id="hdPayMethod" runat="server" clientidmode="Static" />
                     <input type="hidden" id="isShowCaptcha" runat="server" clientidmode="Static"/>
                    <input type="hidden" id="hdHostedControlsJavaScriptURL" runat="server" clientidmode="Static" />
                    <div id="divInvoiceInfo">
                        <div style="text-align: center; margin-top: 15px;">
                            <asp:Label ID="lblBalanceDue" runat="server">$ 128.00</asp:Label><br />
                            <asp:Label>Balance Due</asp:Label>
                        </div>
                        <div class="invoice-container">
                            <div id="divInvoiceleft">
                                <asp:Label ID="lblInvoiceCode" runat="server"> Invoice: </asp:Label>
                            </div>
                            <div id="divInvoiceright">
                                <asp:Label ID="lblInvoiceDate" runat="server">Invoice Date: </asp:Label><br />
                                <asp:Label ID="LlblInvoiceDueDate" runat="server">Due Date: </asp:Label>

                                <div id="divBillInfo" style="clear: both; width: 80%; padding-top: 10px; padding-left: 10px; text-align: left;" runat="server" clientidmode="Static">

                                    <div id="divCompanyName" class="info-group">
                                        <div id="divCompany" class="info-label billinglabel" runat="server" clientidmode="Static">Company:</div>
                                        <div class="info-input divlabelbillingInfor">

                                            <asp:Label ID="lblCompany" runat="server" type="text" name="lblCompany" autocomplete="off" />
                                        </div>

                                    </div>
                                    <div id="divFirstName" class="info-group">
                                        <div id="divFirstName_container" class="info-label billinglabel" runat="server" clientidmode="Static">First Name:</div>
                                        <div class="info-input divlabelbillingInfor">
                                            <asp:Label ID="lblFirstName" runat="server" type="text" name="lblFirstName" autocomplete="off" />

                                        </div>

                                    </div>
                                    <div id="divLastName" class="info-group">
                                        <div id="divLastName_container" class="info-label billinglabel" runat="server" clientidmode="Static">Last Name:</div>
                                        <div class="info-input divlabelbillingInfor">
                                            <asp:Label ID="lblLastName" runat="server" type="text" name="lblLastName" autocomplete="off" />

                                        </div>

                                    </div>
                                    <div id="divAddress" class="info-group">
                                        <div id="divAddress_container" class="info-label billinglabel" runat="server" clientidmode="Static">Address:</div>
                                        <div class="info-input divlabelbillingInfor">
                                            <asp:Label ID="lblAddress" runat="server" type="text" name="lblAddress" autocomplete="off" />

                                        </div>

                                    </div>
                                    <div id="divCity" class="info-group">
                                        <div id="divCity_container" class="info-label billinglabel" runat="server" clientidmode="Static">City, State, Zip:</div>
                                        <div class="info-input divlabelbillingInfor">
                                            <asp:Label ID="lblCityStateZip" runat="server" type="text" name="lblCityStateZip" autocomplete="off" />

                                        </div>

                                    </div>
                                    <div id="divCountry" class="info-group">
                                        <div id="divCountry_container" class="info-label billinglabel" runat="server" clientidmode="Static">Country:</div>
                                        <div class="info-input divlabelbillingInfor">
                                            <asp:Label ID="lblCountry" runat="server" type="text" name="lblCountry" autocomplete="off" />

                                        </div>

                                    </div>
                                    <div id="divEmail" class="info-group">
                                        <div id="divEmail_container" class="info-label billinglabel" runat="server" clientidmode="Static">Email:</div>
                                        <div class="info-input divlabelbillingInfor">
                                            <asp:Label ID="lblEmail" runat="server" type="text" name="lblEmail" autocomplete="off" />

                                        </div>

                                    </div>


                                </div>

                            </div>

                        </div>

                        <div class="hyphen-line"></div>

                        <div id="divCreateCC" style="clear: both; width: 90%; margin-top: 4%; text-align: left; margin-left: 2%;" runat="server" clientidmode="Static">

                            <legend id="legendCardType" style="color: blue; font-size: 30px; text-align: center;" runat="server" clientidmode="Static">Credit Card Information</legend>
                                <div style="clear: both; width: 100%; text-align: left;">
                                    <div id="divInfoCard" style="clear: both; width: 90%; padding-top: 10px; padding-left: 10px; text-align: left;" runat="server" clientidmode="Static">
                                        <input type="hidden" id="hdTextInformationCardSelect" runat="server" clientidmode="Static" />
                                        <input type="hidden" id="hdTripID" runat="server" clientidmode="Static" />
                                        <input type="hidden" id="hdCustCode" runat="server" clientidmode="Static" />
                                        <input type="hidden" id="hdCustomerID" runat="server" clientidmode="Static" />
                                        <div id="divNumberCard" class="info-group">
                                            <div id="divCardNumber" class="info-label" runat="server" clientidmode="Static">Card number:<span id="Span1" class="Require">* </span></div>
                                            <div class="info-input">
                                            </div>
                                        </div>
                                        <div id="divExpirationCard" class="info-group" runat="server" clientidmode="Static">
                                            <div class="info-label">
                                                Expiration date:
                                                <span id="Span2" class="Require">* </span>
                                            </div>
                                            <div class="info-input">
                                            </div>
                                        </div>
                                        <div id="divCVV" class="info-group" runat="server" clientidmode="Static">
                                            <div class="info-label">
                                                Card CVV:
                                                <span id="Span3" class="Require">* </span>
                                            </div>
                                            <div class="info-input">
                                            </div>
                                        </div>
                                        <div id="divNameOnCard" class="info-group">
                                            <div id="divNameCard" class="info-label" runat="server" clientidmode="Static">Name on card:<span id="Span3" class="Require">* </span></div>
                                            <div class="info-input">

                                                <input type="text" id="NameOnAccount" name="NameOnAccount" class="hosted-control" runat="server" autocomplete="off" onblur="checkInputBlur('NameOnAccount')" />
                                            </div>
                                        </div>


                                        <div id="divBilling" class="info-group" runat="server" clientidmode="Static">
                                            <div class="info-label">Card billing street address:<span id="starStreet" runat="server" class="Require">* </span></div>
                                            <div class="info-input">
                                                
                                                <asp:TextBox ID="txtCardBilling" runat="server" CssClass="hosted-control" autocomplete="off" Style="width: 100%" onblur="checkInputBlur('txtCardBilling')"></asp:TextBox>

                                            </div>
                                            <span class="text-danger" id="fullsteam-hosted-txtCardBilling-error"></span>
                                        </div>
                                        <div id="divPostal" class="info-group" runat="server" clientidmode="Static">
                                            <div class="info-label">Zip/Postal code:<span id="starZip" runat="server" class="Require">* </span></div>
                                            <div class="info-input">
                                                <asp:TextBox ID="Zip" runat="server" CssClass="hosted-control" autocomplete="off" Style="width: 100%" onblur="checkInputBlur('Zip')"></asp:TextBox>

                                            </div>
                                            <span class="text-danger" id="fullsteam-hosted-Zip-error"></span>
                                        </div>
                                        <div id="div1" class="info-group" runat="server" clientidmode="Static">
                                            <div class="info-label">Country:<span id="Span4" runat="server" class="Require">* </span></div>
                                            <div class="info-input">
                                                <asp:DropDownList ID="ddlCountry" runat="server" CssClass="hosted-control" Style="width: 100%"></asp:DropDownList>
                                            </div>
                                            <span id="lblMessage" clientidmode="Static" runat="server" class="text-danger"></span>
                                            
                                        </div>

                                    </div>
                                    <div class="divTotal">
                                        <div class="dotted-line"></div>
                                        <div class="total">
                                            <asp:Label ID="lblTotal" runat="server" />
                                        </div>
                                    </div>

                                </div>
                                <%If Utils.IsCaptchaEnabled() Then %>
                                <div class="info-group" clientidmode="Static" runat="server">
                                    <div class="g-recaptcha" data-sitekey="<%=Utils.GetDataSiteKey() %>" data-callback="onCaptchaSuccess" data-expired-callback="onCaptchaExpired" data-error-callback="onCaptchaError"></div>
                                </div>
                                <%End If %>
                                <div id="loading" class="loading" clientidmode="Static" runat="server">Processing...</div>
                                <div id="divButtonLocation" style="padding-top: 20px; width: 100%;" runat="server">
                                    <div style="float: left; margin-left: 44%">
                                        <asp:Button ID="btnSubmit" runat="server" Text="Submit Payment" OnClientClick="return CheckValid()" Style="height: 35px; width: 149px; font-size: 15px; margin-left: -30px;" class="btn btn-primary" />
                                    </div>

                                </div>
                        </div>

                    </div>
                </div>
            </form>
        </div>
    </div>
    <script type="text/javascript">
        var authenticationKey = '<%=GetAuthenticationKey() %>';
    </script>
    <script>
        function onCaptchaSuccess() {
            document.getElementById('<%=btnSubmit.ClientID %>').disabled = true;
            document.getElementById('<%=btnSubmit.ClientID %>').disabled = false;
            document.getElementById('<%=btnSubmit.ClientID %>').className = "btn btn-primary"
        }
        function onCaptchaExpired() {
            document.getElementById('<%=btnSubmit.ClientID %>').disabled = true;
            document.getElementById('<%=btnSubmit.ClientID %>').className = "btn btn-primary disabled"
        }
        function onCaptchaError() {
            document.getElementById('<%=btnSubmit.ClientID %>').disabled = false;
            document.getElementById('<%=btnSubmit.ClientID %>').className = "btn btn-primary"
        }
    </script>
</body>
</html>
