' Holds the field side of the fStatistics form: the Windows Forms controls it shows (date, sum and
' run inputs, a record-type group, a three-page tab control with a tree and a regular-pay list,
' each with its own context menu) and the variables that carry state between its handlers. Because
' the class is Partial, these fields are shared with every other part of fStatistics, and the
' Public ones can also be read and set by any class holding an instance. No field is initialised
' here, so every Boolean starts False, every number 0, every String Nothing and every Date
' Date.MinValue.
Imports System.Windows.Forms.DataVisualization.Charting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class fStatistics
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses on this class's methods bind to the control's events;
    ''' assigning a different control to the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents bOK As System.Windows.Forms.Button
    Friend WithEvents bCancel As System.Windows.Forms.Button
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents tbSum As System.Windows.Forms.TextBox
    Friend WithEvents lblSum As System.Windows.Forms.Label
    Friend WithEvents chbRun As System.Windows.Forms.CheckBox
    Friend WithEvents tbRun As System.Windows.Forms.TextBox
    Friend WithEvents lblPrevRun As System.Windows.Forms.Label
    Friend WithEvents lblNextRun As System.Windows.Forms.Label
    Friend WithEvents gbRecType As System.Windows.Forms.GroupBox
    Friend WithEvents ciRecType As ComboIcon.ComboIcon
    Friend WithEvents cbRecOther As System.Windows.Forms.ComboBox
    Friend WithEvents tbOil As System.Windows.Forms.TextBox
    Friend WithEvents tbComments As System.Windows.Forms.TextBox
    Friend WithEvents lblComments As System.Windows.Forms.Label
    ''' <summary>
    ''' When rbPlus and rbMinus share a parent container, checking one automatically unchecks the
    ''' other.
    ''' </summary>
    Friend WithEvents rbPlus As System.Windows.Forms.RadioButton
    Friend WithEvents rbMinus As System.Windows.Forms.RadioButton
    Friend WithEvents tcStatistics As System.Windows.Forms.TabControl
    Friend WithEvents tp1 As System.Windows.Forms.TabPage
    Friend WithEvents tp2 As System.Windows.Forms.TabPage
    Friend WithEvents tvStatistic As System.Windows.Forms.TreeView
    Friend WithEvents cmTree As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopySelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExpandAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCollapseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tp3 As System.Windows.Forms.TabPage
    Friend WithEvents ilHistory As System.Windows.Forms.ImageList
    ''' <summary>
    ''' lvRegularPay has eight column headers declared here (six on the following lines plus
    ''' chLastDate and chTypeRP); their on-screen order follows the order they are added to Columns,
    ''' not this declaration order.
    ''' </summary>
    Friend WithEvents lvRegularPay As System.Windows.Forms.ListView
    Friend WithEvents chActiveRP As System.Windows.Forms.ColumnHeader
    Friend WithEvents chStartRP As System.Windows.Forms.ColumnHeader
    Friend WithEvents chEndRP As System.Windows.Forms.ColumnHeader
    Friend WithEvents chPeriodRP As System.Windows.Forms.ColumnHeader
    Friend WithEvents chSummRP As System.Windows.Forms.ColumnHeader
    Friend WithEvents chCommentRP As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmsRegularPay As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAddRegularPay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRegularPay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDeleteRegularPay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chLastDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents chTypeRP As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuRunRegularPay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCategories As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

    Private EndLoad As Boolean
    ''' <summary>
    ''' Until assigned, FirstDateRec holds Date.MinValue (1 January of year 1), so any comparison
    ''' made before then treats every real date as later.
    ''' </summary>
    Private FirstDateRec As Date 'Дата первой записи
    Public LastIRP As Integer
    Private LRP As String
    Public CarTable As Integer
    Private CarRow As Integer
    ''' <summary>
    ''' Like the other String fields, txtQLocal is Nothing until assigned; &amp; treats Nothing as
    ''' an empty string, but calling a member such as Length on it throws NullReferenceException.
    ''' </summary>
    Private txtQLocal As String

    Private NoRec As Boolean

    Private MeCurrency As Integer
    Public CurrencyDec As String
    Public NewRun As Integer

    Public PrevLastSet As Boolean
    Private OilMinus As Boolean
    Private PriceKM As Boolean
    Private PlusMinus As Boolean
    Private BW As Boolean
    Private GridShow As Boolean
    ''' <summary>
    ''' These totals are Doubles, so adding many decimal amounts can leave binary rounding residue
    ''' (0.1 + 0.2 gives 0.30000000000000004); results need rounding or formatting before display or
    ''' equality tests.
    ''' </summary>
    Public MassPay As Double
    Public MassOil As Double
    Public MassOilRun As Double
    Public MassOilPay As Double
    Public MassWashPay As Double
    ''' <summary>
    ''' MassWashRaz and MassOilRaz are Integers among Doubles; a Double assigned to them is rounded
    ''' half to even, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public MassWashRaz As Integer
    Public MassOilRaz As Integer
    Public MassTOPay As Double
    Public MassTO As Integer
    Public MassGaiPay As Double
    Public MassOSAGOPay As Double
    Public MassGREENPay As Double
    Public MassKASKOPay As Double
    Public MassOmyvPay As Double
    Public MassParkingPay As Double
    Public MassRepairPay As Double
    Public MassWheelPay As Double
    Public MassTuningPay As Double
    Public MassCreditPay As Double
    Public MassOtherPay As Double

    ''' <summary>
    ''' CurRun and PrevRun are Double while LastRun is Integer; mixing them widens arithmetic to
    ''' Double, and storing such a result back in LastRun rounds it the same way.
    ''' </summary>
    Public CurRun As Double 'Тек-й пробег
    Public PrevRun As Double  'Пробег при предыдущей записи
    Public PrevOilRun As Double
    Public PrevOilRun1 As Double
    Public CurOilRun As Double
    Public CurOilRun1 As Double
    Public LastNumberCurr As Integer 'Максимальный номер в гриде
    Public LastRun As Integer ' Пробег при последней серии
    Private TODeltaCurr As Integer ' Промежуточная величина для гарантии
    Public PayKM As Double
    Public NoteTORun As Integer
    Public TORunDay As Date

    Public KASKOYN As Boolean

    Public VfD As Integer ' Мерять в километрах / милях

    ''' <summary>
    ''' Fields from here down are Private, so unlike LastIRP or NewRun they can be read and set only
    ''' inside fStatistics.
    ''' </summary>
    Private NoRecS As Boolean
    Private FIndex As Integer
    Private txtString As String ' Текст запроса на поиск данных в таблице
    Private txtNumberPay As String
    Private txtSumPay As String
    Private txtCurrentRun As String
    Private txtLastOil As String
    Private SaveOK As Boolean

    Private tmpAllLabel As String
    Private tmpManyLabel As String
    Private tmpRunLabel As String
    Private tmpTOLabel As Integer
    Private tmpTOLabelDay As Integer 'Day to day between replacement
    Private NoRP As Boolean 'No regular pay
End Class
