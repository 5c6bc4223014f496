' Admin page that reads one settings dataset from the shared service, shows it in form controls,
' and saves the edited values back. Page_Load first checks for an administrator and builds two
' navigation bars. On the first request it copies the config, server and default rows into the
' controls. Button1_Click fetches the dataset again, writes the controls into those same rows and
' saves the dataset as XML. Both handlers use the same stored credentials and map a table only
' when it holds exactly one row. The SMTP password is decrypted for display and encrypted on save.
Imports System.Web.Security
Imports System.Web.UI.WebControls
Imports NavWebControl.NavBar
Imports Cryptography
Imports service.starlink

Public Class server_manager
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' One instance per page object; both handlers set its LicenseKey immediately before calling
    ''' Decrypt or Encrypt on it.
    ''' </summary>
    Private _CryptographyService As New CryptographyService("<encryption-key>")

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        '
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        '
        InitializeComponent()
        'Put user code to initialize the page here
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' From here on any runtime error jumps to page_error, which redirects to error.aspx with
        ' the error text and the current URL, both URL-encoded.
        On Error GoTo page_error


        If _global.isAdministrator() Then 'Contro que es el administrator


            ' The first bar links the admin manager pages and goes into Panel_Top; the second
            ' holds general links and goes into Panel1; every item uses the same styling
            ' arguments.
            Dim NavBarmenu As New NavWebControl.NavBar

            With NavBarmenu
                .Font.Size = FontUnit.XXSmall
                .add_nav_item("Profile Manager", "profile_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
                .add_nav_item("Credit Rule Manager", "credit_rule_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
                .add_nav_item("Blocked Rule Manager", "blocked_rule_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
                .add_nav_item("Operator Manager", "operator_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
                Panel_Top.Controls.Add(NavBarmenu)
            End With


            Dim NavBarmenu2 As New NavWebControl.NavBar

            With NavBarmenu2
                .Font.Size = FontUnit.XXSmall
                .add_nav_item("Home", "default.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
                .add_nav_item("Send Message", "message.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
                .add_nav_item("Gets Reports", "report.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
                .add_nav_item("Help [User Guide]", "UG001.pdf", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
                Panel1.Controls.Add(NavBarmenu2)
            End With
        Else
            ' The handler is switched off before redirecting, so the exception Response.Redirect
            ' raises to end the request propagates instead of jumping to page_error; after login
            ' the user returns to profile_manager.aspx.
            FormsAuthentication.SignOut()
            On Error GoTo 0
            Response.Redirect("login.aspx?message=Please login as starlink administrator&ReturnUrl=profile_manager.aspx")
        End If

        ' Controls are filled only on the first request; on postback they keep the user's edits
        ' through view state, so Button1_Click reads what was typed rather than reloaded values.
        If Not IsPostBack Then

            Dim setting As starlink_ds

            setting = _global.service.get_setting(_global.starlink_user, _global.starlink_password)

            If Not IsNothing(setting) Then

                'TABLA Conf
                If (setting.tblConfig.Rows.Count = 1) Then
                    ' Only a table with exactly one row is mapped; zero or several rows leave the
                    ' matching controls as the markup defines them.
                    Dim Conf As starlink_ds.tblConfigRow
                    Conf = setting.tblConfig.Rows(0)

                    If Not IsNothing(Conf) Then

                        ' Clearing the selection first leaves one selected item. FindByValue looks
                        ' up the lowercase Boolean text, e.g. True becomes "true". If no item has
                        ' that value, the resulting null reference sends control to page_error.
                        RadioButtonList1.SelectedIndex = -1
                        RadioButtonList1.Items.FindByValue(Conf.UseDefaultSetting.ToString.ToLower).Selected = True


                        If Conf.OnErrorRouteByDefaultSetting Then
                            CheckBoxOnErrorRute.Checked = True
                        Else
                            CheckBoxOnErrorRute.Checked = False
                        End If

                    End If
                End If


                'TABLA SERVER
                If (setting.tblServer.Rows.Count = 1) Then
                    Dim Server As starlink_ds.tblServerRow
                    Server = setting.tblServer.Rows(0)

                    If Not IsNothing(Server) Then

                        TextBoxSMTP.Text = Server.smtp_server
                        TextboxSMTPUser.Text = Server.smtp_user

                        ' The stored password is kept encrypted; decrypting here lets the
                        ' administrator see and edit the plain value.
                        _CryptographyService.LicenseKey = "<license-key>"
                        TextboxSMTPPassword.Text = _CryptographyService.Decrypt(Server.smtp_password)

                    End If
                End If


                'TABLA DEFAULT
                If (setting.tblDefault.Rows.Count = 1) Then
                    Dim _default As starlink_ds.tblDefaultRow
                    _default = setting.tblDefault.Rows(0)

                    If Not IsNothing(_default) Then

                        TextboxDefaultDomain.Text = _default.destination_domain
                        TextboxSubject.Text = _default.subject

                        If _default.remove_countory_code Then
                            CheckBoxRemoveCountryCode.Checked = True
                        Else
                            CheckBoxRemoveCountryCode.Checked = False
                        End If

                        ' Row values are assigned to Text through implicit conversion to string.
                        TextBoxMaxMsgLt.Text = _default.max_message_length
                        TextBoxDefaultcredit.Text = _default.credit
                    End If
                End If

            End If
        End If

        ' Exit Sub keeps the normal path from falling into the page_error label below.
        Exit Sub

page_error:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo page_error

        Dim setting As starlink_ds

        ' A fresh dataset is fetched rather than reusing the Page_Load copy. Only the fields on
        ' this form are overwritten, and every other column goes back as fetched.
        setting = _global.service.get_setting(_global.starlink_user, _global.starlink_password)

        If Not IsNothing(setting) Then


            'TABLA CONFIG
            If (setting.tblConfig.Rows.Count = 1) Then
                Dim Conf As starlink_ds.tblConfigRow
                Conf = setting.tblConfig.Rows(0)

                If Not IsNothing(Conf) Then

                    ' Compares with the lowercase "true" that Page_Load selects by; any other
                    ' value, including an empty one when nothing is selected, stores False.
                    If RadioButtonList1.SelectedValue.Equals("true") Then
                        Conf.UseDefaultSetting = True
                    Else
                        Conf.UseDefaultSetting = False
                    End If

                    If CheckBoxOnErrorRute.Checked Then
                        Conf.OnErrorRouteByDefaultSetting = True
                    Else
                        Conf.OnErrorRouteByDefaultSetting = False
                    End If

                End If
            End If

            'TABLA SERVER
            If (setting.tblServer.Rows.Count = 1) Then

                Dim Server As starlink_ds.tblServerRow
                Server = setting.tblServer.Rows(0)

                If Not IsNothing(Server) Then

                    Server.smtp_server = TextBoxSMTP.Text

                    Server.smtp_user = TextboxSMTPUser.Text

                    _CryptographyService.LicenseKey = "<license-key>"
                    ' Encrypting on save keeps the column in the form Page_Load decrypts, so a
                    ' value saved here can be loaded and decrypted again.
                    Server.smtp_password = _CryptographyService.Encrypt(TextboxSMTPPassword.Text)

                End If
            End If

            'TABLA DEFAULT
            If (setting.tblDefault.Rows.Count = 1) Then
                Dim _default As starlink_ds.tblDefaultRow
                _default = setting.tblDefault.Rows(0)

                If Not IsNothing(_default) Then

                    _default.destination_domain = TextboxDefaultDomain.Text
                    _default.subject = TextboxSubject.Text

                    If CheckBoxRemoveCountryCode.Checked Then

                        _default.remove_countory_code = True
                    Else
                        _default.remove_countory_code = False
                    End If

                    ' Text is converted implicitly to each column's type; if that conversion
                    ' fails, page_error takes over and the dataset is not saved.
                    _default.max_message_length = TextBoxMaxMsgLt.Text
                    _default.credit = TextBoxDefaultcredit.Text

                End If
            End If

            'Guarda el archivo xml en la base de datos
            Label4.Text = "<center>" & _global.service.set_setting(_global.starlink_user, _global.starlink_password, setting.GetXml) & "</center>"

        End If

        Exit Sub

page_error:
        ' Same error redirect as Page_Load; no partial save happens because set_setting runs only
        ' after every row has been updated.
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

End Class
