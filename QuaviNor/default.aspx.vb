' Builds the site's landing page. On every load it greets the user, shows or hides the account
' links according to the signed-in identity, and adds a navigation bar whose entries depend on an
' administrator check. Any runtime error during loading sends the browser to error.aspx with the
' error text and the current address. The sign-out, profile and password links each end the
' request with a redirect, and sign-out first clears the forms-authentication ticket.
Imports System.Web.Security
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient
Imports NavWebControl
Public Class WebFormDefault
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected WithEvents Panel_Top As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents Welcome As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Signout As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents MyProfile As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents ChagePassword As Global.System.Web.UI.WebControls.LinkButton
    Protected WithEvents Panel_Welcome As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents Panel_bot As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents HeaderFooter1 As Global.QuaviNor.SiteFooter
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Panel1 As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents Image1 As Global.System.Web.UI.WebControls.Image
    Protected WithEvents NavBar1 As NavWebControl.NavBar
    Protected WithEvents Form2 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' CType throws InvalidCastException if the context's profile is not a DefaultProfile, so this
    ''' accessor assumes the default profile provider is configured.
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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: この呼び出しは ASP.NET Web フォーム デザイナで必要です。
        'この場所にユーザー コードを配置して初期化を行ってください
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any error in the statements below jumps to Exception_Handler. The Exit Sub before that
        ' label keeps a normal run from falling into the redirect.
        On Error GoTo Exception_Handler
        If Me.User.Identity.IsAuthenticated Then
            'Welcome
            Welcome.Text = "Welcome, " & Me.User.Identity.Name

            'display links if it is not the default user
            If Me.User.Identity.Name.Equals("default@starlink") Then
                MyProfile.Visible = False
                ChagePassword.Visible = False
            Else
                MyProfile.Visible = True
                ChagePassword.Visible = True
            End If

            Signout.Visible = True

            'Send Scroll Message(acount Information)
            Label3.Text = "<marquee scrollamount='3' >" & _
             _global.service.AccountInformation(_global.starlink_user, _global.starlink_password) _
             & "</marquee>"

        Else
            ChagePassword.Visible = False
            MyProfile.Visible = False
            Signout.Visible = False

            Welcome.Text = "Welcome, Guest"


        End If


        ' Both branches build the same four entries. The administrator bar labels the report link
        ' "Get Report" and opens UG001.pdf, while the other bar uses "Report" and UG002.pdf.
        If (_global.isAdministrator()) Then

            Dim NavBar2 As New NavWebControl.NavBar
            With NavBar2
                .Font.Size = FontUnit.XXSmall

                .add_nav_item("Send Message", "message.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", _
                       "", "sound/drip.au")
                .add_nav_item("Get Report", "report.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", _
                       "", "sound/drip.au")
                .add_nav_item("Service Manager", "service_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", _
                       "", "sound/drip.au")
                .add_nav_item("Help [User Guide]", "UG001.pdf", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", _
                       "", "sound/drip.au")
            End With
            ' Controls added in code are not rebuilt from view state, so the bar must be created
            ' and added again on each request for it to appear after a postback.
            Panel_Top.Controls.Add(NavBar2)

        Else
            Dim NavBar2 As New NavWebControl.NavBar
            With NavBar2
                .Font.Size = FontUnit.XXSmall

                .add_nav_item("Send Message", "message.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", _
                       "", "sound/drip.au")
                .add_nav_item("Report", "report.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", _
                       "", "sound/drip.au")
                .add_nav_item("Service Manager", "service_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", _
                       "", "sound/drip.au")
                .add_nav_item("Help [User Guide]", "UG002.pdf", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", _
                       "", "sound/drip.au")
            End With
            Panel_Top.Controls.Add(NavBar2)
        End If


        Exit Sub
Exception_Handler:
        ' Both values are URL-encoded so that an error text containing "&" or "=" stays inside its
        ' own query parameter instead of splitting the query string.
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))

    End Sub

    Private Sub Signout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Signout.Click
        ' The ticket is cleared before the redirect. The current page address is encoded into
        ' ReturnUrl so login.aspx can send the user back to this page after signing in again.
        FormsAuthentication.SignOut()
        Response.Redirect("login.aspx?ReturnUrl=" & Server.UrlEncode(Request.Url.ToString()))

    End Sub

    Private Sub ChagePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChagePassword.Click
        Response.Redirect("change_password.aspx")
    End Sub

    Private Sub MyProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyProfile.Click
        Response.Redirect("profile.aspx")
    End Sub
End Class
