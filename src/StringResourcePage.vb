' Base of the pages whose compiled classes (src/ASP) write literal markup slices from a string
' resource that the site does not hold: the slices render as nothing, the server controls as usual.
' Like the classes ASP.NET compiles from markup, the pages use session state.
Public Class StringResourcePage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Shadows Function ReadStringResource() As Object
        Return Nothing
    End Function

    Protected Shadows Sub SetStringResourcePointer(ByVal stringResourcePointer As Object, ByVal maxResourceOffset As Integer)
    End Sub

    Protected Shadows Function CreateResourceBasedLiteralControl(ByVal offset As Integer, ByVal size As Integer, ByVal fAsciiOnly As Boolean) As LiteralControl
        Return New LiteralControl()
    End Function

    Protected Shadows Sub WriteUTF8ResourceString(ByVal output As HtmlTextWriter, ByVal offset As Integer, ByVal size As Integer, ByVal fAsciiOnly As Boolean)
    End Sub
End Class
