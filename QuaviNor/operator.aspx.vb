' Lets a logged-in administrator view, edit and add cellular operator settings held by the
' starlink service. Page_Load fills the key drop-down from get_setting on the first request,
' builds the two navigation bars and selects the record named by the key query value, and load_rec
' copies that row into the text boxes. Changing the selection reloads the boxes. The register
' button fetches the settings again, either updates the selected row or appends a new one with a
' free numeric id, and sends the whole dataset back as XML through set_setting.
Imports service.starlink
Imports System.Web.Security.FormsAuthentication
Imports System.Web.UI.WebControls


Partial Class operator_
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Typed dataset created by InitializeComponent with an en-US locale. The handlers below work
    ''' on their own datasets from get_setting, not on this one.
    ''' </summary>
    Protected WithEvents Starlink_dsX As service.starlink.starlink_ds

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Starlink_dsX = New service.starlink.starlink_ds
        CType(Me.Starlink_dsX, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Starlink_dsX
        '
        Me.Starlink_dsX.DataSetName = "starlink_ds"
        Me.Starlink_dsX.Locale = New System.Globalization.CultureInfo("en-US")
        CType(Me.Starlink_dsX, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' From here on, any runtime error jumps to ErrorHandler, which sends the user to
        ' error.aspx.
        On Error GoTo ErrorHandler

        If (Not User.Identity.IsAuthenticated) Then
            ' Error trapping is switched off before redirecting because Response.Redirect ends the
            ' response by raising an abort, which the handler would otherwise catch and turn into
            ' a second redirect.
            On Error GoTo 0
            Response.Redirect("login.aspx?ReturnUrl=profile.aspx")
        End If

        ' The list is built only on the first request. On postbacks the items come back from view
        ' state, so adding them again would duplicate them.
        If (Not IsPostBack) Then

            Dim ds As starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
            ' The placeholder is listed even when the service holds no rows yet, so the first
            ' operator can be created.
            If (Not IsNothing(ds)) Then

                DropDownListKey.Items.Add("[new operator]")

                Dim i As Long
                Dim row As starlink_ds.tblSettingRow
                For i = 0 To ds.tblSetting.Rows.Count - 1
                    row = ds.tblSetting.Rows(i)
                    If (Not IsNothing(row)) Then
                        DropDownListKey.Items.Add(row.id)
                    End If
                Next
            End If
        End If

        ' Only administrators may use the page; anyone else is signed out and sent to the login
        ' page with a message.
        If (_global.isAdministrator) Then
            Panelbot.Visible = True

            Dim nav_bar_top As New NavWebControl.NavBar
            nav_bar_top.Font.Size = FontUnit.XXSmall

            nav_bar_top.add_nav_item("Home", "default.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            nav_bar_top.add_nav_item("Send Message", "message.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            nav_bar_top.add_nav_item("Get Report", "report.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            nav_bar_top.add_nav_item("Help [User Guide]", "UG001.pdf", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Panel_Top.Controls.Add(nav_bar_top)


            Dim nav_bar As New NavWebControl.NavBar
            nav_bar.Font.Size = FontUnit.XXSmall
            nav_bar.add_nav_item("Profile Manager", "profile_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            nav_bar.add_nav_item("New Operator", "operator.aspx?key=new", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            nav_bar.add_nav_item("Service Manager", "service_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            nav_bar.add_nav_item("Operator Manager", "operator_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Panelbot.Controls.Add(nav_bar)

            ' The selection is taken from the query string only on the first request, so a
            ' postback keeps the user's own choice. key=new or no key selects the placeholder; any
            ' other value must match the text of a listed id.
            If (Not IsPostBack) Then

                Dim key As String
                If (Not IsNothing(Request.QueryString("key"))) Then

                    key = Request.QueryString("key")
                    If (key.Equals("new")) Then
                        DropDownListKey.Items.FindByText("[new operator]").Selected = True
                    Else
                        DropDownListKey.Items.FindByText(key).Selected = True
                    End If
                Else

                    DropDownListKey.Items.FindByText("[new operator]").Selected = True
                End If
                ' SelectedValue equals the item text here, since every item was added as a plain
                ' string.
                load_rec(DropDownListKey.SelectedValue)
            End If
        Else
            SignOut()
            On Error GoTo 0
            Response.Redirect("login.aspx?message=Please login as starlink administrator" _
                              & "&ReturnUrl=profile_manager.aspx")
        End If
        Exit Sub
ErrorHandler:
        ' The error text and the current URL are URL-encoded so they pass intact as query values.
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString))
    End Sub

    ''' <summary>
    ''' Refills the form for the newly chosen key whenever the selection changes on a postback.
    ''' </summary>
    Private Sub DropDownListKey_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownListKey.SelectedIndexChanged
        load_rec(DropDownListKey.SelectedValue)
    End Sub


    ''' <summary>
    ''' Copies the setting row whose id equals key into the form. For the placeholder or any key
    ''' with no row, the text boxes are emptied while the check box keeps its current state.
    ''' </summary>
    Sub load_rec(ByVal key As String)
        Me.Label_message.Text = ""
        ' Settings are read from the service on every call, so the form shows the service's
        ' current values.
        Dim ds As starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
        If (Not IsNothing(ds)) Then

            Dim row As starlink_ds.tblSettingRow = ds.tblSetting.FindByid(key)
            If (Not IsNothing(row)) Then

                TextBoxcellular_operator.Text = row.cellular_operator
                TextBoxMsak.Text = row.mask
                TextBoxCountryCode.Text = row.country_code
                TextboxDomain.Text = row.domain
                TextBoxMaxMsgLt.Text = row.max_message_length
                If (row.is_remove_country_code) Then
                    CheckBoxIsRemoveCountryCode.Checked = True
                Else
                    CheckBoxIsRemoveCountryCode.Checked = False
                End If
            Else
                TextBoxcellular_operator.Text = ""
                TextBoxMsak.Text = ""
                TextBoxCountryCode.Text = ""
                TextboxDomain.Text = ""
                TextBoxMaxMsgLt.Text = ""
            End If
        End If
    End Sub

    Private Sub Button_Register_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Register.Click
        On Error GoTo ErrorHandler
        ' A fresh copy of the settings is fetched here, so the edit is applied to the service's
        ' current data and not to data held from page load.
        Dim ds As starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
        If (Not IsNothing(ds)) Then

            ' If the selected id is found in the data, the row is updated. The placeholder or an
            ' unknown value falls through to creating a new row.
            Dim row As starlink_ds.tblSettingRow = ds.tblSetting.FindByid(DropDownListKey.SelectedValue)
            If (Not IsNothing(row)) Then

                row.cellular_operator = TextBoxcellular_operator.Text
                row.mask = TextBoxMsak.Text
                row.country_code = TextBoxCountryCode.Text
                row.domain = TextboxDomain.Text
                row.max_message_length = TextBoxMaxMsgLt.Text
                If (CheckBoxIsRemoveCountryCode.Checked) Then
                    row.is_remove_country_code = True
                Else
                    row.is_remove_country_code = False
                End If


                ' The whole dataset goes back as XML, and the service's reply text is shown
                ' centred in the message label.
                Me.Label_message.Text = "<center>" & _global.service.set_setting(_global.starlink_user, _global.starlink_password, ds.GetXml) & "</center>"


                Exit Sub
            Else

                ' The new id starts at the drop-down item count, which includes the placeholder,
                ' and steps up until no row has it. Example: rows with ids 0, 1 and 2 give four
                ' items, so 4 is tried first; if 4 already exists, 5 is used.
                Dim row_count As Integer = DropDownListKey.Items.Count
                Dim n As Integer = 0
                Do While Not IsNothing(ds.tblSetting.FindByid((row_count + n).ToString))
                    n = n + 1
                Loop
                row = ds.tblSetting.NewtblSettingRow
                row.id = row_count + n
                row.cellular_operator = TextBoxcellular_operator.Text
                row.mask = TextBoxMsak.Text
                row.country_code = TextBoxCountryCode.Text
                row.domain = TextboxDomain.Text
                row.max_message_length = TextBoxMaxMsgLt.Text
                If (CheckBoxIsRemoveCountryCode.Checked) Then
                    row.is_remove_country_code = True
                Else
                    row.is_remove_country_code = False
                End If

                ds.tblSetting.Rows.Add(row)

                ' The new id is added to the list and selected, so a second click updates this row
                ' instead of creating another.
                DropDownListKey.Items.Add((row_count + n).ToString)
                DropDownListKey.SelectedValue = (row_count + n).ToString
                Me.Label_message.Text = "<center>" & _global.service.set_setting(_global.starlink_user, _global.starlink_password, ds.GetXml) & "</center>"
            End If
        End If
        Exit Sub
ErrorHandler:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString))
    End Sub
End Class
