Partial Class fStatistics
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Friend WithEvents tsHistory As System.Windows.Forms.ToolStrip

    Friend WithEvents lvHistory As System.Windows.Forms.ListView
    Friend WithEvents chName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents chSum As System.Windows.Forms.ColumnHeader
    Friend WithEvents chRun As System.Windows.Forms.ColumnHeader
    Friend WithEvents chOilPlus As System.Windows.Forms.ColumnHeader
    Friend WithEvents chOilMinus As System.Windows.Forms.ColumnHeader
    Friend WithEvents chPriceKM As System.Windows.Forms.ColumnHeader
    Friend WithEvents chStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents chComments As System.Windows.Forms.ColumnHeader
    Friend WithEvents chNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents tsbAllRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbOilRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUserRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbWashRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbTORec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbKASKORec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOSAGORec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGreenCardRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGaiRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPlusRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbMinusRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbShowSelectedRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSelectAllRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbReverseSelectedRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeselectAllRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNewRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEditRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbDeleteRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbExpotExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCreditRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbRepairRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbTuningRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOmyvRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbParkingRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbWheelRec As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmLV As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAutoWidth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoWidthContext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents scStstistics As System.Windows.Forms.SplitContainer
    Friend WithEvents gbAddEdit As System.Windows.Forms.GroupBox
#End Region

End Class
