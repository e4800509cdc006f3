' Shows the outcome of a payment-method request carried in an encrypted "result" query value. On
' first load, Result_Load decrypts the value with one of two schemes and splits it into a customer
' code and a status number. It then looks up the customer's logo and connection string. It
' encrypts the data again with an "[$]OK" suffix into hdParamOK and picks a language tag for
' hdLanguage. The status number then selects the message, and GetText can translate it only after
' hdLanguage has been set. Any exception ends in the English expired message.
Imports System.Configuration
Imports System.Web

''' <summary>
''' Code-behind for the page; the derived result_aspx class creates the controls declared below and
''' assigns them to these fields before Load runs.
''' </summary>
Public Class Result
    Inherits StringResourcePage
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents hdLanguage As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents companyLogo As Global.System.Web.UI.HtmlControls.HtmlImage
    Protected WithEvents hdParamOK As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents lblMessage As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents btnOK As Global.System.Web.UI.WebControls.Button
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Typed access to the current request's profile and application object.
    ''' </summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    Private Shared ReadOnly Log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    ''' <summary>
    ''' All work happens on the first request only; a postback runs none of this.
    ''' </summary>
    Private Sub Result_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            If Not IsPostBack Then
                Dim nResultCode As Integer = 0
                Dim bIsLevel2 As Boolean = False
                Dim connectionString As String = ""
                ' Without a "result" value, connectionString stays empty and nResultCode stays 0,
                ' so the last block below shows "This request has expired." in English.
                If Request.QueryString("result") IsNot Nothing Then
                    Dim sParam As String = Request.QueryString("result")
                    Dim sParamData As String = ""
                    ' A "102_" prefix marks the level-2 format, which is decrypted with the AES
                    ' routine, and bIsLevel2 makes the reply use the same format; any other value
                    ' goes through ProjectTools.Decrypt.
                    If Not String.IsNullOrEmpty(sParam) AndAlso sParam.StartsWith("102_") Then
                        sParamData = ProjectTools.DecryptParamsDataByAESZR(sParam, "", True)
                        bIsLevel2 = True
                    Else
                        sParamData = ProjectTools.Decrypt(Request.QueryString("result"), False)
                    End If
                    ' Fields are separated by "[!]". For "C123[!]4" the customer code is "C123"
                    ' and nResultCode becomes 4, which shows the updated message. With no
                    ' separator, nResultCode stays 0 and the message is the expired one. A
                    ' non-numeric second field makes Convert.ToInt32 throw, which also ends in the
                    ' expired message.
                    Dim parametres() As String = Split(sParamData, "[!]")
                    Dim sCustCode As String = parametres(0)
                    If parametres.Length > 1 Then
                        nResultCode = Convert.ToInt32(parametres(1))
                    End If
                    Dim sUrlLogo As String = Functions.GetILiveryWebServiceURL(sCustCode, ConfigurationManager.ConnectionStrings("sqlConnectionStringELROLIA").ConnectionString)
                    ' An empty or Nothing URL fails the > "" test, so the default logo from the
                    ' markup stays.
                    If sUrlLogo > "" Then
                        ' The whole URL is lowercased and "service.svc" removed, so
                        ' ".../ws/Service.svc" becomes ".../ws/CompanyLogos/companyLogoL.jpg".
                        sUrlLogo = sUrlLogo.ToLower.Replace("service.svc", "") & "CompanyLogos/companyLogoL.jpg"
                        companyLogo.Src = sUrlLogo
                    End If

                    ' hdParamOK carries the decrypted data plus "[$]OK", encrypted again; for
                    ' level-2 requests the next line replaces it with the AES-256 form and the
                    ' "102_" prefix, matching the incoming scheme.
                    hdParamOK.Value = ProjectTools.Encrypt(sParamData & "[$]OK", False)
                    If bIsLevel2 Then
                        hdParamOK.Value = "102_" & ProjectTools.EncryptParamsDataByAES256(sParamData & "[$]OK", "", True)
                    End If
                    ' This connection string decides the language rules here and which message
                    ' block runs below.
                    connectionString = Functions.GetConnectStringByCustCode(sCustCode)
                    Dim bIsElmeRenCA As Boolean = Functions.IsElmeRenCA(connectionString)
                    Dim selectedLanguageTag As HttpCookie = Request.Cookies("selectedLanguageTag")
                    ' When IsElmeRenCA is True, a non-empty selectedLanguageTag cookie is used
                    ' verbatim, otherwise GetLanguageTag picks from the browser; for every other
                    ' customer the tag is "en-US".
                    If bIsElmeRenCA Then

                        If selectedLanguageTag IsNot Nothing AndAlso Not String.IsNullOrEmpty(selectedLanguageTag.Value) Then
                            hdLanguage.Value = selectedLanguageTag.Value

                        Else

                            hdLanguage.Value = GetLanguageTag(connectionString)
                        End If
                    Else
                        hdLanguage.Value = "en-US"
                    End If

                End If
                ' Three blocks share the same status codes: English when IsElmeRenCA is False,
                ' English or French through GetText when it is True, and English when no
                ' connection string was found. Code 3 also switches the message to a grey class,
                ' and any code outside 1 to 7, including 0, means expired.
                If connectionString > "" Then
                    If Not Functions.IsElmeRenCA(connectionString) Then
                        Select Case nResultCode
                            Case 1
                                lblMessage.InnerText = "Your payment method has been successfully added."
                            Case 2
                                lblMessage.InnerText = "Payment method already added."
                            Case 3
                                lblMessage.InnerText = "This request has been cancelled."
                                lblMessage.Attributes.Add("class", "text-lg text-gray-500")
                            Case 4
                                lblMessage.InnerText = "Your payment method has been successfully updated."
                            Case 5
                                lblMessage.InnerText = "Your Credit Card has been charged successfully."
                            Case 6
                                lblMessage.InnerText = "Credit Card already added."
                            Case 7
                                lblMessage.InnerText = "Unable to process at this time. Please try again later."
                            Case Else
                                lblMessage.InnerText = "This request has expired."
                        End Select

                    Else
                        ' GetText reads hdLanguage, so French appears only when the tag chosen
                        ' above is exactly "fr-CA".
                        Select Case nResultCode
                            Case 1
                                lblMessage.InnerText = GetText("Your payment method has been successfully added.", "Votre moyen de paiement a été ajouté avec succès.")
                            Case 2
                                lblMessage.InnerText = GetText("Payment method already added.", "Moyen de paiement déjà ajouté.")
                            Case 3
                                lblMessage.InnerText = GetText("This request has been cancelled.", "Cette demande a été annulée.")
                                lblMessage.Attributes.Add("class", "text-lg text-gray-500")
                            Case 4
                                lblMessage.InnerText = GetText("Your payment method has been successfully updated.", "Votre moyen de paiement a été mis à jour avec succès.")
                            Case 5
                                lblMessage.InnerText = GetText("Your Credit Card has been charged successfully.", "Votre carte de crédit a été débitée avec succès.")
                            Case 6
                                lblMessage.InnerText = GetText("Credit Card already added.", "Carte de crédit déjà ajoutée.")
                            Case 7
                                lblMessage.InnerText = GetText("Unable to process at this time. Please try again later.", "Impossible de traiter votre demande pour le moment. Veuillez réessayer plus tard.")
                            Case Else
                                lblMessage.InnerText = GetText("This request has expired.", "Cette demande a expiré.")
                        End Select
                    End If
                Else
                    Select Case nResultCode
                        Case 1
                            lblMessage.InnerText = "Your payment method has been successfully added."
                        Case 2
                            lblMessage.InnerText = "Payment method already added."
                        Case 3
                            lblMessage.InnerText = "This request has been cancelled."
                            lblMessage.Attributes.Add("class", "text-lg text-gray-500")
                        Case 4
                            lblMessage.InnerText = "Your payment method has been successfully updated."
                        Case 5
                            lblMessage.InnerText = "Your Credit Card has been charged successfully."
                        Case 6
                            lblMessage.InnerText = "Credit Card already added."
                        Case 7
                            lblMessage.InnerText = "Unable to process at this time. Please try again later."
                        Case Else
                            lblMessage.InnerText = "This request has expired."
                    End Select

                End If
            End If

        Catch ex As Exception
            ' Any exception raised above, for example from Convert.ToInt32 or from request
            ' validation of the query string, is logged and replaces the message with the English
            ' expired text; the logo and hidden fields may already be partly set.
            Log.Error(ex)
            lblMessage.InnerText = "This request has expired."

        End Try
    End Sub
    ''' <summary>
    ''' Returns "fr-CA" only when IsElmeRenCA is True for the given string and the browser's first
    ''' listed language starts with "fr", such as "fr-FR" or "fr"; all other cases return "en-US".
    ''' </summary>
    Function GetLanguageTag(sConnectString As String) As String
        Dim bIsElmeRenCA As Boolean = Functions.IsElmeRenCA(sConnectString)
        If Not bIsElmeRenCA Then
            Return "en-US"
        Else
            If Request.UserLanguages IsNot Nothing AndAlso Request.UserLanguages.Length > 0 Then
                Dim sLanguage As String = Request.UserLanguages(0).ToLower()
                If sLanguage.StartsWith("fr") Then
                    Return "fr-CA"
                ElseIf sLanguage.ToUpper.Equals("en-US") Then
                    Return "en-US"
                End If
            End If
            Return "en-US"
        End If
    End Function
    ''' <summary>
    ''' Picks the French text only for the exact value "fr-CA"; any other value, including an empty
    ''' one, gives English.
    ''' </summary>
    Function GetText(enText As String, frText As String) As String
        If hdLanguage.Value = "fr-CA" Then
            Return frText
        Else
            Return enText
        End If
    End Function
End Class
