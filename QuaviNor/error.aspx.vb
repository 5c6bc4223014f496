Public Class _error
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Not String.IsNullOrEmpty(Request.QueryString("url")) Then
            ' Both values come from the query string and are HTML-encoded before they go into the
            ' label markup.
            Label5.Text = "<center> ERROR URL: " & Server.HtmlEncode(Request.QueryString("url").ToUpper) & "</center>"
        End If
        ' Either value may be absent, and its line is then left out.
        If Not String.IsNullOrEmpty(Request.Params("description")) Then
            Label5.Text = Label5.Text & "<center> <BR> Error : " & Server.HtmlEncode(Request.Params("description")) & "</center>"
        End If
    End Sub

End Class
