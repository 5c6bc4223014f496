' Lists credit rules for a starlink administrator in a paged DataGrid, filtered by a status
' drop-down, and lets the administrator edit or remove a rule. Page_Init must run first so that
' Zalvidor_dsX exists before any handler fills it. Each handler fetches the settings dataset again
' with get_setting and rebuilds Zalvidor_dsX from it. It either merges the whole dataset or copies
' only the rows whose is_rule_active matches the filter, then binds the grid to its tblCreditRule
' table. A removal deletes the row in a fetched copy and writes that whole dataset back as XML
' through set_setting.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web
Imports System.Web.Security
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports NavWebControl
Imports service.starlink
Imports System.Web.UI.HtmlControls

Partial Public Class credit_rule_manager
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Working copy of the settings dataset that the grid binds to. A new page object is built for
    ''' each request, so it starts empty and is refilled by whichever handler runs.
    ''' </summary>
    Protected WithEvents Zalvidor_dsX As service.starlink.starlink_ds

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Zalvidor_dsX = New service.starlink.starlink_ds
        CType(Me.Zalvidor_dsX, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Zalvidor_dsX
        '
        Me.Zalvidor_dsX.DataSetName = "starlink_ds"
        Me.Zalvidor_dsX.Locale = New System.Globalization.CultureInfo("en-US")
        CType(Me.Zalvidor_dsX, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
#Region "Page Events"

    ''' <summary>
    ''' Init runs before Load and before the postback event handlers, so the dataset is created
    ''' before any of them touches it.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here  
        On Error GoTo eh
        ' Users who are not administrators are signed out and sent to the login page. The rest of
        ' the method still runs only if the redirect does not end the request.
        If isAdministrator() Then

            '****Code for place the local navigation**** 

            Dim oNavBar As New NavBar()
            oNavBar.Font.Size = FontUnit.XXSmall

            oNavBar.add_nav_item("Home", "default.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            oNavBar.add_nav_item("New Credit Rule", "credit_rule.aspx?key=new", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            oNavBar.add_nav_item("Service Manager", "service_manager.aspx", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            oNavBar.add_nav_item("Help [User Guide]", "UG001.pdf", 14, 150, "Hover", "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")

            Panel_Top.Controls.Add(oNavBar)

        Else
            ' SignOut removes the forms-authentication ticket, so login.aspx sees an anonymous
            ' user.
            System.Web.Security.FormsAuthentication.SignOut()
            ' Turning the handler off first keeps the ThreadAbortException that Response.Redirect
            ' raises from jumping to eh and sending the user to error.aspx instead.
            On Error GoTo 0
            Response.Redirect("login.aspx?message=" & "Please login as starlink administrator" + "&ReturnUrl=profile_manager.aspx")
        End If


        'Put user code to initialize the page here  

        If Not IsPostBack Then

            Dim my_ds As service.starlink.starlink_ds

            ' Only the first visit loads the grid here, always showing all rules whatever the
            ' drop-down holds. On postbacks the event handlers rebuild and bind the data instead.
            ' If get_setting returns Nothing, the grid is not bound on this request.
            my_ds = _global.service.get_setting(starlink_user, starlink_password)
            If Not IsNothing(my_ds) Then
                ' Clear empties every table before Merge copies in all tables of the fetched
                ' dataset, so no rows are doubled.
                Zalvidor_dsX.Clear()
                Zalvidor_dsX.Merge(my_ds)
                DataGridService.DataSource = Me.Zalvidor_dsX.tblCreditRule
                ' Me.DataBind binds the page and all its child controls, the grid included.
                Me.DataBind()
            End If
        End If
        Exit Sub
eh:
        ' Any runtime error lands here and redirects to the error page with both the message and
        ' the current URL URL-encoded.
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString))
    End Sub

    ''' <summary>
    ''' Index 0 shows all rules, 1 only active ones, and any other index only inactive ones. For
    ''' example, with rules A (active), B (inactive) and C (active), index 1 shows A and C and index
    ''' 2 shows B.
    ''' </summary>
    Private Sub DropDownList_Profile_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DropDownList_Profile_Status.SelectedIndexChanged
        On Error GoTo eh

        Dim my_ds As service.starlink.starlink_ds

        If DropDownList_Profile_Status.SelectedIndex = 0 Then 'default case all profile

            my_ds = _global.service.get_setting(starlink_user, starlink_password)

            If Not IsNothing(my_ds) Then
                ' If the fetch returns Nothing, the dataset is left as is, which on a fresh
                ' request means empty, and the grid binds to no rows.
                Zalvidor_dsX.Clear()
                Zalvidor_dsX.Merge(my_ds)
            End If
            
        ElseIf DropDownList_Profile_Status.SelectedIndex = 1 Then 'enable case
            Dim i As Long
            Dim n_row As service.starlink.starlink_ds.tblCreditRuleRow
            Dim old_row As service.starlink.starlink_ds.tblCreditRuleRow

            ' Clearing before the fetch means a failed fetch leaves an empty grid rather than
            ' stale rows.
            Zalvidor_dsX.Clear()
            my_ds = _global.service.get_setting(starlink_user, starlink_password)

            If Not IsNothing(my_ds) AndAlso my_ds.tblCreditRule.Rows.Count > 0 Then
                For i = 0 To my_ds.tblCreditRule.Rows.Count - 1
                    old_row = CType(my_ds.tblCreditRule.Rows(i), service.starlink.starlink_ds.tblCreditRuleRow)
                    If Not IsNothing(old_row) Then
                        If old_row.is_rule_active Then
                            ' A DataRow belongs to one table and cannot be added to another, so a
                            ' new row is created in the target table. ItemArray then copies every
                            ' column value in column order, since both tables share the same typed
                            ' schema.
                            n_row = Zalvidor_dsX.tblCreditRule.NewtblCreditRuleRow
                            n_row.ItemArray = old_row.ItemArray
                            Zalvidor_dsX.tblCreditRule.Rows.Add(n_row)
                        End If
                    End If
                Next
            End If

        Else ' disable case
            Dim i As Long
            Dim n_row As service.starlink.starlink_ds.tblCreditRuleRow
            Dim old_row As service.starlink.starlink_ds.tblCreditRuleRow

            Zalvidor_dsX.Clear()
            my_ds = _global.service.get_setting(starlink_user, starlink_password)

            If Not IsNothing(my_ds) AndAlso my_ds.tblCreditRule.Rows.Count > 0 Then
                For i = 0 To my_ds.tblCreditRule.Rows.Count - 1
                    old_row = CType(my_ds.tblCreditRule.Rows(i), service.starlink.starlink_ds.tblCreditRuleRow)
                    If Not IsNothing(old_row) Then
                        If Not old_row.is_rule_active Then
                            n_row = Zalvidor_dsX.tblCreditRule.NewtblCreditRuleRow
                            n_row.ItemArray = old_row.ItemArray
                            Zalvidor_dsX.tblCreditRule.Rows.Add(n_row)
                        End If
                    End If
                Next
            End If

        End If

        ' Page index goes back to 0 because the new filter may yield fewer pages. If the grid were
        ' on page index 2 and the filter left one page, the old index would be out of range when
        ' binding.
        DataGridService.CurrentPageIndex = 0
        DataGridService.DataSource = Me.Zalvidor_dsX.tblCreditRule
        Me.DataBind()

        Exit Sub
eh:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString))
    End Sub

    ''' <summary>
    ''' "edit" leaves for credit_rule.aspx with the rule key. "remove" deletes the rule, saves and
    ''' returns to the first page. The list is then rebuilt for the current filter and rebound.
    ''' </summary>
    Private Sub ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGridService.ItemCommand
        On Error GoTo eh
        Dim my_ds As service.starlink.starlink_ds

        If DropDownList_Profile_Status.SelectedIndex = 0 Then 'default case all profile

            my_ds = _global.service.get_setting(starlink_user, starlink_password)

            If Not IsNothing(my_ds) Then
                If e.CommandName = "edit" Then
                    ' The handler is switched off so the redirect's ThreadAbortException is not
                    ' caught by eh.
                    On Error GoTo 0
                    Response.Redirect("credit_rule.aspx?key=" & e.CommandArgument)
                ElseIf e.CommandName = "remove" Then
                    remove_profile(e.CommandArgument, my_ds)
                    ' GetXml writes only current rows without the schema, so the row just marked
                    ' deleted is left out of what set_setting stores.
                    _global.service.set_setting(starlink_user, starlink_password, my_ds.GetXml)
                    DataGridService.CurrentPageIndex = 0
                End If

                Zalvidor_dsX.Clear()
                ' In the all-rules case, my_ds still holds the deleted row in the Deleted state.
                ' The grid binds through the table's default view, which shows current rows only,
                ' so the removed rule does not appear.
                Zalvidor_dsX.Merge(my_ds)

            End If

        ElseIf DropDownList_Profile_Status.SelectedIndex = 1 Then 'enable case
            Dim i As Long
            Dim n_row As service.starlink.starlink_ds.tblCreditRuleRow
            Dim old_row As service.starlink.starlink_ds.tblCreditRuleRow

            my_ds = _global.service.get_setting(starlink_user, starlink_password)

            If Not IsNothing(my_ds) Then

                If e.CommandName = "edit" Then
                    On Error GoTo 0
                    Response.Redirect("credit_rule.aspx?key=" & e.CommandArgument)
                ElseIf e.CommandName = "remove" Then
                    remove_profile(e.CommandArgument, my_ds)
                    _global.service.set_setting(starlink_user, starlink_password, my_ds.GetXml)
                    DataGridService.CurrentPageIndex = 0
                End If

                Zalvidor_dsX.Clear()
                ' After a removal, the filtered cases fetch again, so the list shows what the
                ' service now holds rather than the local copy.
                my_ds = _global.service.get_setting(starlink_user, starlink_password)

                If Not IsNothing(my_ds) AndAlso my_ds.tblCreditRule.Rows.Count > 0 Then
                    For i = 0 To my_ds.tblCreditRule.Rows.Count - 1
                        old_row = CType(my_ds.tblCreditRule.Rows(i), service.starlink.starlink_ds.tblCreditRuleRow)
                        If Not IsNothing(old_row) Then
                            If old_row.is_rule_active Then
                                n_row = Zalvidor_dsX.tblCreditRule.NewtblCreditRuleRow
                                n_row.ItemArray = old_row.ItemArray
                                Zalvidor_dsX.tblCreditRule.Rows.Add(n_row)
                            End If
                        End If
                    Next
                End If

            End If
        Else ' disable case
            Dim i As Long
            Dim n_row As service.starlink.starlink_ds.tblCreditRuleRow
            Dim old_row As service.starlink.starlink_ds.tblCreditRuleRow

            my_ds = _global.service.get_setting(starlink_user, starlink_password)

            If Not IsNothing(my_ds) Then

                If e.CommandName = "edit" Then
                    On Error GoTo 0
                    Response.Redirect("credit_rule.aspx?key=" & e.CommandArgument)
                ElseIf e.CommandName = "remove" Then
                    remove_profile(e.CommandArgument, my_ds)
                    _global.service.set_setting(starlink_user, starlink_password, my_ds.GetXml)
                    DataGridService.CurrentPageIndex = 0
                End If

                Zalvidor_dsX.Clear()
                my_ds = _global.service.get_setting(starlink_user, starlink_password)

                If Not IsNothing(my_ds) AndAlso my_ds.tblCreditRule.Rows.Count > 0 Then
                    For i = 0 To my_ds.tblCreditRule.Rows.Count - 1
                        old_row = CType(my_ds.tblCreditRule.Rows(i), service.starlink.starlink_ds.tblCreditRuleRow)
                        If Not IsNothing(old_row) Then
                            If Not old_row.is_rule_active Then
                                n_row = Zalvidor_dsX.tblCreditRule.NewtblCreditRuleRow
                                n_row.ItemArray = old_row.ItemArray
                                Zalvidor_dsX.tblCreditRule.Rows.Add(n_row)
                            End If
                        End If
                    Next
                End If

            End If

        End If

        DataGridService.DataSource = Me.Zalvidor_dsX.tblCreditRule
        Me.DataBind()

        Exit Sub
eh:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString))
    End Sub

    ''' <summary>
    ''' The same filtered row set has to be rebuilt before paging, or the new page index would point
    ''' into a different list than the one the user was viewing.
    ''' </summary>
    Private Sub PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DataGridService.PageIndexChanged

        On Error GoTo eh

        Dim my_ds As service.starlink.starlink_ds
        If DropDownList_Profile_Status.SelectedIndex = 0 Then 'default case all profile

            my_ds = _global.service.get_setting(starlink_user, starlink_password)

            If Not IsNothing(my_ds) Then
                Zalvidor_dsX.Clear()
                Zalvidor_dsX.Merge(my_ds)
            End If

        ElseIf DropDownList_Profile_Status.SelectedIndex = 1 Then 'enable case
            Dim i As Long
            Dim n_row As service.starlink.starlink_ds.tblCreditRuleRow
            Dim old_row As service.starlink.starlink_ds.tblCreditRuleRow

            Zalvidor_dsX.Clear()

            my_ds = _global.service.get_setting(starlink_user, starlink_password)

            If Not IsNothing(my_ds) AndAlso my_ds.tblCreditRule.Rows.Count > 0 Then
                For i = 0 To my_ds.tblCreditRule.Rows.Count - 1
                    old_row = CType(my_ds.tblCreditRule.Rows(i), service.starlink.starlink_ds.tblCreditRuleRow)
                    If Not IsNothing(old_row) Then
                        If old_row.is_rule_active Then
                            n_row = Zalvidor_dsX.tblCreditRule.NewtblCreditRuleRow
                            n_row.ItemArray = old_row.ItemArray
                            Zalvidor_dsX.tblCreditRule.Rows.Add(n_row)
                        End If
                    End If
                Next
            End If

        Else ' disable case
            Dim i As Long
            Dim n_row As service.starlink.starlink_ds.tblCreditRuleRow
            Dim old_row As service.starlink.starlink_ds.tblCreditRuleRow

            Zalvidor_dsX.Clear()

            my_ds = _global.service.get_setting(starlink_user, starlink_password)

            If Not IsNothing(my_ds) AndAlso my_ds.tblCreditRule.Rows.Count > 0 Then
                For i = 0 To my_ds.tblCreditRule.Rows.Count - 1
                    old_row = CType(my_ds.tblCreditRule.Rows(i), service.starlink.starlink_ds.tblCreditRuleRow)
                    If Not IsNothing(old_row) Then
                        If Not old_row.is_rule_active Then
                            n_row = Zalvidor_dsX.tblCreditRule.NewtblCreditRuleRow
                            n_row.ItemArray = old_row.ItemArray
                            Zalvidor_dsX.tblCreditRule.Rows.Add(n_row)
                        End If
                    End If
                Next
            End If

        End If
        DataGridService.DataSource = Me.Zalvidor_dsX.tblCreditRule
        ' The new index is set before DataBind so the bind renders the requested page.
        DataGridService.CurrentPageIndex = e.NewPageIndex
        Me.DataBind()
        Exit Sub
eh:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description) & "&url=" & Server.UrlEncode(Request.Url.ToString))
    End Sub

#End Region

    ''' <summary>
    ''' FindByid looks the key up in the table's primary key. A missing key deletes nothing and
    ''' still returns True. Delete only marks the row Deleted in ds, which the caller must still
    ''' save for the change to last.
    ''' </summary>
    Function remove_profile(ByVal key As String, ByVal ds As service.starlink.starlink_ds) As Boolean

        On Error GoTo eh

        Dim row As service.starlink.starlink_ds.tblCreditRuleRow
        row = ds.tblCreditRule.FindByid(key)
        If Not IsNothing(row) Then
            row.Delete()
        End If

        Return True
' An error jumps here and the function ends with the default Boolean value, False.
eh:
    End Function

End Class
