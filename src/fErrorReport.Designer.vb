<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fErrorReport
    Inherits System.Windows.Forms.Form

    'Форма(System.Windows.Forms.Form) переопределяет метод Dispose для очистки списка компонентов.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fErrorReport))
        Me.tbErrorReport = New System.Windows.Forms.TextBox
        Me.tsErrorReport = New System.Windows.Forms.ToolStrip
        Me.tslLength = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbClear = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tslVersion = New System.Windows.Forms.ToolStripLabel
        Me.lblWait = New System.Windows.Forms.Label
        Me.tsErrorReport.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbErrorReport
        '
        Me.tbErrorReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbErrorReport.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbErrorReport.Location = New System.Drawing.Point(0, 25)
        Me.tbErrorReport.MaxLength = 999999999
        Me.tbErrorReport.Multiline = True
        Me.tbErrorReport.Name = "tbErrorReport"
        Me.tbErrorReport.ReadOnly = True
        Me.tbErrorReport.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbErrorReport.Size = New System.Drawing.Size(292, 185)
        Me.tbErrorReport.TabIndex = 3
        Me.tbErrorReport.WordWrap = False
        '
        'tsErrorReport
        '
        Me.tsErrorReport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslLength, Me.ToolStripSeparator1, Me.tsbClear, Me.ToolStripSeparator2, Me.tslVersion})
        Me.tsErrorReport.Location = New System.Drawing.Point(0, 0)
        Me.tsErrorReport.Name = "tsErrorReport"
        Me.tsErrorReport.Size = New System.Drawing.Size(292, 25)
        Me.tsErrorReport.TabIndex = 5
        '
        'tslLength
        '
        Me.tslLength.Name = "tslLength"
        Me.tslLength.Size = New System.Drawing.Size(40, 22)
        Me.tslLength.Text = "Length"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbClear
        '
        Me.tsbClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClear.Image = CType(resources.GetObject("tsbClear.Image"), System.Drawing.Image)
        Me.tsbClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClear.Name = "tsbClear"
        Me.tsbClear.Size = New System.Drawing.Size(23, 22)
        Me.tsbClear.Text = "Очистить список"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tslVersion
        '
        Me.tslVersion.Name = "tslVersion"
        Me.tslVersion.Size = New System.Drawing.Size(90, 22)
        Me.tslVersion.Text = "Car's Statistics v."
        '
        'lblWait
        '
        Me.lblWait.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWait.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblWait.Location = New System.Drawing.Point(0, 0)
        Me.lblWait.Name = "lblWait"
        Me.lblWait.Size = New System.Drawing.Size(292, 210)
        Me.lblWait.TabIndex = 6
        Me.lblWait.Text = "Загрузка..."
        '
        'fErrorReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 210)
        Me.Controls.Add(Me.tbErrorReport)
        Me.Controls.Add(Me.tsErrorReport)
        Me.Controls.Add(Me.lblWait)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(300, 240)
        Me.Name = "fErrorReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Список ошибок"
        Me.tsErrorReport.ResumeLayout(False)
        Me.tsErrorReport.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbErrorReport As System.Windows.Forms.TextBox
    Friend WithEvents tsErrorReport As System.Windows.Forms.ToolStrip
    Friend WithEvents tslLength As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslVersion As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblWait As System.Windows.Forms.Label
End Class
