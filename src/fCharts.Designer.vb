<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fCharts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fCharts))
        Dim ChartArea5 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Me.lblNoCharts = New System.Windows.Forms.Label()
        Me.Chart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblNoCharts
        '
        Me.lblNoCharts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNoCharts.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblNoCharts.ForeColor = System.Drawing.Color.DarkRed
        Me.lblNoCharts.Location = New System.Drawing.Point(0, 0)
        Me.lblNoCharts.Name = "lblNoCharts"
        Me.lblNoCharts.Size = New System.Drawing.Size(443, 339)
        Me.lblNoCharts.TabIndex = 3
        Me.lblNoCharts.Text = resources.GetString("lblNoCharts.Text")
        Me.lblNoCharts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Chart
        '
        ChartArea5.Name = "ChartArea"
        Me.Chart.ChartAreas.Add(ChartArea5)
        Me.Chart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart.Location = New System.Drawing.Point(0, 0)
        Me.Chart.Name = "Chart"
        Me.Chart.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
        Me.Chart.Size = New System.Drawing.Size(443, 339)
        Me.Chart.TabIndex = 5
        '
        'fCharts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(443, 339)
        Me.Controls.Add(Me.Chart)
        Me.Controls.Add(Me.lblNoCharts)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(50, 50)
        Me.Name = "fCharts"
        Me.Text = "Графики"
        CType(Me.Chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblNoCharts As System.Windows.Forms.Label
    Friend WithEvents Chart As System.Windows.Forms.DataVisualization.Charting.Chart
End Class
