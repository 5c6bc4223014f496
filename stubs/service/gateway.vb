' Stand-in for the SMS gateway's web service. It keeps the settings and the accounts as the XML
' of starlink_ds and user_ds, starting from the seed files shipped beside it, for as long as the
' site runs; it hands out fresh copies, and set_setting / set_account replace the data with what
' the XML sent holds. It checks no API credentials and sends no text: Send only counts the numbers
' against the credits of the account named by user.
Imports System
Imports System.IO
Imports System.Data

Namespace service.starlink

    Public Class gateway
        Private ReadOnly _lock As New Object
        Private _settings As String = Seed("starlink_ds.xml")
        Private _accounts As String = Seed("user_ds.xml")

        Private Shared Function Seed(ByVal name As String) As String
            Using reader As New StreamReader(GetType(gateway).Assembly.GetManifestResourceStream(name))
                Return reader.ReadToEnd()
            End Using
        End Function

        Private Shared Function Load(Of T As {DataSet, New})(ByVal xml As String) As T
            Dim ds As New T
            ds.ReadXml(New StringReader(xml))
            ' A data set that a web service hands back holds unchanged rows, as loaded from its store.
            ds.AcceptChanges()
            Return ds
        End Function

        Public Function get_setting(ByVal user As String, ByVal password As String) As starlink_ds
            SyncLock _lock
                Return Load(Of starlink_ds)(_settings)
            End SyncLock
        End Function

        Public Function set_setting(ByVal user As String, ByVal password As String, ByVal xml As String) As String
            Dim ds As starlink_ds = Load(Of starlink_ds)(xml)
            SyncLock _lock
                _settings = ds.GetXml()
            End SyncLock
            Return "The settings are saved."
        End Function

        Public Function get_account(ByVal user As String, ByVal password As String) As user_ds
            SyncLock _lock
                Return Load(Of user_ds)(_accounts)
            End SyncLock
        End Function

        Public Function set_account(ByVal user As String, ByVal password As String, ByVal xml As String) As String
            Dim ds As user_ds = Load(Of user_ds)(xml)
            SyncLock _lock
                _accounts = ds.GetXml()
            End SyncLock
            Return "The accounts are saved."
        End Function

        Public Function AccountInformation(ByVal user As String, ByVal password As String) As String
            Dim row As user_ds.tblAccountRow = get_account(user, password).tblAccount.FindByLoginID(user)
            If row Is Nothing Then Return "Error: unknown account " & user
            If row.Allow < 0 Then Return "Account " & user & ": " & row.Counter & " credits used."
            Return "Account " & user & ": " & row.Counter & " credits used, " & (row.Allow - row.Counter) & " credits left."
        End Function

        ' numbers is a list of mobile numbers separated by ";".
        Public Function Send(ByVal from As String, ByVal numbers As String, ByVal text As String, ByVal user As String,
                             ByVal password As String, ByVal option1 As Boolean, ByVal option2 As Boolean, ByVal option3 As Boolean) As String
            Dim count As Long = numbers.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries).Length
            SyncLock _lock
                Dim ds As user_ds = Load(Of user_ds)(_accounts)
                Dim row As user_ds.tblAccountRow = ds.tblAccount.FindByLoginID(user)
                If row Is Nothing Then Return "Error: unknown account " & user
                If Not row.IsAccountActive Then Return "Error: account " & user & " is not active."
                If row.Allow >= 0 AndAlso row.Counter + count > row.Allow Then
                    Return "Error: account " & user & " has " & (row.Allow - row.Counter) & " credits left, " & count & " needed."
                End If
                row.Counter += count
                _accounts = ds.GetXml()
            End SyncLock
            Return "The server took the message for " & count & " numbers."
        End Function
    End Class

End Namespace
