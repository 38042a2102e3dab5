' Stand-in for the Jet OLE DB provider's data adapter (see OleDbConnection.vb).
Imports Microsoft.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand
        Public Property UpdateCommand As OleDbCommand

        ''' <summary>
        ''' Reads the rows of SelectCommand into the named table, made with the column types Jet
        ''' gives; an existing table gets the rows appended, as DbDataAdapter.Fill does.
        ''' </summary>
        Public Function Fill(ByVal DataSet As DataSet, ByVal SrcTable As String) As Integer
            Dim Sql As String = JetSql.Prepare(SelectCommand)
            Dim Table As DataTable = If(DataSet.Tables.Contains(SrcTable), DataSet.Tables(SrcTable), DataSet.Tables.Add(SrcTable))
            Dim Count As Integer = 0
            Using Command As SqliteCommand = SelectCommand.CreateSqliteCommand(Sql)
                Using Reader As SqliteDataReader = Command.ExecuteReader()
                    Dim Types(Reader.FieldCount - 1) As Type
                    For i As Integer = 0 To Reader.FieldCount - 1
                        Types(i) = JetSql.ColumnType(Reader.GetDataTypeName(i), Reader.GetFieldType(i))
                        If Not Table.Columns.Contains(Reader.GetName(i)) Then Table.Columns.Add(Reader.GetName(i), Types(i))
                    Next
                    While Reader.Read()
                        Dim Row As DataRow = Table.NewRow
                        For i As Integer = 0 To Reader.FieldCount - 1
                            Row(Reader.GetName(i)) = JetSql.FromStored(Reader.GetValue(i), Types(i))
                        Next
                        Table.Rows.Add(Row)
                        Count += 1
                    End While
                End Using
            End Using
            Table.AcceptChanges()
            Return Count
        End Function
    End Class

End Namespace
