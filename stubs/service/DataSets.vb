' Stand-in for the SMS gateway's web service client (namespace service.starlink): the typed
' DataSets starlink_ds and user_ds that the pages read and write, with the members they call.
Imports System
Imports System.Data

Namespace service.starlink

    ''' <summary>A DataTable made with the given columns (name, type pairs) and primary key.</summary>
    Public MustInherit Class TypedTable
        Inherits DataTable

        Protected Sub New(ByVal name As String, ByVal key As String, ByVal ParamArray columns() As Object)
            MyBase.New(name)
            For i As Integer = 0 To columns.Length - 1 Step 2
                Me.Columns.Add(CStr(columns(i)), CType(columns(i + 1), Type))
            Next
            If key IsNot Nothing Then PrimaryKey = New DataColumn() {Me.Columns(key)}
        End Sub
    End Class

    Public Class starlink_ds
        Inherits DataSet

        Public ReadOnly tblBlockedRule As New tblBlockedRuleDataTable()
        Public ReadOnly tblCreditRule As New tblCreditRuleDataTable()
        Public ReadOnly tblSetting As New tblSettingDataTable()
        Public ReadOnly tblConfig As New tblConfigDataTable()
        Public ReadOnly tblServer As New tblServerDataTable()
        Public ReadOnly tblDefault As New tblDefaultDataTable()

        Public Sub New()
            DataSetName = "starlink_ds"
            Tables.Add(tblBlockedRule)
            Tables.Add(tblCreditRule)
            Tables.Add(tblSetting)
            Tables.Add(tblConfig)
            Tables.Add(tblServer)
            Tables.Add(tblDefault)
        End Sub

        Public Class tblBlockedRuleDataTable
            Inherits TypedTable

            Public Sub New()
                MyBase.New("tblBlockedRule", "id", "id", GetType(String), "mask", GetType(String), "note", GetType(String), "is_rule_active", GetType(Boolean))
            End Sub

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New tblBlockedRuleRow(builder)
            End Function

            Public Function NewtblBlockedRuleRow() As tblBlockedRuleRow
                Return CType(NewRow(), tblBlockedRuleRow)
            End Function

            Public Function FindByid(ByVal id As String) As tblBlockedRuleRow
                Return CType(Rows.Find(id), tblBlockedRuleRow)
            End Function

        End Class

        Public Class tblBlockedRuleRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            ''' <summary>
            ''' Every row getter in this stub converts the column value directly with CStr, CBool,
            ''' CLng or CInt. So a column left DBNull, such as an element missing from the XML read
            ''' by ReadXml, makes the getter throw InvalidCastException. A generated typed DataSet
            ''' row instead catches that cast and throws StrongTypingException naming the column and
            ''' table. This stub also has no IsmaskNull or SetmaskNull style members to test or
            ''' clear such a value first.
            ''' </summary>
            Public Property [id]() As String
                Get
                    Return CStr(Me("id"))
                End Get
                Set(ByVal value As String)
                    Me("id") = value
                End Set
            End Property

            Public Property [mask]() As String
                Get
                    Return CStr(Me("mask"))
                End Get
                Set(ByVal value As String)
                    Me("mask") = value
                End Set
            End Property

            Public Property [note]() As String
                Get
                    Return CStr(Me("note"))
                End Get
                Set(ByVal value As String)
                    Me("note") = value
                End Set
            End Property

            Public Property [is_rule_active]() As Boolean
                Get
                    Return CBool(Me("is_rule_active"))
                End Get
                Set(ByVal value As Boolean)
                    Me("is_rule_active") = value
                End Set
            End Property

        End Class

        Public Class tblCreditRuleDataTable
            Inherits TypedTable

            Public Sub New()
                MyBase.New("tblCreditRule", "id", "id", GetType(String), "mask", GetType(String), "credit", GetType(Long), "note", GetType(String), "is_rule_active", GetType(Boolean))
            End Sub

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New tblCreditRuleRow(builder)
            End Function

            Public Function NewtblCreditRuleRow() As tblCreditRuleRow
                Return CType(NewRow(), tblCreditRuleRow)
            End Function

            Public Function FindByid(ByVal id As String) As tblCreditRuleRow
                Return CType(Rows.Find(id), tblCreditRuleRow)
            End Function

        End Class

        Public Class tblCreditRuleRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property [id]() As String
                Get
                    Return CStr(Me("id"))
                End Get
                Set(ByVal value As String)
                    Me("id") = value
                End Set
            End Property

            Public Property [mask]() As String
                Get
                    Return CStr(Me("mask"))
                End Get
                Set(ByVal value As String)
                    Me("mask") = value
                End Set
            End Property

            Public Property [credit]() As Long
                Get
                    Return CLng(Me("credit"))
                End Get
                Set(ByVal value As Long)
                    Me("credit") = value
                End Set
            End Property

            Public Property [note]() As String
                Get
                    Return CStr(Me("note"))
                End Get
                Set(ByVal value As String)
                    Me("note") = value
                End Set
            End Property

            Public Property [is_rule_active]() As Boolean
                Get
                    Return CBool(Me("is_rule_active"))
                End Get
                Set(ByVal value As Boolean)
                    Me("is_rule_active") = value
                End Set
            End Property

        End Class

        Public Class tblSettingDataTable
            Inherits TypedTable

            Public Sub New()
                MyBase.New("tblSetting", "id", "id", GetType(String), "cellular_operator", GetType(String), "mask", GetType(String), "country_code", GetType(String), "domain", GetType(String), "max_message_length", GetType(Integer), "is_remove_country_code", GetType(Boolean))
            End Sub

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New tblSettingRow(builder)
            End Function

            Public Function NewtblSettingRow() As tblSettingRow
                Return CType(NewRow(), tblSettingRow)
            End Function

            Public Function FindByid(ByVal id As String) As tblSettingRow
                Return CType(Rows.Find(id), tblSettingRow)
            End Function

        End Class

        Public Class tblSettingRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property [id]() As String
                Get
                    Return CStr(Me("id"))
                End Get
                Set(ByVal value As String)
                    Me("id") = value
                End Set
            End Property

            Public Property [cellular_operator]() As String
                Get
                    Return CStr(Me("cellular_operator"))
                End Get
                Set(ByVal value As String)
                    Me("cellular_operator") = value
                End Set
            End Property

            Public Property [mask]() As String
                Get
                    Return CStr(Me("mask"))
                End Get
                Set(ByVal value As String)
                    Me("mask") = value
                End Set
            End Property

            Public Property [country_code]() As String
                Get
                    Return CStr(Me("country_code"))
                End Get
                Set(ByVal value As String)
                    Me("country_code") = value
                End Set
            End Property

            Public Property [domain]() As String
                Get
                    Return CStr(Me("domain"))
                End Get
                Set(ByVal value As String)
                    Me("domain") = value
                End Set
            End Property

            Public Property [max_message_length]() As Integer
                Get
                    Return CInt(Me("max_message_length"))
                End Get
                Set(ByVal value As Integer)
                    Me("max_message_length") = value
                End Set
            End Property

            Public Property [is_remove_country_code]() As Boolean
                Get
                    Return CBool(Me("is_remove_country_code"))
                End Get
                Set(ByVal value As Boolean)
                    Me("is_remove_country_code") = value
                End Set
            End Property

        End Class

        Public Class tblConfigDataTable
            Inherits TypedTable

            Public Sub New()
                MyBase.New("tblConfig", Nothing, "UseDefaultSetting", GetType(Boolean), "OnErrorRouteByDefaultSetting", GetType(Boolean))
            End Sub

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New tblConfigRow(builder)
            End Function

        End Class

        Public Class tblConfigRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property [UseDefaultSetting]() As Boolean
                Get
                    Return CBool(Me("UseDefaultSetting"))
                End Get
                Set(ByVal value As Boolean)
                    Me("UseDefaultSetting") = value
                End Set
            End Property

            Public Property [OnErrorRouteByDefaultSetting]() As Boolean
                Get
                    Return CBool(Me("OnErrorRouteByDefaultSetting"))
                End Get
                Set(ByVal value As Boolean)
                    Me("OnErrorRouteByDefaultSetting") = value
                End Set
            End Property

        End Class

        Public Class tblServerDataTable
            Inherits TypedTable

            Public Sub New()
                MyBase.New("tblServer", Nothing, "smtp_server", GetType(String), "smtp_user", GetType(String), "smtp_password", GetType(String))
            End Sub

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New tblServerRow(builder)
            End Function

        End Class

        Public Class tblServerRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property [smtp_server]() As String
                Get
                    Return CStr(Me("smtp_server"))
                End Get
                Set(ByVal value As String)
                    Me("smtp_server") = value
                End Set
            End Property

            Public Property [smtp_user]() As String
                Get
                    Return CStr(Me("smtp_user"))
                End Get
                Set(ByVal value As String)
                    Me("smtp_user") = value
                End Set
            End Property

            Public Property [smtp_password]() As String
                Get
                    Return CStr(Me("smtp_password"))
                End Get
                Set(ByVal value As String)
                    Me("smtp_password") = value
                End Set
            End Property

        End Class

        Public Class tblDefaultDataTable
            Inherits TypedTable

            Public Sub New()
                MyBase.New("tblDefault", Nothing, "destination_domain", GetType(String), "subject", GetType(String), "remove_countory_code", GetType(Boolean), "max_message_length", GetType(Integer), "credit", GetType(Long))
            End Sub

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New tblDefaultRow(builder)
            End Function

        End Class

        Public Class tblDefaultRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property [destination_domain]() As String
                Get
                    Return CStr(Me("destination_domain"))
                End Get
                Set(ByVal value As String)
                    Me("destination_domain") = value
                End Set
            End Property

            Public Property [subject]() As String
                Get
                    Return CStr(Me("subject"))
                End Get
                Set(ByVal value As String)
                    Me("subject") = value
                End Set
            End Property

            Public Property [remove_countory_code]() As Boolean
                Get
                    Return CBool(Me("remove_countory_code"))
                End Get
                Set(ByVal value As Boolean)
                    Me("remove_countory_code") = value
                End Set
            End Property

            Public Property [max_message_length]() As Integer
                Get
                    Return CInt(Me("max_message_length"))
                End Get
                Set(ByVal value As Integer)
                    Me("max_message_length") = value
                End Set
            End Property

            Public Property [credit]() As Long
                Get
                    Return CLng(Me("credit"))
                End Get
                Set(ByVal value As Long)
                    Me("credit") = value
                End Set
            End Property

        End Class

    End Class

    Public Class user_ds
        Inherits DataSet

        Public ReadOnly tblAccount As New tblAccountDataTable()

        Public Sub New()
            DataSetName = "user_ds"
            Tables.Add(tblAccount)
        End Sub

        Public Class tblAccountDataTable
            Inherits TypedTable

            Public Sub New()
                MyBase.New("tblAccount", "LoginID", "LoginID", GetType(String), "FirstName", GetType(String), "LastName", GetType(String), "Title", GetType(String), "CompanyName", GetType(String), "Address", GetType(String), "City", GetType(String), "State", GetType(String), "Country", GetType(String), "PostalCode", GetType(String), "WorkPhone", GetType(String), "WorkExtension", GetType(String), "HomePhone", GetType(String), "FaxNumber", GetType(String), "MobilePhone", GetType(String), "IsAccountActive", GetType(Boolean), "ConnectionMode", GetType(String), "Allow", GetType(Long), "Counter", GetType(Long), "Keyword", GetType(String), "Notes", GetType(String))
            End Sub

            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New tblAccountRow(builder)
            End Function

            Public Function FindByLoginID(ByVal LoginID As String) As tblAccountRow
                Return CType(Rows.Find(LoginID), tblAccountRow)
            End Function

        End Class

        Public Class tblAccountRow
            Inherits DataRow

            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property [LoginID]() As String
                Get
                    Return CStr(Me("LoginID"))
                End Get
                Set(ByVal value As String)
                    Me("LoginID") = value
                End Set
            End Property

            Public Property [FirstName]() As String
                Get
                    Return CStr(Me("FirstName"))
                End Get
                Set(ByVal value As String)
                    Me("FirstName") = value
                End Set
            End Property

            Public Property [LastName]() As String
                Get
                    Return CStr(Me("LastName"))
                End Get
                Set(ByVal value As String)
                    Me("LastName") = value
                End Set
            End Property

            Public Property [Title]() As String
                Get
                    Return CStr(Me("Title"))
                End Get
                Set(ByVal value As String)
                    Me("Title") = value
                End Set
            End Property

            Public Property [CompanyName]() As String
                Get
                    Return CStr(Me("CompanyName"))
                End Get
                Set(ByVal value As String)
                    Me("CompanyName") = value
                End Set
            End Property

            Public Property [Address]() As String
                Get
                    Return CStr(Me("Address"))
                End Get
                Set(ByVal value As String)
                    Me("Address") = value
                End Set
            End Property

            Public Property [City]() As String
                Get
                    Return CStr(Me("City"))
                End Get
                Set(ByVal value As String)
                    Me("City") = value
                End Set
            End Property

            Public Property [State]() As String
                Get
                    Return CStr(Me("State"))
                End Get
                Set(ByVal value As String)
                    Me("State") = value
                End Set
            End Property

            Public Property [Country]() As String
                Get
                    Return CStr(Me("Country"))
                End Get
                Set(ByVal value As String)
                    Me("Country") = value
                End Set
            End Property

            Public Property [PostalCode]() As String
                Get
                    Return CStr(Me("PostalCode"))
                End Get
                Set(ByVal value As String)
                    Me("PostalCode") = value
                End Set
            End Property

            Public Property [WorkPhone]() As String
                Get
                    Return CStr(Me("WorkPhone"))
                End Get
                Set(ByVal value As String)
                    Me("WorkPhone") = value
                End Set
            End Property

            Public Property [WorkExtension]() As String
                Get
                    Return CStr(Me("WorkExtension"))
                End Get
                Set(ByVal value As String)
                    Me("WorkExtension") = value
                End Set
            End Property

            Public Property [HomePhone]() As String
                Get
                    Return CStr(Me("HomePhone"))
                End Get
                Set(ByVal value As String)
                    Me("HomePhone") = value
                End Set
            End Property

            Public Property [FaxNumber]() As String
                Get
                    Return CStr(Me("FaxNumber"))
                End Get
                Set(ByVal value As String)
                    Me("FaxNumber") = value
                End Set
            End Property

            Public Property [MobilePhone]() As String
                Get
                    Return CStr(Me("MobilePhone"))
                End Get
                Set(ByVal value As String)
                    Me("MobilePhone") = value
                End Set
            End Property

            Public Property [IsAccountActive]() As Boolean
                Get
                    Return CBool(Me("IsAccountActive"))
                End Get
                Set(ByVal value As Boolean)
                    Me("IsAccountActive") = value
                End Set
            End Property

            Public Property [ConnectionMode]() As String
                Get
                    Return CStr(Me("ConnectionMode"))
                End Get
                Set(ByVal value As String)
                    Me("ConnectionMode") = value
                End Set
            End Property

            Public Property [Allow]() As Long
                Get
                    Return CLng(Me("Allow"))
                End Get
                Set(ByVal value As Long)
                    Me("Allow") = value
                End Set
            End Property

            Public Property [Counter]() As Long
                Get
                    Return CLng(Me("Counter"))
                End Get
                Set(ByVal value As Long)
                    Me("Counter") = value
                End Set
            End Property

            Public Property [Keyword]() As String
                Get
                    Return CStr(Me("Keyword"))
                End Get
                Set(ByVal value As String)
                    Me("Keyword") = value
                End Set
            End Property

            Public Property [Notes]() As String
                Get
                    Return CStr(Me("Notes"))
                End Get
                Set(ByVal value As String)
                    Me("Notes") = value
                End Set
            End Property

        End Class

    End Class

End Namespace
