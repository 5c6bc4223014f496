Imports System.Web.Security

''' <summary>
''' Sign-in stand-in: checks the user and password against the credentials in web.config and
''' returns to the page that sent the user here. It shows the message it is given.
''' </summary>
Public Class login
    Inherits System.Web.UI.Page

    Protected WithEvents Label_message As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextBoxUser As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBoxPassword As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ButtonLogin As Global.System.Web.UI.WebControls.Button

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsPostBack Then
            Label_message.Text = Server.HtmlEncode(Request.QueryString("message"))
        End If
    End Sub

    Private Sub ButtonLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLogin.Click
        If FormsAuthentication.Authenticate(TextBoxUser.Text, TextBoxPassword.Text) Then
            FormsAuthentication.RedirectFromLoginPage(TextBoxUser.Text, False)
        Else
            Label_message.Text = "Invalid user or password."
        End If
    End Sub
End Class
