Partial Class mfMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents OilRunTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OilRunChoiceTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OilRun2Tool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OilRun4Tool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsdbRun As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents KMPriceTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KMPriceChoiceTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Run2Tool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Run4Tool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChartSaveTool As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAbout As System.Windows.Forms.ToolStripButton
    Friend WithEvents TOLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsbLeftMini As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbBottomMini As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlpMain As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbRenameCar As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssbCars As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MiniChart2 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents MiniChart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents tsdbPipe As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AllPipeTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtherPipeTool As System.Windows.Forms.ToolStripMenuItem
End Class
