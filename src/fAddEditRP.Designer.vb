<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fAddEditRP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fAddEditRP))
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblRP1 = New System.Windows.Forms.Label()
        Me.ciRecType = New ComboIcon.ComboIcon()
        Me.dtpStart = New System.Windows.Forms.DateTimePicker()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.lblRP4 = New System.Windows.Forms.Label()
        Me.tbSum = New System.Windows.Forms.TextBox()
        Me.tbComments = New System.Windows.Forms.TextBox()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.lblSum = New System.Windows.Forms.Label()
        Me.lblDateStart = New System.Windows.Forms.Label()
        Me.lblDateEnd = New System.Windows.Forms.Label()
        Me.ciPeriodRP = New ComboIcon.ComboIcon()
        Me.chbActive = New System.Windows.Forms.CheckBox()
        Me.chbAutoPay = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(263, 321)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "Сохранить"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(263, 357)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Отмена"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblRP1
        '
        Me.lblRP1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblRP1.Location = New System.Drawing.Point(12, 13)
        Me.lblRP1.Name = "lblRP1"
        Me.lblRP1.Size = New System.Drawing.Size(154, 20)
        Me.lblRP1.TabIndex = 2
        Me.lblRP1.Text = "Выберите тип записи:"
        Me.lblRP1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ciRecType
        '
        Me.ciRecType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ciRecType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ciRecType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ciRecType.FormattingEnabled = True
        Me.ciRecType.Location = New System.Drawing.Point(172, 12)
        Me.ciRecType.Name = "ciRecType"
        Me.ciRecType.Size = New System.Drawing.Size(167, 23)
        Me.ciRecType.TabIndex = 3
        '
        'dtpStart
        '
        Me.dtpStart.CalendarFont = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.dtpStart.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.dtpStart.Location = New System.Drawing.Point(172, 41)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(167, 22)
        Me.dtpStart.TabIndex = 4
        '
        'dtpEnd
        '
        Me.dtpEnd.CalendarFont = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.dtpEnd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.dtpEnd.Location = New System.Drawing.Point(172, 69)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(167, 22)
        Me.dtpEnd.TabIndex = 4
        '
        'lblRP4
        '
        Me.lblRP4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblRP4.Image = CType(resources.GetObject("lblRP4.Image"), System.Drawing.Image)
        Me.lblRP4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRP4.Location = New System.Drawing.Point(13, 98)
        Me.lblRP4.Name = "lblRP4"
        Me.lblRP4.Size = New System.Drawing.Size(153, 20)
        Me.lblRP4.TabIndex = 2
        Me.lblRP4.Text = "Периодичность:"
        Me.lblRP4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbSum
        '
        Me.tbSum.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbSum.Location = New System.Drawing.Point(171, 127)
        Me.tbSum.MaxLength = 256
        Me.tbSum.Name = "tbSum"
        Me.tbSum.Size = New System.Drawing.Size(168, 22)
        Me.tbSum.TabIndex = 6
        Me.tbSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbComments
        '
        Me.tbComments.Location = New System.Drawing.Point(15, 186)
        Me.tbComments.MaxLength = 249
        Me.tbComments.Multiline = True
        Me.tbComments.Name = "tbComments"
        Me.tbComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbComments.Size = New System.Drawing.Size(323, 129)
        Me.tbComments.TabIndex = 10
        '
        'lblComments
        '
        Me.lblComments.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblComments.Location = New System.Drawing.Point(12, 163)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(326, 20)
        Me.lblComments.TabIndex = 11
        Me.lblComments.Text = "Комментарии (249 символ(ов)):"
        Me.lblComments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSum
        '
        Me.lblSum.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblSum.Image = CType(resources.GetObject("lblSum.Image"), System.Drawing.Image)
        Me.lblSum.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSum.Location = New System.Drawing.Point(13, 128)
        Me.lblSum.Name = "lblSum"
        Me.lblSum.Size = New System.Drawing.Size(153, 20)
        Me.lblSum.TabIndex = 12
        Me.lblSum.Text = "Сумма, евро.:"
        Me.lblSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDateStart
        '
        Me.lblDateStart.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblDateStart.Image = CType(resources.GetObject("lblDateStart.Image"), System.Drawing.Image)
        Me.lblDateStart.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDateStart.Location = New System.Drawing.Point(12, 42)
        Me.lblDateStart.Name = "lblDateStart"
        Me.lblDateStart.Size = New System.Drawing.Size(154, 20)
        Me.lblDateStart.TabIndex = 13
        Me.lblDateStart.Text = "Дата начала:"
        Me.lblDateStart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDateEnd
        '
        Me.lblDateEnd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblDateEnd.Image = CType(resources.GetObject("lblDateEnd.Image"), System.Drawing.Image)
        Me.lblDateEnd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDateEnd.Location = New System.Drawing.Point(12, 70)
        Me.lblDateEnd.Name = "lblDateEnd"
        Me.lblDateEnd.Size = New System.Drawing.Size(154, 20)
        Me.lblDateEnd.TabIndex = 13
        Me.lblDateEnd.Text = "Дата завершения:"
        Me.lblDateEnd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ciPeriodRP
        '
        Me.ciPeriodRP.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ciPeriodRP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ciPeriodRP.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ciPeriodRP.FormattingEnabled = True
        Me.ciPeriodRP.Location = New System.Drawing.Point(171, 97)
        Me.ciPeriodRP.Name = "ciPeriodRP"
        Me.ciPeriodRP.Size = New System.Drawing.Size(167, 23)
        Me.ciPeriodRP.TabIndex = 3
        '
        'chbActive
        '
        Me.chbActive.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.chbActive.Image = CType(resources.GetObject("chbActive.Image"), System.Drawing.Image)
        Me.chbActive.Location = New System.Drawing.Point(15, 321)
        Me.chbActive.Name = "chbActive"
        Me.chbActive.Size = New System.Drawing.Size(168, 29)
        Me.chbActive.TabIndex = 14
        Me.chbActive.Text = "Активный платеж"
        Me.chbActive.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chbActive.UseVisualStyleBackColor = True
        '
        'chbAutoPay
        '
        Me.chbAutoPay.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.chbAutoPay.Image = CType(resources.GetObject("chbAutoPay.Image"), System.Drawing.Image)
        Me.chbAutoPay.Location = New System.Drawing.Point(15, 357)
        Me.chbAutoPay.Name = "chbAutoPay"
        Me.chbAutoPay.Size = New System.Drawing.Size(168, 29)
        Me.chbAutoPay.TabIndex = 14
        Me.chbAutoPay.Text = "Автодобавление"
        Me.chbAutoPay.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chbAutoPay.UseVisualStyleBackColor = True
        '
        'fAddEditRP
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(351, 394)
        Me.Controls.Add(Me.chbAutoPay)
        Me.Controls.Add(Me.chbActive)
        Me.Controls.Add(Me.lblDateEnd)
        Me.Controls.Add(Me.lblDateStart)
        Me.Controls.Add(Me.lblSum)
        Me.Controls.Add(Me.lblComments)
        Me.Controls.Add(Me.tbComments)
        Me.Controls.Add(Me.tbSum)
        Me.Controls.Add(Me.dtpEnd)
        Me.Controls.Add(Me.dtpStart)
        Me.Controls.Add(Me.ciPeriodRP)
        Me.Controls.Add(Me.ciRecType)
        Me.Controls.Add(Me.lblRP4)
        Me.Controls.Add(Me.lblRP1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fAddEditRP"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "fAddEditRP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblRP1 As System.Windows.Forms.Label
    Friend WithEvents ciRecType As ComboIcon.ComboIcon
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblRP4 As System.Windows.Forms.Label
    Friend WithEvents tbSum As System.Windows.Forms.TextBox
    Friend WithEvents tbComments As System.Windows.Forms.TextBox
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents lblSum As System.Windows.Forms.Label
    Friend WithEvents lblDateStart As System.Windows.Forms.Label
    Friend WithEvents lblDateEnd As System.Windows.Forms.Label
    Friend WithEvents ciPeriodRP As ComboIcon.ComboIcon
    Friend WithEvents chbActive As System.Windows.Forms.CheckBox
    Friend WithEvents chbAutoPay As System.Windows.Forms.CheckBox
End Class
