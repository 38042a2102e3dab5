<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestForm
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.bCreateTable = New System.Windows.Forms.Button()
        Me.pbPic = New System.Windows.Forms.PictureBox()
        Me.bLoadPic = New System.Windows.Forms.Button()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.bRec = New System.Windows.Forms.Button()
        Me.bLoad = New System.Windows.Forms.Button()
        Me.pbPicLoad = New System.Windows.Forms.PictureBox()
        CType(Me.pbPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPicLoad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bCreateTable
        '
        Me.bCreateTable.Location = New System.Drawing.Point(12, 12)
        Me.bCreateTable.Name = "bCreateTable"
        Me.bCreateTable.Size = New System.Drawing.Size(95, 26)
        Me.bCreateTable.TabIndex = 0
        Me.bCreateTable.Text = "Create table"
        Me.bCreateTable.UseVisualStyleBackColor = True
        '
        'pbPic
        '
        Me.pbPic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbPic.Location = New System.Drawing.Point(12, 68)
        Me.pbPic.Name = "pbPic"
        Me.pbPic.Size = New System.Drawing.Size(16, 16)
        Me.pbPic.TabIndex = 1
        Me.pbPic.TabStop = False
        '
        'bLoadPic
        '
        Me.bLoadPic.Location = New System.Drawing.Point(34, 68)
        Me.bLoadPic.Name = "bLoadPic"
        Me.bLoadPic.Size = New System.Drawing.Size(73, 23)
        Me.bLoadPic.TabIndex = 2
        Me.bLoadPic.Text = "Browse"
        Me.bLoadPic.UseVisualStyleBackColor = True
        '
        'OFD
        '
        '
        'bRec
        '
        Me.bRec.Location = New System.Drawing.Point(34, 97)
        Me.bRec.Name = "bRec"
        Me.bRec.Size = New System.Drawing.Size(73, 25)
        Me.bRec.TabIndex = 3
        Me.bRec.Text = "Record"
        Me.bRec.UseVisualStyleBackColor = True
        '
        'bLoad
        '
        Me.bLoad.Location = New System.Drawing.Point(34, 128)
        Me.bLoad.Name = "bLoad"
        Me.bLoad.Size = New System.Drawing.Size(73, 25)
        Me.bLoad.TabIndex = 3
        Me.bLoad.Text = "Load"
        Me.bLoad.UseVisualStyleBackColor = True
        '
        'pbPicLoad
        '
        Me.pbPicLoad.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbPicLoad.Location = New System.Drawing.Point(12, 128)
        Me.pbPicLoad.Name = "pbPicLoad"
        Me.pbPicLoad.Size = New System.Drawing.Size(16, 16)
        Me.pbPicLoad.TabIndex = 1
        Me.pbPicLoad.TabStop = False
        '
        'TestForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 458)
        Me.Controls.Add(Me.bLoad)
        Me.Controls.Add(Me.bRec)
        Me.Controls.Add(Me.bLoadPic)
        Me.Controls.Add(Me.pbPicLoad)
        Me.Controls.Add(Me.pbPic)
        Me.Controls.Add(Me.bCreateTable)
        Me.Name = "TestForm"
        Me.Text = "TestForm"
        CType(Me.pbPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPicLoad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bCreateTable As System.Windows.Forms.Button
    Friend WithEvents pbPic As System.Windows.Forms.PictureBox
    Friend WithEvents bLoadPic As System.Windows.Forms.Button
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents bRec As System.Windows.Forms.Button
    Friend WithEvents bLoad As System.Windows.Forms.Button
    Friend WithEvents pbPicLoad As System.Windows.Forms.PictureBox
End Class
