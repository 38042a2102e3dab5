<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fRenameCar
    Inherits System.Windows.Forms.Form

    'Форма переопределяет метод Dispose для очистки списка компонентов.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.lblRenameCar = New System.Windows.Forms.Label
        Me.tbNameCar = New System.Windows.Forms.TextBox
        Me.lblWarning = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(344, 63)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "Сохранить"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(428, 63)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "Отмена"
        '
        'lblRenameCar
        '
        Me.lblRenameCar.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblRenameCar.Location = New System.Drawing.Point(12, 14)
        Me.lblRenameCar.Name = "lblRenameCar"
        Me.lblRenameCar.Size = New System.Drawing.Size(182, 18)
        Me.lblRenameCar.TabIndex = 3
        Me.lblRenameCar.Text = "Новое название раздела"
        Me.lblRenameCar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbNameCar
        '
        Me.tbNameCar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbNameCar.Location = New System.Drawing.Point(200, 12)
        Me.tbNameCar.Name = "tbNameCar"
        Me.tbNameCar.Size = New System.Drawing.Size(303, 20)
        Me.tbNameCar.TabIndex = 0
        '
        'lblWarning
        '
        Me.lblWarning.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblWarning.ForeColor = System.Drawing.Color.DarkRed
        Me.lblWarning.Location = New System.Drawing.Point(12, 38)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(182, 19)
        Me.lblWarning.TabIndex = 4
        Me.lblWarning.Text = "Такой раздел уже существует!"
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblWarning.Visible = False
        '
        'fRenameCar
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(515, 98)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.tbNameCar)
        Me.Controls.Add(Me.lblRenameCar)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fRenameCar"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Переименовать раздел"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lblRenameCar As System.Windows.Forms.Label
    Friend WithEvents tbNameCar As System.Windows.Forms.TextBox
    Friend WithEvents lblWarning As System.Windows.Forms.Label

End Class
