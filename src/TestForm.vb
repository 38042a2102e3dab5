' Creates a tPics table, stores a chosen picture file in it as raw bytes, and shows the first
' stored row in a second picture box. Every database step reuses the adapter, command and
' connection held by mfMain: it resets the command text and connection before running it and
' reports failures through mfMain.SaveToReport. The buttons depend on each other in order. The
' table must exist, Browse must set OFD.FileName before the record button does anything, and the
' load button only shows a picture once a row has been inserted.
Imports System.Data.OleDb
Imports System.IO

Public Class TestForm
    Public dsLocalPic As New DataSet

    ''' <summary>
    ''' Opens this form inside mfMain instead of as a separate window.
    ''' </summary>
    Private Sub TestForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.MdiParent = mfMain
    End Sub

    ''' <summary>
    ''' Builds the table with one statement and then adds the columns one at a time. If the CREATE
    ''' fails, for example because tPics already exists, neither ALTER runs, and if the first ALTER
    ''' fails the second is skipped.
    ''' </summary>
    Private Sub bCreateTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCreateTable.Click
        Dim sSQL As String = "CREATE TABLE tPics"
        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.UpdateCommand.CommandText = sSQL
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            mfMain.SaveToReport("Ошибка!", "picx08x00: " & ex.Message)
            Return
        End Try

        sSQL = "ALTER TABLE tPics ADD NumberPic Int"

        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.UpdateCommand.CommandText = sSQL
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            mfMain.SaveToReport("Ошибка!", "picx08x01: " & ex.Message)
            Return
        End Try

        sSQL = "ALTER TABLE tPics ADD pPic IMAGE"

        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.UpdateCommand.CommandText = sSQL
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            mfMain.SaveToReport("Ошибка!", "picx08x02: " & ex.Message)
        End Try
    End Sub

    Private Sub bLoadPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bLoadPic.Click
        ' RestoreDirectory puts the process's current directory back after the dialog closes, so
        ' later relative paths are not moved to the folder the user browsed.
        OFD.RestoreDirectory = True
        OFD.InitialDirectory = Application.StartupPath
        OFD.Filter = "PNG|*.png|JPG|*.jpg"
        If OFD.ShowDialog = DialogResult.Cancel Then Exit Sub
        ' FromFile keeps the file locked until the image is disposed, so the previous one goes first.
        If pbPic.Image IsNot Nothing Then pbPic.Image.Dispose()
        pbPic.Image = Drawing.Image.FromFile(OFD.FileName)
    End Sub

    Private Sub bRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRec.Click
        Dim sSQL As String
        Dim aPicture() As Byte
        ' Nothing is recorded until a picture has been chosen with Browse.
        If OFD.FileName = "" Then Exit Sub
        ' The bytes come from the file on disk, not from pbPic. What gets stored is the encoded
        ' PNG or JPG content as it was saved.
        aPicture = GetPhoto(OFD.FileName)

        ' OLE DB binds parameters by position, so they must be added in the order of the VALUES
        ' list, after those of an earlier click are cleared.
        mfMain.ODDA.UpdateCommand.Parameters.Clear()
        mfMain.ODDA.UpdateCommand.Parameters.Add("@NP", OleDbType.Integer)
        ' Every inserted row gets NumberPic 0, so the ORDER BY in bLoad_Click does not set an
        ' order among them.
        mfMain.ODDA.UpdateCommand.Parameters("@NP").Value = 0
        mfMain.ODDA.UpdateCommand.Parameters.Add("@Pic", OleDbType.Binary)
        mfMain.ODDA.UpdateCommand.Parameters("@Pic").Value = aPicture

        sSQL = "INSERT INTO tPics (NumberPic, pPic) VALUES (@NP, @Pic)"

        mfMain.ODDA.UpdateCommand = mfMain.ODUC
        mfMain.ODDA.UpdateCommand.CommandText = sSQL
        mfMain.ODDA.UpdateCommand.Connection = mfMain.ODC
        Try
            mfMain.ODDA.UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception
            mfMain.SaveToReport("Ошибка!", "pic: " & ex.Message)
        End Try
    End Sub

    Private Sub bLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bLoad.Click
        Dim aPicture() As Byte
        mfMain.ODDA.SelectCommand.CommandText = "SELECT * FROM tPics ORDER BY NumberPic"
        ' Clearing first means Rows(0) comes from this fill and not from a row left by an earlier
        ' load.
        dsLocalPic.Clear()
        Try
            mfMain.ODDA.Fill(dsLocalPic, "tPics")
        Catch ex As Exception
            mfMain.SaveToReport("Ошибка!", "pic1: " & ex.Message)
            Return
        End Try
        ' With no rows in tPics there is no row 0 and nothing to show.
        If dsLocalPic.Tables("tPics").Rows.Count = 0 Then Return
        ' Only the first returned row is displayed, whatever else the table holds.
        aPicture = dsLocalPic.Tables("tPics").Rows(0)("pPic")
        ' The stream is left open because an image built with FromStream needs its stream for as
        ' long as the image is in use.
        Dim ms As New MemoryStream(aPicture)
        pbPicLoad.Image = Drawing.Image.FromStream(ms)
    End Sub

    ''' <summary>
    ''' Reads the whole file in one call, so a zero-length file gives an empty array. The reader and
    ''' stream are closed before the bytes are returned.
    ''' </summary>
    Public Shared Function GetPhoto(ByVal filePath As String) As Byte()
        Dim photo As FileStream = New FileStream(filePath, FileMode.Open, FileAccess.Read)
        Dim reader As BinaryReader = New BinaryReader(photo)
        Dim img As Byte() = reader.ReadBytes(photo.Length)
        reader.Close()
        photo.Close()
        Return img
    End Function


End Class
