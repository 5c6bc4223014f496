' Lets an administrator view, edit and add blocked rules kept in a settings dataset that is
' fetched from the service and saved back to it as XML. Page_Load checks sign-in and administrator
' status, fills the key drop-down on the first request, builds the navigation bars, picks a key
' from the query string and calls load_rec to fill the form. load_rec copies one row's mask, note
' and active flag into the controls. Button_Register_Click writes the controls back into the
' selected row, or appends a row under the next free id, then saves the whole dataset. Each
' handler fetches its own fresh copy of the dataset.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.Configuration
Imports System.Web.Security
Imports service.starlink
Imports service.starlink.starlink_ds

Imports System.Xml.Serialization
Imports System.Web.Mail
Imports System.Security.Cryptography

Imports System.Data
Imports System.Data.SqlClient
Imports System.Web


Partial Public Class blocked_rule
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
        ' Any runtime error below jumps to error_handler, which redirects to error.aspx with the
        ' error text and the current URL.
        On Error GoTo error_handler

        If Not User.Identity.IsAuthenticated Then
            ' Response.Redirect ends the request by raising a thread abort. Turning off the
            ' handler first keeps that abort from being caught and sent to the error page instead.
            On Error GoTo 0
            Response.Redirect("login.aspx?ReturnUrl=profile.aspx")
        End If
        If Not IsPostBack Then
            ' The list is filled only on the first request; on postbacks the items come back from
            ' view state. The placeholder entry always goes first, ahead of the rule ids.
            Dim l_starlink_ds As starlink_ds = service.get_setting(starlink_user, starlink_password)
            If Not IsNothing(l_starlink_ds) Then
                DropDownListKey.Items.Add("[new blocked rule]")
                If l_starlink_ds.tblBlockedRule.Rows.Count > 0 Then
                    Dim l_tblBlockedRuleRow As tblBlockedRuleRow
                    Dim i As Long
                    For i = 0 To l_starlink_ds.tblBlockedRule.Rows.Count - 1
                        l_tblBlockedRuleRow = l_starlink_ds.tblBlockedRule.Rows(i)
                        If Not IsNothing(l_tblBlockedRuleRow) Then
                            ' Each item uses the row id as both text and value, which is what
                            ' FindByid is later given.
                            DropDownListKey.Items.Add(l_tblBlockedRuleRow.id)
                        End If
                    Next
                End If
            End If
        End If
        ' The navigation bars are added on every request, postbacks included, because controls
        ' added in code are not recreated by view state.
        If isAdministrator() Then
            Panelbot.Visible = True

            Dim Navigation2 As New NavWebControl.NavBar
            Navigation2.Font.Size = FontUnit.XXSmall
            Navigation2.add_nav_item("Home", "default.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Navigation2.add_nav_item("Send Message", "message.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Navigation2.add_nav_item("Get Report", "report.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Navigation2.add_nav_item("Help [User Guide]", "UG001.pdf", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Panel_Top.Controls.Add(Navigation2)

            Dim Navigation As New NavWebControl.NavBar
            Navigation.Font.Size = FontUnit.XXSmall
            Navigation.add_nav_item("Profile Manager", "profile_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Navigation.add_nav_item("New Blocked Rule", "blocked_rule.aspx?key=new", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Navigation.add_nav_item("Service Manager", "service_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Navigation.add_nav_item("Blocked Rule Manager", "blocked_rule_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Panelbot.Controls.Add(Navigation)

            If Not IsPostBack Then
                If IsNothing(Request.QueryString("key")) = False Then
                    Dim l_key_value As String
                    l_key_value = Request.QueryString("key")
                    ' "new" selects the placeholder. Any other key must match an item's text
                    ' exactly, or FindByText returns Nothing and the resulting error goes to
                    ' error_handler.
                    If l_key_value.Equals("new") Then
                        DropDownListKey.Items.FindByText("[new blocked rule]").Selected = True
                    Else
                        DropDownListKey.Items.FindByText(l_key_value).Selected = True
                    End If
                Else
                    DropDownListKey.Items.FindByText("[new blocked rule]").Selected = True
                End If
                ' Loads the chosen rule into the form only on the first request. After that, the
                ' drop-down handler and the save button keep the form current.
                Me.load_rec(DropDownListKey.SelectedValue)
            End If
        Else
            FormsAuthentication.SignOut()
            ''you are not authorized
            On Error GoTo 0
            Response.Redirect("login.aspx?message=Please login as starlink administrator&ReturnUrl=profile_manager.aspx")
        End If
        Exit Sub
error_handler:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

    ''' <summary>
    ''' Changing the selection reloads the form for the chosen key.
    ''' </summary>
    Private Sub DropDownListKey_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DropDownListKey.SelectedIndexChanged
        Me.load_rec(DropDownListKey.SelectedValue)
    End Sub
    Sub load_rec(ByVal key As String)
        ' Clears any message left by an earlier save.
        Label_message.Text = ""
        Dim l_starlink_ds As starlink_ds = service.get_setting(starlink_user, starlink_password)
        If Not IsNothing(l_starlink_ds) Then
            Dim l_tblBlockedRuleRow As tblBlockedRuleRow = l_starlink_ds.tblBlockedRule.FindByid(key)
            If Not IsNothing(l_tblBlockedRuleRow) Then
                TextBoxMsak.Text = l_tblBlockedRuleRow.mask
                TextBoxNotes.Text = l_tblBlockedRuleRow.note
                ' Clears the old choice before selecting the item whose value is the lower-cased
                ' flag: True becomes "true" and False becomes "false".
                RadioButtonListIsActive.SelectedIndex = -1
                RadioButtonListIsActive.Items.FindByValue(l_tblBlockedRuleRow.is_rule_active.ToString.ToLower).Selected = True
            Else
                ' With no matching row, only the mask and notes are cleared; the radio selection
                ' keeps its previous value.
                TextBoxMsak.Text = ""
                TextBoxNotes.Text = ""
            End If
        End If
    End Sub

    Private Sub Button_Register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Register.Click
        On Error GoTo error_handler
        Dim l_starlink_ds As starlink_ds = service.get_setting(starlink_user, starlink_password)
        If Not IsNothing(l_starlink_ds) Then
            ' An existing row is updated in place. Otherwise the else branch adds a new row.
            Dim l_tblBlockedRuleRow As tblBlockedRuleRow = l_starlink_ds.tblBlockedRule.FindByid(DropDownListKey.SelectedValue)
            If Not IsNothing(l_tblBlockedRuleRow) Then
                l_tblBlockedRuleRow.mask = TextBoxMsak.Text
                l_tblBlockedRuleRow.note = TextBoxNotes.Text
                ' Only the value "true" sets the flag; any other value, or no selection, stores
                ' False.
                If RadioButtonListIsActive.SelectedValue.Equals("true") Then
                    l_tblBlockedRuleRow.is_rule_active = True
                Else
                    l_tblBlockedRuleRow.is_rule_active = False
                End If
                ' set_setting receives the full dataset as XML, and the text it returns is shown
                ' centered as the result.
                Label_message.Text = "<center>" & service.set_setting(starlink_user, starlink_password, l_starlink_ds.GetXml) & "</center>"
            Else
                Dim count_ As Integer
                ' The new id search starts at the item count, which includes the placeholder. For
                ' example, with items placeholder, 1 and 2 the count is 3, so "3" is tried first.
                ' If a row with id 3 exists, i becomes 1 and 4 is used.
                count_ = DropDownListKey.Items.Count
                Dim i As Integer
                i = 0
                Do
                    l_tblBlockedRuleRow = l_starlink_ds.tblBlockedRule.FindByid((count_ + i).ToString)
                    If IsNothing(l_tblBlockedRuleRow) Then
                        l_tblBlockedRuleRow = l_starlink_ds.tblBlockedRule.NewtblBlockedRuleRow
                        l_tblBlockedRuleRow.id = (count_ + i)
                        l_tblBlockedRuleRow.mask = TextBoxMsak.Text
                        l_tblBlockedRuleRow.note = TextBoxNotes.Text
                        If RadioButtonListIsActive.SelectedValue.Equals("true") Then
                            l_tblBlockedRuleRow.is_rule_active = True
                        Else
                            l_tblBlockedRuleRow.is_rule_active = False
                        End If
                        ' The loop exits only after a row is added, so (count_ + i) still holds
                        ' the id that was used.
                        l_starlink_ds.tblBlockedRule.Rows.Add(l_tblBlockedRuleRow)
                        Exit Do
                    End If
                    i = i + 1
                Loop

                ' Adds the new id to the list and selects it, so the next click updates this row
                ' instead of adding another one.
                DropDownListKey.Items.Add((count_ + i).ToString)
                DropDownListKey.SelectedValue = (count_ + i).ToString
                Label_message.Text = "<center>" & service.set_setting(starlink_user, starlink_password, l_starlink_ds.GetXml) & "</center>"
            End If
        End If
        Exit Sub
error_handler:
        ' Same error redirect as in Page_Load, for failures while fetching, editing or saving.
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

End Class
