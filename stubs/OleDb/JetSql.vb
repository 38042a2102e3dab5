' Stand-in for the Jet OLE DB provider (see OleDbConnection.vb): the one place where the Jet SQL
' that the program writes becomes SQLite's, and where values go in and out as Jet keeps them.
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Module JetSql

        ''' <summary>
        ''' The SQLite text for the command, or Nothing when there is nothing to run yet (a CREATE
        ''' TABLE with no columns waits for its first ALTER TABLE ... ADD).
        ''' </summary>
        Function Prepare(ByVal Command As OleDbCommand) As String
            Dim Connection As OleDbConnection = Command.Connection
            If Connection Is Nothing OrElse Connection.Sqlite Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            Dim Sql As String = Command.CommandText.Trim
            Dim M As Match = Regex.Match(Sql, "^CREATE\s+TABLE\s+(\S+)$", RegexOptions.IgnoreCase)
            If M.Success Then
                Dim Name As String = M.Groups(1).Value
                If TableExists(Connection, Name) Then Throw New OleDbException("Table '" & Name & "' already exists.")
                Connection.PendingTables.Add(Name.ToLowerInvariant)
                Return Nothing
            End If
            M = Regex.Match(Sql, "^ALTER\s+TABLE\s+(\S+)\s+ADD\s+(?:COLUMN\s+)?(.+)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If M.Success AndAlso Connection.PendingTables.Remove(M.Groups(1).Value.ToLowerInvariant) Then
                Sql = "CREATE TABLE " & M.Groups(1).Value & " (" & M.Groups(2).Value & ")"
            ElseIf M.Success Then
                Sql = "ALTER TABLE " & M.Groups(1).Value & " ADD COLUMN " & M.Groups(2).Value
            End If
            M = Regex.Match(Sql, "^DROP\s+TABLE\s+(\S+)$", RegexOptions.IgnoreCase)
            If M.Success AndAlso Connection.PendingTables.Remove(M.Groups(1).Value.ToLowerInvariant) Then Return Nothing
            Return Translate(Sql)
        End Function

        Private Function TableExists(ByVal Connection As OleDbConnection, ByVal Name As String) As Boolean
            If Connection.PendingTables.Contains(Name.ToLowerInvariant) Then Return True
            Using Check As SqliteCommand = Connection.Sqlite.CreateCommand
                Check.CommandText = "SELECT count(*) FROM sqlite_master WHERE type = 'table' AND lower(name) = lower($name)"
                Check.Parameters.AddWithValue("$name", Name)
                Return CLng(Check.ExecuteScalar()) > 0
            End Using
        End Function

        ''' <summary>
        ''' Outside the quoted strings: bare numeric table names are quoted, a number run into a
        ''' keyword is parted from it, True and False become Jet's -1 and 0, and each ? or @name
        ''' marker becomes $p0, $p1, ... in the order it stands.
        ''' </summary>
        Function Translate(ByVal Sql As String) As String
            Dim Marker As Integer = 0
            Dim Parts() As String = Regex.Split(Sql, "('(?:[^']|'')*')")
            For i As Integer = 0 To Parts.Length - 1
                If Parts(i).StartsWith("'") Then Continue For
                Dim S As String = Parts(i)
                S = Regex.Replace(S, "\b(FROM|INTO|UPDATE|TABLE)(\s+)(\d+)\b", "$1$2""$3""", RegexOptions.IgnoreCase)
                S = Regex.Replace(S, "(?<=\d)(?=(AND|OR|ORDER)\b)", " ", RegexOptions.IgnoreCase)
                S = Regex.Replace(S, "\bTrue\b", "-1", RegexOptions.IgnoreCase)
                S = Regex.Replace(S, "\bFalse\b", "0", RegexOptions.IgnoreCase)
                S = Regex.Replace(S, "\?|@\w+", Function(Found As Match)
                                                    Marker += 1
                                                    Return "$p" & (Marker - 1)
                                                End Function)
                Parts(i) = S
            Next
            Return String.Join("", Parts)
        End Function

        ''' <summary>The value as Jet stores it: True as -1, a date as its OLE Automation number.</summary>
        Function ToStored(ByVal Value As Object) As Object
            If Value Is Nothing Then Return DBNull.Value
            If TypeOf Value Is Boolean Then Return If(CBool(Value), -1, 0)
            If TypeOf Value Is Date Then Return CDate(Value).ToOADate
            Return Value
        End Function

        ''' <summary>The type Jet gives a column of the declared type.</summary>
        Function ColumnType(ByVal Declared As String, ByVal Stored As Type) As Type
            Select Case Regex.Match(If(Declared, ""), "^\w*").Value.ToUpperInvariant
                Case "LOGICAL", "YESNO", "BIT", "BOOLEAN"
                    Return GetType(Boolean)
                Case "DATE", "DATETIME"
                    Return GetType(Date)
                Case "INT", "INTEGER", "LONG", "COUNTER"
                    Return GetType(Integer)
                Case "DOUBLE", "FLOAT", "REAL", "CURRENCY"
                    Return GetType(Double)
                Case "VARCHAR", "TEXT", "MEMO", "CHAR"
                    Return GetType(String)
                Case "IMAGE", "BINARY", "LONGBINARY", "BLOB"
                    Return GetType(Byte())
            End Select
            Return Stored
        End Function

        Function FromStored(ByVal Value As Object, ByVal Type As Type) As Object
            If Value Is DBNull.Value Then Return Value
            If Type Is GetType(Boolean) Then
                If TypeOf Value Is String Then Return CStr(Value) <> "0" And CStr(Value).ToLowerInvariant <> "false"
                Return CDbl(Value) <> 0
            End If
            If Type Is GetType(Date) Then
                If TypeOf Value Is String Then Return CDate(Value)
                Return Date.FromOADate(CDbl(Value))
            End If
            If Type Is GetType(Integer) Then Return CInt(Value)
            If Type Is GetType(Double) Then Return CDbl(Value)
            If Type Is GetType(String) Then Return CStr(Value)
            Return Value
        End Function

    End Module

End Namespace
