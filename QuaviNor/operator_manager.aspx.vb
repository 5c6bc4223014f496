' Shows administrators a pageable grid of the setting rows held by the service, with a navigation
' bar for home, new operator, service manager and help. Every handler fetches a fresh dataset
' through service.get_setting, empties Starlink_dsX and merges the fetched data into it before
' binding DataGridService, so the grid always shows the service's current state. Edit commands
' redirect to operator.aspx with the row key, while remove commands delete the row and write the
' whole dataset back through service.set_setting. Runtime errors redirect to error.aspx with the
' error text and the failing URL.
Imports service
Imports service.starlink

Public Class operator_manager
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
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

#End Region

    ''' <summary>
    ''' Holds the rows the grid binds to; it is new and empty on each request until a handler merges
    ''' service data into it.
    ''' </summary>
    Protected WithEvents Starlink_dsX As service.starlink.starlink_ds

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        ' Non-administrators are signed out and sent to the login page, so the rest of the page
        ' only runs for administrators.
        If isAdministrator() Then
            Dim nav As New NavWebControl.NavBar
            nav.Font.Size = System.Web.UI.WebControls.FontUnit.XXSmall

            nav.add_nav_item("Home", "default.aspx", _
                                14, _
                                150, _
                                "Hover", _
                                "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            nav.add_nav_item("New Operator", "operator.aspx?key=new", _
                                14, _
                                150, _
                                "Hover", _
                                "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            nav.add_nav_item("Service Manager", "service_manager.aspx", _
                                14, _
                                150, "Hover", _
                                "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")

            nav.add_nav_item("Help [User Guide]", "UG001.pdf", _
                                14, _
                                150, "Hover", _
                                "#f5f5f5", "#dcdcdc", "#000000", "Verdana", "", 10, "glow", "", "sound/drip.au")
            Panel_Top.Controls.Add(nav)

        Else
            System.Web.Security.FormsAuthentication.SignOut()
            ' Response.Redirect ends the request by throwing, so the error handler is switched off
            ' first; otherwise that abort would be caught and sent on to error.aspx.
            On Error GoTo 0
            Response.Redirect("login.aspx?message=Please login as starlink administrator&ReturnUrl=profile_manager.aspx")
        End If

        ' On postbacks the grid events reload and rebind the data themselves, so loading only
        ' happens on the first request.
        If Not IsPostBack Then
            Dim mySet As service.starlink.starlink_ds = _
            service.get_setting(starlink_user, starlink_password)

            If Not IsNothing(mySet) Then
                'empty starlink dataset
                Starlink_dsX.Clear()
                'merge starlink dataset with data from service
                Starlink_dsX.Merge(mySet)
                DataGridService.DataSource = Starlink_dsX.tblSetting
                ' Binds the whole page, which includes DataGridService.
                Me.DataBind()
            End If
        End If
        Exit Sub
ErrorHandler:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description()) & _
                    "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

    Private Sub ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGridService.ItemCommand
        On Error GoTo ErrorHandler
        Dim mySet As service.starlink.starlink_ds = _
        service.get_setting(starlink_user, starlink_password)
        If Not IsNothing(mySet) Then
            If e.CommandName = "edit" Then
                ' Turns off the error handler so the redirect's abort is not treated as an error.
                On Error GoTo 0
                Response.Redirect("operator.aspx?key=" + e.CommandArgument)
            ElseIf e.CommandName = "remove" Then
                ' The row is only marked deleted; GetXml leaves deleted rows out, so the XML sent
                ' back omits it.
                remove_profile(e.CommandArgument, mySet)
                service.set_setting(starlink_user, _
                                            starlink_password, _
                                            mySet.GetXml)
                ' Going back to the first page keeps the grid from pointing past its last page
                ' when the removal reduces the page count.
                DataGridService.CurrentPageIndex = 0
            End If

            'empty starlink dataset
            Starlink_dsX.Clear()
            'merge starlink dataset with data from service
            Starlink_dsX.Merge(mySet)
        End If

        ' If the service returned nothing, this binds the still-empty Starlink_dsX.
        DataGridService.DataSource = Starlink_dsX.tblSetting
        Me.DataBind()

        Exit Sub
ErrorHandler:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description()) & _
            "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub


    Private Sub PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DataGridService.PageIndexChanged
        On Error GoTo ErrorHandler

        Dim mySet As service.starlink.starlink_ds = _
        service.get_setting(starlink_user, starlink_password)
        If Not IsNothing(mySet) Then
            'empty starlink dataset
            Starlink_dsX.Clear()
            'merge starlink dataset with data from service
            Starlink_dsX.Merge(mySet)
        End If

        DataGridService.DataSource = Starlink_dsX.tblSetting

        ' The new page index must be set before DataBind so the grid renders that page.
        DataGridService.CurrentPageIndex = e.NewPageIndex
        Me.DataBind()
        Exit Sub
ErrorHandler:
        Response.Redirect("error.aspx?description=" & Server.UrlEncode(Err.Description()) & _
            "&url=" & Server.UrlEncode(Request.Url.ToString()))
    End Sub

    Public Function remove_profile(ByVal key As String, ByVal ds As service.starlink.starlink_ds) As Boolean
        On Error GoTo ErrorHandler
        Dim sl As service.starlink.starlink_ds.tblSettingRow
        ' FindByid looks the row up by its primary key, so a key that matches no row gives Nothing
        ' and nothing is deleted.
        sl = ds.tblSetting.FindByid(key)
        If Not IsNothing(sl) Then
            sl.Delete()
        End If
        ' Returns True whether or not a row was found; only an error skips this line, which ends
        ' the function with the default False.
        Return True
ErrorHandler:

    End Function

End Class
