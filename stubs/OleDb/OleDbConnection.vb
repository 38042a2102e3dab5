' Stand-in for the Jet OLE DB provider (System.Data.OleDb with Microsoft.Jet.OLEDB.4.0), which is a
' Windows DLL; under Mono every System.Data.OleDb call throws. The database file named by
' "Data Source" is a SQLite file, reached through Microsoft.Data.Sqlite. Only the members the
' program calls are here; the Jet SQL it writes is translated in JetSql.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Public Property ConnectionString As String = ""

        Friend Sqlite As SqliteConnection
        ' Tables made by a CREATE TABLE with no columns; SQLite makes them at their first column.
        Friend PendingTables As New List(Of String)

        Public Sub Open()
            Dim Source As Match = Regex.Match(ConnectionString, "Data Source\s*=\s*(""([^""]*)""|([^;]*))", RegexOptions.IgnoreCase)
            Dim FileName As String = (Source.Groups(2).Value & Source.Groups(3).Value).Trim
            ' Jet opens an existing file only, relative to the working directory.
            If FileName = "" OrElse Not File.Exists(FileName) Then
                Throw New OleDbException("Could not find file '" & Path.GetFullPath(If(FileName = "", ".", FileName)) & "'.")
            End If
            Close()
            Sqlite = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = FileName, .Mode = SqliteOpenMode.ReadWrite, .Pooling = False}.ToString)
            Try
                Sqlite.Open()
                ' A file that is not a database fails here, as Jet fails on a damaged file.
                Using Check As SqliteCommand = Sqlite.CreateCommand
                    Check.CommandText = "SELECT count(*) FROM sqlite_master"
                    Check.ExecuteScalar()
                End Using
            Catch ex As SqliteException
                Close()
                Throw New OleDbException("Unrecognized database format '" & Path.GetFullPath(FileName) & "'.", ex)
            End Try
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then
                Sqlite.Dispose()
                Sqlite = Nothing
            End If
            PendingTables.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

    Public Class OleDbException
        Inherits Exception

        Public Sub New(ByVal Message As String, Optional ByVal Inner As Exception = Nothing)
            MyBase.New(Message, Inner)
        End Sub
    End Class

End Namespace
