' Lists blocked rules from the remote settings service in a paged grid for administrators,
' filtered by a drop-down into all, active or inactive rules, and lets each row be edited on
' another page or removed. Page_Init builds a fresh, empty typed dataset on each request, so
' Page_Load fills it only on the first view, and every postback handler fetches the settings
' again, rebuilds the filtered table in that dataset and binds the grid to it. Removal deletes the
' row in a fetched copy, writes the whole copy back as XML, then reloads. Any runtime error sends
' the browser to error.aspx with the message and the current URL.
Imports System.Web.Security

Public Class blocked_rule_manager
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Selects the row filter. Index 0 shows every rule, index 1 only rules whose is_rule_active is
    ''' True, and any other index only those where it is False; every handler below branches on this
    ''' index.
    ''' </summary>
    Protected WithEvents DropDownList_Profile_Status As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Container into which Page_Load inserts the navigation bar for administrators.
    ''' </summary>
    Protected WithEvents Panel_Top As System.Web.UI.WebControls.Panel
    Protected WithEvents HeaderFooter1 As SiteFooter
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Paged grid whose data source is the blocked-rule table of Netshell_dsX; its ItemCommand and
    ''' PageIndexChanged events drive the handlers below.
    ''' </summary>
    Protected WithEvents DataGridService As System.Web.UI.WebControls.DataGrid
    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Netshell_dsX = New service.starlink.starlink_ds
        CType(Me.Netshell_dsX, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Netshell_dsX
        '
        Me.Netshell_dsX.DataSetName = "starlink_ds"
        Me.Netshell_dsX.Locale = New System.Globalization.CultureInfo("en-US")
        CType(Me.Netshell_dsX, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    ''' <summary>
    ''' Page-scoped copy of the settings dataset. InitializeComponent creates a new empty instance
    ''' on each request, so its contents do not survive postbacks and each handler refills it before
    ''' binding.
    ''' </summary>
    Protected WithEvents Netshell_dsX As service.starlink.starlink_ds

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any error before Exit Sub jumps to ErrorHandler, which redirects to the error page.
        On Error GoTo ErrorHandler
        'Put user code to initialize the page here
        If _global.isAdministrator() Then
            ' Administrators get a navigation bar of four links added in order: home, new rule
            ' (passing key=new to the edit page), service manager and the user guide; the
            ' remaining arguments are the same styling values for each item.
            Dim menu_item As NavWebControl.NavBar = New NavWebControl.NavBar
            menu_item.Font.Size = System.Web.UI.WebControls.FontUnit.XXSmall
            menu_item.add_nav_item("Home", "default.aspx", 14, 150, _
                                  "Hover", "#f5f5f5", "#dcdcdc", "#000000", _
                                  "Verdana", "", 10, "glow", "", _
                                  "sound/drip.au")
            menu_item.add_nav_item("New Blocked Rule", "blocked_rule.aspx?key=new", 14, 150, _
                                  "Hover", "#f5f5f5", "#dcdcdc", "#000000", _
                                  "Verdana", "", 10, "glow", "", _
                                  "sound/drip.au")
            menu_item.add_nav_item("Service Manager", "service_manager.aspx", 14, 150, _
                                  "Hover", "#f5f5f5", "#dcdcdc", "#000000", _
                                  "Verdana", "", 10, "glow", "", _
                                  "sound/drip.au")
            menu_item.add_nav_item("Help [User Guide]", "UG001.pdf", 14, 150, _
                                  "Hover", "#f5f5f5", "#dcdcdc", "#000000", _
                                  "Verdana", "", 10, "glow", "", _
                                  "sound/drip.au")
            Panel_Top.Controls.Add(menu_item)
        Else
            ' Non-administrators are signed out of forms authentication and sent to the login
            ' page; this check runs on every request, postbacks included, before any event
            ' handler.
            FormsAuthentication.SignOut()
            ' Turns off the handler so the thread abort that Response.Redirect raises to end the
            ' response is not caught and turned into a redirect to the error page.
            On Error GoTo 0
            Response.Redirect("login.aspx?message=Please login as starlink administrator&ReturnUrl=profile_manager.aspx")
        End If

        ' Only the first view loads data here; on postbacks the event handlers fetch and bind,
        ' since the dataset starts empty on each request.
        If Not IsPostBack Then
            ' Fetches the whole settings dataset from the service with the stored credentials; a
            ' Nothing result leaves the grid unbound.
            Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(ds) Then
                Netshell_dsX.Clear()
                ' Clear then Merge copies the fetched rows into the page's dataset, and the
                ' unfiltered table is shown, matching drop-down index 0.
                Netshell_dsX.Merge(ds)
                DataGridService.DataSource = Netshell_dsX.tblBlockedRule
                DataBind()
            End If
        End If
        Exit Sub
ErrorHandler:
        ' Both the error text and the current URL are URL-encoded so they survive as query-string
        ' values.
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the newly chosen filter. For stored rules with is_rule_active True,
    ''' False, True, index 0 shows all three, index 1 the two active rules and index 2 the single
    ''' inactive one.
    ''' </summary>
    Private Sub DropDownList_Profile_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DropDownList_Profile_Status.SelectedIndexChanged
        On Error GoTo ErrorHandler
        If DropDownList_Profile_Status.SelectedIndex = 0 Then
            Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(ds) Then
                Netshell_dsX.Clear()
                Netshell_dsX.Merge(ds)
            End If
        ElseIf DropDownList_Profile_Status.SelectedIndex = 1 Then
            Netshell_dsX.Clear()
            Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(ds) Then
                If ds.tblBlockedRule.Rows.Count > 0 Then
                    Dim i As Long
                    Dim row As service.starlink.starlink_ds.tblBlockedRuleRow
                    For i = 0 To ds.tblBlockedRule.Rows.Count - 1
                        ' Rows are read by position; the Long counter is converted to Integer for
                        ' the indexer.
                        row = CType(ds.tblBlockedRule.Rows(CType(i, Integer)), service.starlink.starlink_ds.tblBlockedRuleRow)
                        If Not IsNothing(row) Then
                            If row.is_rule_active = True Then
                                Dim new_row As service.starlink.starlink_ds.tblBlockedRuleRow = Netshell_dsX.tblBlockedRule.NewtblBlockedRuleRow
                                ' Values are copied through ItemArray into a row created by the
                                ' target table, because a DataRow belongs to one table and cannot
                                ' be added to another.
                                new_row.ItemArray = row.ItemArray

                                Netshell_dsX.tblBlockedRule.Rows.Add(new_row)

                            End If
                        End If
                    Next
                End If
            End If
        Else
            ' Same loop as the active branch with the test inverted, keeping only inactive rules.
            Netshell_dsX.Clear()
            Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(ds) Then
                If ds.tblBlockedRule.Rows.Count > 0 Then
                    Dim i As Long
                    Dim row As service.starlink.starlink_ds.tblBlockedRuleRow
                    For i = 0 To ds.tblBlockedRule.Rows.Count - 1
                        row = CType(ds.tblBlockedRule.Rows(CType(i, Integer)), service.starlink.starlink_ds.tblBlockedRuleRow)
                        If Not IsNothing(row) Then
                            If row.is_rule_active = False Then
                                Dim new_row As service.starlink.starlink_ds.tblBlockedRuleRow = Netshell_dsX.tblBlockedRule.NewtblBlockedRuleRow
                                new_row.ItemArray = row.ItemArray

                                Netshell_dsX.tblBlockedRule.Rows.Add(new_row)

                            End If
                        End If
                    Next
                End If
            End If
        End If

        ' Back to the first page, since the filtered list may have fewer pages than the index the
        ' grid was on.
        DataGridService.CurrentPageIndex = 0
        DataGridService.DataSource = Netshell_dsX.tblBlockedRule
        ' Page.DataBind binds the grid and every other control on the page.
        DataBind()
        Exit Sub
ErrorHandler:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

    ''' <summary>
    ''' Handles the grid's row buttons, whose command argument is the rule key. "edit" leaves for
    ''' the edit page. "remove" deletes the rule in a fetched copy, saves the whole copy back and
    ''' then rebuilds the grid under the current filter.
    ''' </summary>
    Private Sub ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGridService.ItemCommand
        On Error GoTo ErrorHandler
        If DropDownList_Profile_Status.SelectedIndex = 0 Then
            Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(ds) Then
                If e.CommandName = "edit" Then
                    ' Handler off so the redirect's thread abort is not sent to the error page.
                    On Error GoTo 0
                    Response.Redirect("blocked_rule.aspx?key=" + e.CommandArgument)
                ElseIf e.CommandName = "remove" Then
                    ' Deletes in the fetched copy only; nothing changes on the service until
                    ' set_setting sends the dataset's XML.
                    remove_profile(CStr(e.CommandArgument), ds)
                    _global.service.set_setting(_global.starlink_user, _global.starlink_password, ds.GetXml())
                    ' Return to page one so the grid is not left on a page index past the end of
                    ' the shortened list.
                    DataGridService.CurrentPageIndex = 0
                End If
                ' The unfiltered view reuses the same copy that was just saved, without a second
                ' fetch.
                Netshell_dsX.Clear()
                Netshell_dsX.Merge(ds)
            End If
        ElseIf DropDownList_Profile_Status.SelectedIndex = 1 Then

            Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(ds) Then
                If e.CommandName = "edit" Then
                    On Error GoTo 0
                    Response.Redirect("blocked_rule.aspx?key=" + e.CommandArgument)
                ElseIf e.CommandName = "remove" Then
                    remove_profile(CStr(e.CommandArgument), ds)
                    _global.service.set_setting(_global.starlink_user, _global.starlink_password, ds.GetXml())
                    DataGridService.CurrentPageIndex = 0
                End If

                Netshell_dsX.Clear()
                ' Filtered views fetch again after saving, so the list is built from what the
                ' service now holds.
                ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
                If Not IsNothing(ds) Then
                    If ds.tblBlockedRule.Rows.Count > 0 Then
                        Dim i As Long
                        Dim row As service.starlink.starlink_ds.tblBlockedRuleRow
                        For i = 0 To ds.tblBlockedRule.Rows.Count - 1
                            row = CType(ds.tblBlockedRule.Rows(CType(i, Integer)), service.starlink.starlink_ds.tblBlockedRuleRow)
                            If Not IsNothing(row) Then
                                If row.is_rule_active = True Then
                                    Dim new_row As service.starlink.starlink_ds.tblBlockedRuleRow = Netshell_dsX.tblBlockedRule.NewtblBlockedRuleRow
                                    new_row.ItemArray = row.ItemArray

                                    Netshell_dsX.tblBlockedRule.Rows.Add(new_row)

                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Else
            Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(ds) Then
                If e.CommandName = "edit" Then
                    On Error GoTo 0
                    Response.Redirect("blocked_rule.aspx?key=" + e.CommandArgument)
                ElseIf e.CommandName = "remove" Then
                    remove_profile(CStr(e.CommandArgument), ds)
                    _global.service.set_setting(_global.starlink_user, _global.starlink_password, ds.GetXml())
                    DataGridService.CurrentPageIndex = 0
                End If
                Netshell_dsX.Clear()
                ' As in the active branch, reload after any save, then keep only inactive rules.
                ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
                If Not IsNothing(ds) Then
                    If ds.tblBlockedRule.Rows.Count > 0 Then
                        Dim i As Long

                        Dim row As service.starlink.starlink_ds.tblBlockedRuleRow
                        For i = 0 To ds.tblBlockedRule.Rows.Count - 1
                            row = CType(ds.tblBlockedRule.Rows(CType(i, Integer)), service.starlink.starlink_ds.tblBlockedRuleRow)
                            If Not IsNothing(row) Then
                                If row.is_rule_active = False Then
                                    Dim new_row As service.starlink.starlink_ds.tblBlockedRuleRow = Netshell_dsX.tblBlockedRule.NewtblBlockedRuleRow
                                    new_row.ItemArray = row.ItemArray

                                    Netshell_dsX.tblBlockedRule.Rows.Add(new_row)

                                End If
                            End If
                        Next
                    End If
                End If
            End If
        End If

        ' Bound even when no command matched, so the grid is redrawn on every row command; the
        ' page index stays as it was except after a removal.
        DataGridService.DataSource = Netshell_dsX.tblBlockedRule
        DataBind()
        Exit Sub
ErrorHandler:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))

    End Sub

    ''' <summary>
    ''' Moves the grid to another page. The table is rebuilt under the current filter first, because
    ''' the dataset is empty on postback and paging must count rows of the same filtered list that
    ''' is shown.
    ''' </summary>
    Private Sub PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DataGridService.PageIndexChanged
        On Error GoTo ErrorHandler
        If DropDownList_Profile_Status.SelectedIndex = 0 Then
            Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(ds) Then
                Netshell_dsX.Clear()
                Netshell_dsX.Merge(ds)
            End If
        ElseIf DropDownList_Profile_Status.SelectedIndex = 1 Then
            Netshell_dsX.Clear()
            Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(ds) Then
                If ds.tblBlockedRule.Rows.Count > 0 Then
                    Dim i As Long
                    Dim row As service.starlink.starlink_ds.tblBlockedRuleRow
                    For i = 0 To ds.tblBlockedRule.Rows.Count - 1
                        row = CType(ds.tblBlockedRule.Rows(CType(i, Integer)), service.starlink.starlink_ds.tblBlockedRuleRow)
                        If Not IsNothing(row) Then
                            If row.is_rule_active = True Then
                                Dim new_row As service.starlink.starlink_ds.tblBlockedRuleRow = Netshell_dsX.tblBlockedRule.NewtblBlockedRuleRow
                                new_row.ItemArray = row.ItemArray

                                Netshell_dsX.tblBlockedRule.Rows.Add(new_row)

                            End If
                        End If
                    Next
                End If
            End If
        Else
            Netshell_dsX.Clear()
            Dim ds As service.starlink.starlink_ds = _global.service.get_setting(_global.starlink_user, _global.starlink_password)
            If Not IsNothing(ds) Then
                If ds.tblBlockedRule.Rows.Count > 0 Then
                    Dim i As Long
                    Dim row As service.starlink.starlink_ds.tblBlockedRuleRow
                    For i = 0 To ds.tblBlockedRule.Rows.Count - 1
                        row = CType(ds.tblBlockedRule.Rows(CType(i, Integer)), service.starlink.starlink_ds.tblBlockedRuleRow)
                        If Not IsNothing(row) Then
                            If row.is_rule_active = False Then
                                Dim new_row As service.starlink.starlink_ds.tblBlockedRuleRow = Netshell_dsX.tblBlockedRule.NewtblBlockedRuleRow
                                new_row.ItemArray = row.ItemArray

                                Netshell_dsX.tblBlockedRule.Rows.Add(new_row)

                            End If
                        End If
                    Next
                End If
            End If
        End If
        DataGridService.DataSource = Netshell_dsX.tblBlockedRule
        ' Set before DataBind so the grid renders the requested page; for example, with ten rows
        ' per page, index 2 shows rows 20 to 29 of the filtered table.
        DataGridService.CurrentPageIndex = e.NewPageIndex
        DataBind()
        Exit Sub
ErrorHandler:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

    ''' <summary>
    ''' Marks the rule whose primary key equals key as deleted in the given dataset; the caller must
    ''' save the dataset for the change to reach the service. An unknown key changes nothing and
    ''' still returns True.
    ''' </summary>
    Public Function remove_profile(ByVal key As String, ByVal ds As service.starlink.starlink_ds) As Boolean
        On Error GoTo ErrorHandler
        ' FindByid looks up the row by the table's primary key and returns Nothing when no row
        ' matches.
        Dim row As service.starlink.starlink_ds.tblBlockedRuleRow = ds.tblBlockedRule.FindByid(key)
        If Not IsNothing(row) Then
            row.Delete()
        End If
        Return True
' Reached only on error; the function then ends without a Return and yields False, the Boolean
' default.
ErrorHandler:
    End Function
End Class
