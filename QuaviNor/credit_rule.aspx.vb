' Lets an administrator view, edit and add credit rules held in a settings dataset fetched from a
' remote service. On first load it fills a drop-down with a placeholder entry followed by every
' rule id, selects the entry named by the "key" query string, and load_rec copies that rule into
' the form fields. Each handler fetches the whole dataset again instead of keeping it between
' requests. Saving updates the matching row, or adds a row under the first free numeric id, then
' sends the full dataset back as XML. Runtime errors in Page_Load and the save handler redirect to
' error.aspx with the message and the current URL.
Imports System.Web.UI.WebControls
Imports service.starlink
Partial Public Class credit_rule
    Inherits System.Web.UI.Page

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '
        ' CODEGEN: This call is required by the ASP.NET Web Form Designer.
        '
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo err_handler
        If Not User.Identity.IsAuthenticated Then
            ' The handler is switched off before redirecting so the thread abort raised by
            ' Response.Redirect is not routed to err_handler.
            On Error GoTo 0
            Response.Redirect("login.aspx?ReturnUrl=profile.aspx")
        End If

        If Not IsPostBack Then
            Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(ds) Then
                ' The placeholder is added first, so it sits at index 0 ahead of the rule ids. The
                ' save handler counts it when seeding new ids.
                DropDownListKey.Items.Add("[new credit rule]")
                If ds.tblCreditRule.Rows.Count > 0 Then
                    Dim i As Long
                    Dim rec As starlink_ds.tblCreditRuleRow
                    For i = 0 To ds.tblCreditRule.Rows.Count - 1
                        rec = ds.tblCreditRule.Rows(CInt(i))

                        If Not IsNothing(rec) Then
                            DropDownListKey.Items.Add(rec.id)
                        End If
                    Next i
                End If
            End If
        End If
        ' The list above is filled for any signed-in user, but this check signs out everyone else
        ' and redirects them before the form gets a record.
        If _global.isAdministrator() Then
            Panelbot.Visible = True
            Dim navigationBar_top As New NavWebControl.NavBar()
            navigationBar_top.Font.Size = FontUnit.XXSmall
            navigationBar_top.add_nav_item("Home", "default.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            navigationBar_top.add_nav_item("Send Message", "message.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            navigationBar_top.add_nav_item("Get Report", "report.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            navigationBar_top.add_nav_item("Help [User Guide]", "UG001.pdf", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")

            Panel_Top.Controls.Add(navigationBar_top)

            ' -------------------------------------------------------------------------------

            Dim navigationBar_bot As New NavWebControl.NavBar()
            navigationBar_bot.Font.Size = FontUnit.XXSmall
            navigationBar_bot.add_nav_item("Profile Manager", "profile_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            navigationBar_bot.add_nav_item("New Credit Rule", "credit_rule.aspx?key=new", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            navigationBar_bot.add_nav_item("Service Manager", "service_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            navigationBar_bot.add_nav_item("Credit Rule Manager", "credit_rule_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Panelbot.Controls.Add(navigationBar_bot)

            If Not IsPostBack Then


                If Not IsNothing(Request.QueryString("key")) Then
                    Dim key As String = Request.QueryString("key")
                    If key.Equals("new") Then
                        DropDownListKey.Items.FindByText("[new credit rule]").Selected = True
                    Else
                        ' A key missing from the list makes FindByText return Nothing, so setting
                        ' Selected raises an error that err_handler turns into a redirect to the
                        ' error page.
                        DropDownListKey.Items.FindByText(key).Selected = True
                    End If
                Else
                    DropDownListKey.Items.FindByText("[new credit rule]").Selected = True
                End If

                ' With the placeholder selected, FindByid normally finds no row, so load_rec
                ' blanks the text fields for a new entry.
                load_rec(DropDownListKey.SelectedValue)
            End If

        Else
            System.Web.Security.FormsAuthentication.SignOut()
            On Error GoTo 0
            Response.Redirect("login.aspx?message=Please login as starlink administrator&ReturnUrl=profile_manager.aspx")

        End If

        Exit Sub
err_handler:

        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))

        Exit Sub

    End Sub

    Private Sub DropDownListKey_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DropDownListKey.SelectedIndexChanged
        load_rec(DropDownListKey.SelectedValue)
    End Sub

    Public Sub load_rec(ByVal key As String)
        Label_message.Text = ""

        Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
        If Not IsNothing(ds) Then
            Dim rec As starlink_ds.tblCreditRuleRow = ds.tblCreditRule.FindByid(key)

            If Not IsNothing(rec) Then
                TextBoxCredit.Text = CStr(rec.credit)
                TextBoxMsak.Text = rec.mask
                TextBoxNotes.Text = rec.note
                ' Clearing the selection first leaves only the rule's own value selected.
                RadioButtonListIsActive.SelectedIndex = -1
                ' Boolean ToString gives "True" or "False". Lowering it matches the "true" value
                ' the save handler tests.
                RadioButtonListIsActive.Items.FindByValue(rec.is_rule_active.ToString.ToLower()).Selected = True


            Else
                ' The radio list is not reset here, so it keeps its previous choice for a new
                ' rule.
                TextBoxCredit.Text = ""
                TextBoxMsak.Text = ""
                TextBoxNotes.Text = ""

            End If
        End If
    End Sub

    Private Sub Button_Register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Register.Click
        On Error GoTo err_handler
        Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
        If Not IsNothing(ds) Then

            ' The placeholder text matches no row id, so selecting it sends control to the add
            ' branch below.
            Dim rec As starlink_ds.tblCreditRuleRow = ds.tblCreditRule.FindByid(DropDownListKey.SelectedValue)

            If Not IsNothing(rec) Then
                rec.mask = TextBoxMsak.Text
                ' CLng raises on empty or non-numeric text, which ends in err_handler before
                ' anything is sent to the service.
                rec.credit = CLng(TextBoxCredit.Text)
                rec.note = TextBoxNotes.Text

                If RadioButtonListIsActive.SelectedValue.Equals("true") Then
                    rec.is_rule_active = True
                Else
                    rec.is_rule_active = False
                End If

                ' Whatever string set_setting returns is shown to the user as the result.
                Label_message.Text = "<center>" & _global.service.set_setting(_global.starlink_user, _global.starlink_password, ds.GetXml()) & "</center>"
            Else

                ' The search starts at the item count, which is one more than the number of rules.
                ' For example, rules "0", "1" and "4" give a count of 4. "4" is taken, so i
                ' becomes 1 and the new row gets id "5".
                Dim key As Integer = DropDownListKey.Items.Count
                Dim i As Integer = 0
                While True
                    rec = ds.tblCreditRule.FindByid((key + i).ToString)
                    If IsNothing(rec) Then
                        rec = ds.tblCreditRule.NewtblCreditRuleRow

                        rec.id = CStr(key + i)
                        rec.mask = TextBoxMsak.Text
                        rec.credit = CLng(TextBoxCredit.Text)
                        rec.note = TextBoxNotes.Text
                        If RadioButtonListIsActive.SelectedValue.Equals("true") Then

                            rec.is_rule_active = True
                        Else

                            rec.is_rule_active = False
                        End If
                        ds.tblCreditRule.Rows.Add(rec)

                        ' Leaving the loop here keeps i at the id just used, so the lines below
                        ' add and select that same id.
                        Exit While

                    End If
                    i = i + 1
                End While
                DropDownListKey.Items.Add((key + i).ToString)
                ' Selecting the new id means a second save updates this row instead of adding
                ' another one.
                DropDownListKey.SelectedValue = (key + i).ToString

                Label_message.Text = "<center>" & _global.service.set_setting(_global.starlink_user, _global.starlink_password, ds.GetXml()) & "</center>"
            End If
        End If
        Exit Sub
err_handler:

        ' The original error text and the requested URL are URL-encoded into the query string of
        ' the error page.
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub
End Class
