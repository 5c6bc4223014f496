' Footer user control that writes the server's current long date and time into a label on each
' page load.
Imports System.Web


Public Class SiteFooter
    Inherits System.Web.UI.UserControl

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        '
        ' CODEGEN: This call is required by the ASP.NET Web Form Designer.
        '
        InitializeComponent()
    End Sub


    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Label_Time_Date.Text = Now.ToLongDateString & " " & Now.ToLongTimeString
        ' Setting expiry to zero minutes makes caches treat the page as stale at once, so the
        ' timestamp is refreshed on each request.
        Response.Expires = 0

    End Sub

End Class
