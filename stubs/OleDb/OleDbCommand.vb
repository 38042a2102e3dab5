' Stand-in for the Jet OLE DB provider's command and parameters (see OleDbConnection.vb).
Imports Microsoft.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Integer] = 3
        [Double] = 5
        [Boolean] = 11
        [Date] = 7
        VarWChar = 202
        Binary = 128
    End Enum

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property OleDbType As OleDbType
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly Items As New List(Of OleDbParameter)

        Public Function Add(ByVal Name As String, ByVal Type As OleDbType) As OleDbParameter
            Dim P As New OleDbParameter With {.ParameterName = Name, .OleDbType = Type}
            Items.Add(P)
            Return P
        End Function

        Public Function AddWithValue(ByVal Name As String, ByVal Value As Object) As OleDbParameter
            Dim P As New OleDbParameter With {.ParameterName = Name, .Value = Value}
            Items.Add(P)
            Return P
        End Function

        Public Sub Clear()
            Items.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As OleDbParameter
            Get
                Return Items(Index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Name As String) As OleDbParameter
            Get
                ' A name with no parameter gives Nothing in this stub, where the real
                ' OleDbParameterCollection throws IndexOutOfRangeException.
                Return Items.Find(Function(P) P.ParameterName = Name)
            End Get
        End Property
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Function ExecuteNonQuery() As Integer
            Dim Sql As String = JetSql.Prepare(Me)
            If Sql Is Nothing Then Return 0
            Using Command As SqliteCommand = CreateSqliteCommand(Sql)
                Return Command.ExecuteNonQuery()
            End Using
        End Function

        Friend Function CreateSqliteCommand(ByVal Sql As String) As SqliteCommand
            Dim Command As SqliteCommand = Connection.Sqlite.CreateCommand
            Command.CommandText = Sql
            ' OLE DB binds the markers by position; JetSql numbered them $p0, $p1, ...
            For i As Integer = 0 To Parameters.Count - 1
                If Sql.Contains("$p" & i) Then Command.Parameters.AddWithValue("$p" & i, JetSql.ToStored(Parameters(i).Value))
            Next
            Return Command
        End Function
    End Class

End Namespace
