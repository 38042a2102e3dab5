<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fConvertDB
    Inherits System.Windows.Forms.Form

    'Form переопределяет dispose для очистки списка компонентов.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fConvertDB))
        Me.ilConvertDB = New System.Windows.Forms.ImageList(Me.components)
        Me.chName = New System.Windows.Forms.ColumnHeader
        Me.chAction = New System.Windows.Forms.ColumnHeader
        Me.lvUpdateDB = New System.Windows.Forms.ListView
        Me.butCancel = New System.Windows.Forms.Button
        Me.butGo = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ilConvertDB
        '
        Me.ilConvertDB.ImageStream = CType(resources.GetObject("ilConvertDB.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilConvertDB.TransparentColor = System.Drawing.Color.Transparent
        Me.ilConvertDB.Images.SetKeyName(0, "Errors.png")
        Me.ilConvertDB.Images.SetKeyName(1, "check.png")
        Me.ilConvertDB.Images.SetKeyName(2, "arrow_right_blue.png")
        Me.ilConvertDB.Images.SetKeyName(3, "info.png")
        Me.ilConvertDB.Images.SetKeyName(4, "Delete.png")
        '
        'chName
        '
        Me.chName.Text = "Действие"
        Me.chName.Width = 290
        '
        'chAction
        '
        Me.chAction.Text = "Результат"
        Me.chAction.Width = 135
        '
        'lvUpdateDB
        '
        Me.lvUpdateDB.AutoArrange = False
        Me.lvUpdateDB.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName, Me.chAction})
        Me.lvUpdateDB.Dock = System.Windows.Forms.DockStyle.Top
        Me.lvUpdateDB.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvUpdateDB.Location = New System.Drawing.Point(2, 2)
        Me.lvUpdateDB.MultiSelect = False
        Me.lvUpdateDB.Name = "lvUpdateDB"
        Me.lvUpdateDB.ShowGroups = False
        Me.lvUpdateDB.ShowItemToolTips = True
        Me.lvUpdateDB.Size = New System.Drawing.Size(446, 106)
        Me.lvUpdateDB.SmallImageList = Me.ilConvertDB
        Me.lvUpdateDB.TabIndex = 0
        Me.lvUpdateDB.UseCompatibleStateImageBehavior = False
        Me.lvUpdateDB.View = System.Windows.Forms.View.Details
        '
        'butCancel
        '
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(5, 114)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(145, 21)
        Me.butCancel.TabIndex = 1
        Me.butCancel.Text = "Ничего не делать!"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'butGo
        '
        Me.butGo.Location = New System.Drawing.Point(300, 114)
        Me.butGo.Name = "butGo"
        Me.butGo.Size = New System.Drawing.Size(145, 21)
        Me.butGo.TabIndex = 1
        Me.butGo.Text = "Обновить базу данных!"
        Me.butGo.UseVisualStyleBackColor = True
        '
        'fConvertDB
        '
        Me.AcceptButton = Me.butGo
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(450, 140)
        Me.ControlBox = False
        Me.Controls.Add(Me.butGo)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.lvUpdateDB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fConvertDB"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Обновление базы данных"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ilConvertDB As System.Windows.Forms.ImageList
    Friend WithEvents chName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chAction As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvUpdateDB As System.Windows.Forms.ListView
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butGo As System.Windows.Forms.Button
End Class
