Partial Class fStatistics
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fStatistics))
        Me.tsHistory = New System.Windows.Forms.ToolStrip()
        Me.tsbNewRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbEditRec = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbDeleteRec = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbExpotExcel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCategories = New System.Windows.Forms.ToolStripButton()
        Me.tsbAllRec = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbOilRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbUserRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbWashRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbOmyvRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbParkingRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbTORec = New System.Windows.Forms.ToolStripButton()
        Me.tsbRepairRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbWheelRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbTuningRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbCreditRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbKASKORec = New System.Windows.Forms.ToolStripButton()
        Me.tsbOSAGORec = New System.Windows.Forms.ToolStripButton()
        Me.tsbGreenCardRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbGaiRec = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPlusRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbMinusRec = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbShowSelectedRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbSelectAllRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbReverseSelectedRec = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeselectAllRec = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.lvHistory = New System.Windows.Forms.ListView()
        Me.chName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chSum = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chRun = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chOilPlus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chOilMinus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chPriceKM = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chComments = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmLV = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAutoWidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoWidthContext = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBW = New System.Windows.Forms.ToolStripMenuItem()
        Me.scStstistics = New System.Windows.Forms.SplitContainer()
        Me.gbAddEdit = New System.Windows.Forms.GroupBox()
        Me.tbComments = New System.Windows.Forms.TextBox()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.gbRecType = New System.Windows.Forms.GroupBox()
        Me.rbPlus = New System.Windows.Forms.RadioButton()
        Me.rbMinus = New System.Windows.Forms.RadioButton()
        Me.tbOil = New System.Windows.Forms.TextBox()
        Me.cbRecOther = New System.Windows.Forms.ComboBox()
        Me.ciRecType = New ComboIcon.ComboIcon()
        Me.lblNextRun = New System.Windows.Forms.Label()
        Me.lblPrevRun = New System.Windows.Forms.Label()
        Me.tbRun = New System.Windows.Forms.TextBox()
        Me.tbSum = New System.Windows.Forms.TextBox()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.lblSum = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.bOK = New System.Windows.Forms.Button()
        Me.bCancel = New System.Windows.Forms.Button()
        Me.chbRun = New System.Windows.Forms.CheckBox()
        Me.tcStatistics = New System.Windows.Forms.TabControl()
        Me.tp1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tp2 = New System.Windows.Forms.TabPage()
        Me.tvStatistic = New System.Windows.Forms.TreeView()
        Me.cmTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopySelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExpandAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCollapseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tp3 = New System.Windows.Forms.TabPage()
        Me.lvRegularPay = New System.Windows.Forms.ListView()
        Me.chActiveRP = New System.Windows.Forms.ColumnHeader()
        Me.chStartRP = New System.Windows.Forms.ColumnHeader()
        Me.chEndRP = New System.Windows.Forms.ColumnHeader()
        Me.chPeriodRP = New System.Windows.Forms.ColumnHeader()
        Me.chSummRP = New System.Windows.Forms.ColumnHeader()
        Me.chCommentRP = New System.Windows.Forms.ColumnHeader()
        Me.chLastDate = New System.Windows.Forms.ColumnHeader()
        Me.chTypeRP = New System.Windows.Forms.ColumnHeader()
        Me.cmsRegularPay = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRunRegularPay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAddRegularPay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditRegularPay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDeleteRegularPay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ilHistory = New System.Windows.Forms.ImageList(Me.components)
        Me.tsHistory.SuspendLayout()
        Me.cmLV.SuspendLayout()
        CType(Me.scStstistics, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scStstistics.Panel1.SuspendLayout()
        Me.scStstistics.Panel2.SuspendLayout()
        Me.scStstistics.SuspendLayout()
        Me.gbAddEdit.SuspendLayout()
        Me.gbRecType.SuspendLayout()
        Me.tcStatistics.SuspendLayout()
        Me.tp1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tp2.SuspendLayout()
        Me.cmTree.SuspendLayout()
        Me.tp3.SuspendLayout()
        Me.cmsRegularPay.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHistory
        '
        Me.tsHistory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNewRec, Me.tsbEditRec, Me.ToolStripSeparator4, Me.tsbDeleteRec, Me.ToolStripSeparator5, Me.ToolStripSeparator6, Me.tsbExpotExcel, Me.ToolStripSeparator7, Me.ToolStripSeparator2, Me.tsbCategories, Me.tsbAllRec, Me.ToolStripSeparator1, Me.tsbOilRec, Me.tsbUserRec, Me.tsbWashRec, Me.tsbOmyvRec, Me.tsbParkingRec, Me.tsbTORec, Me.tsbRepairRec, Me.tsbWheelRec, Me.tsbTuningRec, Me.tsbCreditRec, Me.tsbKASKORec, Me.tsbOSAGORec, Me.tsbGreenCardRec, Me.tsbGaiRec, Me.ToolStripSeparator8, Me.tsbPlusRec, Me.tsbMinusRec, Me.ToolStripSeparator3, Me.tsbShowSelectedRec, Me.tsbSelectAllRec, Me.tsbReverseSelectedRec, Me.tsbDeselectAllRec, Me.ToolStripSeparator11})
        Me.tsHistory.Location = New System.Drawing.Point(0, 0)
        Me.tsHistory.Name = "tsHistory"
        Me.tsHistory.Size = New System.Drawing.Size(690, 25)
        Me.tsHistory.TabIndex = 0
        Me.tsHistory.Text = "ToolStrip1"
        '
        'tsbNewRec
        '
        Me.tsbNewRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNewRec.Image = CType(resources.GetObject("tsbNewRec.Image"), System.Drawing.Image)
        Me.tsbNewRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNewRec.Name = "tsbNewRec"
        Me.tsbNewRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbNewRec.Text = "Новая запись"
        '
        'tsbEditRec
        '
        Me.tsbEditRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEditRec.Image = CType(resources.GetObject("tsbEditRec.Image"), System.Drawing.Image)
        Me.tsbEditRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEditRec.Name = "tsbEditRec"
        Me.tsbEditRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbEditRec.Text = "Редактировать запись"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tsbDeleteRec
        '
        Me.tsbDeleteRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteRec.Image = CType(resources.GetObject("tsbDeleteRec.Image"), System.Drawing.Image)
        Me.tsbDeleteRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteRec.Name = "tsbDeleteRec"
        Me.tsbDeleteRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbDeleteRec.Text = "Удалить запись"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'tsbExpotExcel
        '
        Me.tsbExpotExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExpotExcel.Image = CType(resources.GetObject("tsbExpotExcel.Image"), System.Drawing.Image)
        Me.tsbExpotExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExpotExcel.Name = "tsbExpotExcel"
        Me.tsbExpotExcel.Size = New System.Drawing.Size(23, 22)
        Me.tsbExpotExcel.Text = "Экспорт в Excel"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbCategories
        '
        Me.tsbCategories.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCategories.Image = CType(resources.GetObject("tsbCategories.Image"), System.Drawing.Image)
        Me.tsbCategories.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCategories.Name = "tsbCategories"
        Me.tsbCategories.Size = New System.Drawing.Size(23, 22)
        Me.tsbCategories.Text = "Показать по категориям"
        '
        'tsbAllRec
        '
        Me.tsbAllRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAllRec.Image = CType(resources.GetObject("tsbAllRec.Image"), System.Drawing.Image)
        Me.tsbAllRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAllRec.Name = "tsbAllRec"
        Me.tsbAllRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbAllRec.Text = "Показать все записи"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbOilRec
        '
        Me.tsbOilRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOilRec.Image = CType(resources.GetObject("tsbOilRec.Image"), System.Drawing.Image)
        Me.tsbOilRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOilRec.Name = "tsbOilRec"
        Me.tsbOilRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbOilRec.Text = "Заправки"
        '
        'tsbUserRec
        '
        Me.tsbUserRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUserRec.Image = CType(resources.GetObject("tsbUserRec.Image"), System.Drawing.Image)
        Me.tsbUserRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUserRec.Name = "tsbUserRec"
        Me.tsbUserRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbUserRec.Text = "Пользовательские"
        '
        'tsbWashRec
        '
        Me.tsbWashRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWashRec.Image = CType(resources.GetObject("tsbWashRec.Image"), System.Drawing.Image)
        Me.tsbWashRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWashRec.Name = "tsbWashRec"
        Me.tsbWashRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbWashRec.Text = "Мойки"
        '
        'tsbOmyvRec
        '
        Me.tsbOmyvRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOmyvRec.Image = CType(resources.GetObject("tsbOmyvRec.Image"), System.Drawing.Image)
        Me.tsbOmyvRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOmyvRec.Name = "tsbOmyvRec"
        Me.tsbOmyvRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbOmyvRec.Text = "Омывайка"
        '
        'tsbParkingRec
        '
        Me.tsbParkingRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbParkingRec.Image = CType(resources.GetObject("tsbParkingRec.Image"), System.Drawing.Image)
        Me.tsbParkingRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbParkingRec.Name = "tsbParkingRec"
        Me.tsbParkingRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbParkingRec.Text = "Парковка"
        '
        'tsbTORec
        '
        Me.tsbTORec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTORec.Image = CType(resources.GetObject("tsbTORec.Image"), System.Drawing.Image)
        Me.tsbTORec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTORec.Name = "tsbTORec"
        Me.tsbTORec.Size = New System.Drawing.Size(23, 22)
        Me.tsbTORec.Text = "ТО"
        '
        'tsbRepairRec
        '
        Me.tsbRepairRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRepairRec.Image = CType(resources.GetObject("tsbRepairRec.Image"), System.Drawing.Image)
        Me.tsbRepairRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRepairRec.Name = "tsbRepairRec"
        Me.tsbRepairRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbRepairRec.Text = "Ремонт"
        '
        'tsbWheelRec
        '
        Me.tsbWheelRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWheelRec.Image = CType(resources.GetObject("tsbWheelRec.Image"), System.Drawing.Image)
        Me.tsbWheelRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWheelRec.Name = "tsbWheelRec"
        Me.tsbWheelRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbWheelRec.Text = "Колеса/шиномонтаж"
        '
        'tsbTuningRec
        '
        Me.tsbTuningRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTuningRec.Image = CType(resources.GetObject("tsbTuningRec.Image"), System.Drawing.Image)
        Me.tsbTuningRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTuningRec.Name = "tsbTuningRec"
        Me.tsbTuningRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbTuningRec.Text = "Тюнинг"
        '
        'tsbCreditRec
        '
        Me.tsbCreditRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCreditRec.Image = CType(resources.GetObject("tsbCreditRec.Image"), System.Drawing.Image)
        Me.tsbCreditRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCreditRec.Name = "tsbCreditRec"
        Me.tsbCreditRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbCreditRec.Text = "Кредит/Лизинг"
        '
        'tsbKASKORec
        '
        Me.tsbKASKORec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbKASKORec.Image = CType(resources.GetObject("tsbKASKORec.Image"), System.Drawing.Image)
        Me.tsbKASKORec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbKASKORec.Name = "tsbKASKORec"
        Me.tsbKASKORec.Size = New System.Drawing.Size(23, 22)
        Me.tsbKASKORec.Text = "КАСКО"
        '
        'tsbOSAGORec
        '
        Me.tsbOSAGORec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOSAGORec.Image = CType(resources.GetObject("tsbOSAGORec.Image"), System.Drawing.Image)
        Me.tsbOSAGORec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOSAGORec.Name = "tsbOSAGORec"
        Me.tsbOSAGORec.Size = New System.Drawing.Size(23, 22)
        Me.tsbOSAGORec.Text = "ОСАГО"
        '
        'tsbGreenCardRec
        '
        Me.tsbGreenCardRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGreenCardRec.Image = CType(resources.GetObject("tsbGreenCardRec.Image"), System.Drawing.Image)
        Me.tsbGreenCardRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGreenCardRec.Name = "tsbGreenCardRec"
        Me.tsbGreenCardRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbGreenCardRec.Text = "ГринКард"
        '
        'tsbGaiRec
        '
        Me.tsbGaiRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbGaiRec.Image = CType(resources.GetObject("tsbGaiRec.Image"), System.Drawing.Image)
        Me.tsbGaiRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbGaiRec.Name = "tsbGaiRec"
        Me.tsbGaiRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbGaiRec.Text = "Штрафы"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'tsbPlusRec
        '
        Me.tsbPlusRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPlusRec.Image = CType(resources.GetObject("tsbPlusRec.Image"), System.Drawing.Image)
        Me.tsbPlusRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPlusRec.Name = "tsbPlusRec"
        Me.tsbPlusRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbPlusRec.Text = "Доходы"
        '
        'tsbMinusRec
        '
        Me.tsbMinusRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMinusRec.Image = CType(resources.GetObject("tsbMinusRec.Image"), System.Drawing.Image)
        Me.tsbMinusRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMinusRec.Name = "tsbMinusRec"
        Me.tsbMinusRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbMinusRec.Text = "Расходы"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbShowSelectedRec
        '
        Me.tsbShowSelectedRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbShowSelectedRec.Image = CType(resources.GetObject("tsbShowSelectedRec.Image"), System.Drawing.Image)
        Me.tsbShowSelectedRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowSelectedRec.Name = "tsbShowSelectedRec"
        Me.tsbShowSelectedRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbShowSelectedRec.Text = "Показать только выбранные для графиков записи"
        '
        'tsbSelectAllRec
        '
        Me.tsbSelectAllRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSelectAllRec.Image = CType(resources.GetObject("tsbSelectAllRec.Image"), System.Drawing.Image)
        Me.tsbSelectAllRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSelectAllRec.Name = "tsbSelectAllRec"
        Me.tsbSelectAllRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbSelectAllRec.Text = "Выбрать все записи"
        '
        'tsbReverseSelectedRec
        '
        Me.tsbReverseSelectedRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReverseSelectedRec.Image = CType(resources.GetObject("tsbReverseSelectedRec.Image"), System.Drawing.Image)
        Me.tsbReverseSelectedRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReverseSelectedRec.Name = "tsbReverseSelectedRec"
        Me.tsbReverseSelectedRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbReverseSelectedRec.Text = "Инвертировать выбор записей"
        '
        'tsbDeselectAllRec
        '
        Me.tsbDeselectAllRec.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeselectAllRec.Image = CType(resources.GetObject("tsbDeselectAllRec.Image"), System.Drawing.Image)
        Me.tsbDeselectAllRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeselectAllRec.Name = "tsbDeselectAllRec"
        Me.tsbDeselectAllRec.Size = New System.Drawing.Size(23, 22)
        Me.tsbDeselectAllRec.Text = "Сбросить выбор всех записей"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'lvHistory
        '
        Me.lvHistory.CheckBoxes = True
        Me.lvHistory.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName, Me.chDate, Me.chSum, Me.chRun, Me.chOilPlus, Me.chOilMinus, Me.chPriceKM, Me.chStatus, Me.chComments, Me.chNumber})
        Me.lvHistory.ContextMenuStrip = Me.cmLV
        Me.lvHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvHistory.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lvHistory.FullRowSelect = True
        Me.lvHistory.GridLines = True
        Me.lvHistory.HideSelection = False
        Me.lvHistory.Location = New System.Drawing.Point(3, 3)
        Me.lvHistory.MultiSelect = False
        Me.lvHistory.Name = "lvHistory"
        Me.lvHistory.ShowItemToolTips = True
        Me.lvHistory.Size = New System.Drawing.Size(401, 389)
        Me.lvHistory.TabIndex = 1
        Me.lvHistory.UseCompatibleStateImageBehavior = False
        '
        'chName
        '
        Me.chName.Text = "Событие"
        '
        'chDate
        '
        Me.chDate.Text = "▲ Дата"
        Me.chDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chSum
        '
        Me.chSum.Text = "Сумма"
        Me.chSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chRun
        '
        Me.chRun.Text = "Пробег"
        Me.chRun.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chOilPlus
        '
        Me.chOilPlus.Text = "Топливо +"
        Me.chOilPlus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chOilMinus
        '
        Me.chOilMinus.Text = "Топливо -"
        Me.chOilMinus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chPriceKM
        '
        Me.chPriceKM.Text = "Цена км."
        Me.chPriceKM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chStatus
        '
        Me.chStatus.Text = "+\-"
        Me.chStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chComments
        '
        Me.chComments.Text = "Комментарии"
        '
        'chNumber
        '
        Me.chNumber.Text = "Номер"
        Me.chNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmLV
        '
        Me.cmLV.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAutoWidth, Me.mnuAutoWidthContext, Me.ToolStripSeparator13, Me.mnuGrid, Me.mnuBW})
        Me.cmLV.Name = "cmLV"
        Me.cmLV.Size = New System.Drawing.Size(225, 98)
        '
        'mnuAutoWidth
        '
        Me.mnuAutoWidth.Image = CType(resources.GetObject("mnuAutoWidth.Image"), System.Drawing.Image)
        Me.mnuAutoWidth.Name = "mnuAutoWidth"
        Me.mnuAutoWidth.Size = New System.Drawing.Size(224, 22)
        Me.mnuAutoWidth.Text = "Автоширина (заголовки)"
        '
        'mnuAutoWidthContext
        '
        Me.mnuAutoWidthContext.Image = CType(resources.GetObject("mnuAutoWidthContext.Image"), System.Drawing.Image)
        Me.mnuAutoWidthContext.Name = "mnuAutoWidthContext"
        Me.mnuAutoWidthContext.Size = New System.Drawing.Size(224, 22)
        Me.mnuAutoWidthContext.Text = "Автоширина (содержание)"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(221, 6)
        '
        'mnuGrid
        '
        Me.mnuGrid.Image = CType(resources.GetObject("mnuGrid.Image"), System.Drawing.Image)
        Me.mnuGrid.Name = "mnuGrid"
        Me.mnuGrid.Size = New System.Drawing.Size(224, 22)
        Me.mnuGrid.Text = "Отображать линии сетки"
        '
        'mnuBW
        '
        Me.mnuBW.Image = CType(resources.GetObject("mnuBW.Image"), System.Drawing.Image)
        Me.mnuBW.Name = "mnuBW"
        Me.mnuBW.Size = New System.Drawing.Size(224, 22)
        Me.mnuBW.Text = "Черно-белое отображение"
        '
        'scStstistics
        '
        Me.scStstistics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scStstistics.IsSplitterFixed = True
        Me.scStstistics.Location = New System.Drawing.Point(0, 25)
        Me.scStstistics.Name = "scStstistics"
        '
        'scStstistics.Panel1
        '
        Me.scStstistics.Panel1.Controls.Add(Me.gbAddEdit)
        Me.scStstistics.Panel1.Padding = New System.Windows.Forms.Padding(2)
        Me.scStstistics.Panel1MinSize = 0
        '
        'scStstistics.Panel2
        '
        Me.scStstistics.Panel2.Controls.Add(Me.tcStatistics)
        Me.scStstistics.Panel2MinSize = 0
        Me.scStstistics.Size = New System.Drawing.Size(690, 430)
        Me.scStstistics.SplitterDistance = 268
        Me.scStstistics.SplitterWidth = 1
        Me.scStstistics.TabIndex = 2
        '
        'gbAddEdit
        '
        Me.gbAddEdit.Controls.Add(Me.tbComments)
        Me.gbAddEdit.Controls.Add(Me.lblComments)
        Me.gbAddEdit.Controls.Add(Me.gbRecType)
        Me.gbAddEdit.Controls.Add(Me.lblNextRun)
        Me.gbAddEdit.Controls.Add(Me.lblPrevRun)
        Me.gbAddEdit.Controls.Add(Me.tbRun)
        Me.gbAddEdit.Controls.Add(Me.tbSum)
        Me.gbAddEdit.Controls.Add(Me.dtpDate)
        Me.gbAddEdit.Controls.Add(Me.lblSum)
        Me.gbAddEdit.Controls.Add(Me.lblDate)
        Me.gbAddEdit.Controls.Add(Me.bOK)
        Me.gbAddEdit.Controls.Add(Me.bCancel)
        Me.gbAddEdit.Controls.Add(Me.chbRun)
        Me.gbAddEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbAddEdit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.gbAddEdit.Location = New System.Drawing.Point(2, 2)
        Me.gbAddEdit.Name = "gbAddEdit"
        Me.gbAddEdit.Size = New System.Drawing.Size(264, 426)
        Me.gbAddEdit.TabIndex = 0
        Me.gbAddEdit.TabStop = False
        Me.gbAddEdit.Text = "Новая запись"
        '
        'tbComments
        '
        Me.tbComments.Location = New System.Drawing.Point(6, 254)
        Me.tbComments.MaxLength = 255
        Me.tbComments.Multiline = True
        Me.tbComments.Name = "tbComments"
        Me.tbComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbComments.Size = New System.Drawing.Size(234, 129)
        Me.tbComments.TabIndex = 9
        '
        'lblComments
        '
        Me.lblComments.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblComments.Location = New System.Drawing.Point(6, 234)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(234, 17)
        Me.lblComments.TabIndex = 8
        Me.lblComments.Text = "Комментарии (255 символ(ов)):"
        '
        'gbRecType
        '
        Me.gbRecType.Controls.Add(Me.rbPlus)
        Me.gbRecType.Controls.Add(Me.rbMinus)
        Me.gbRecType.Controls.Add(Me.tbOil)
        Me.gbRecType.Controls.Add(Me.cbRecOther)
        Me.gbRecType.Controls.Add(Me.ciRecType)
        Me.gbRecType.Location = New System.Drawing.Point(6, 127)
        Me.gbRecType.Name = "gbRecType"
        Me.gbRecType.Size = New System.Drawing.Size(234, 104)
        Me.gbRecType.TabIndex = 7
        Me.gbRecType.TabStop = False
        Me.gbRecType.Text = "Тип записи"
        '
        'rbPlus
        '
        Me.rbPlus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.rbPlus.Image = CType(resources.GetObject("rbPlus.Image"), System.Drawing.Image)
        Me.rbPlus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbPlus.Location = New System.Drawing.Point(144, 78)
        Me.rbPlus.Name = "rbPlus"
        Me.rbPlus.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbPlus.Size = New System.Drawing.Size(84, 19)
        Me.rbPlus.TabIndex = 3
        Me.rbPlus.TabStop = True
        Me.rbPlus.Text = "Доход"
        Me.rbPlus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbPlus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.rbPlus.UseVisualStyleBackColor = True
        '
        'rbMinus
        '
        Me.rbMinus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.rbMinus.Image = CType(resources.GetObject("rbMinus.Image"), System.Drawing.Image)
        Me.rbMinus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbMinus.Location = New System.Drawing.Point(6, 78)
        Me.rbMinus.Name = "rbMinus"
        Me.rbMinus.Size = New System.Drawing.Size(92, 19)
        Me.rbMinus.TabIndex = 3
        Me.rbMinus.TabStop = True
        Me.rbMinus.Text = "Расход"
        Me.rbMinus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbMinus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.rbMinus.UseVisualStyleBackColor = True
        '
        'tbOil
        '
        Me.tbOil.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbOil.Location = New System.Drawing.Point(179, 19)
        Me.tbOil.MaxLength = 10
        Me.tbOil.Name = "tbOil"
        Me.tbOil.Size = New System.Drawing.Size(49, 22)
        Me.tbOil.TabIndex = 2
        Me.tbOil.Text = "99,99"
        Me.tbOil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbRecOther
        '
        Me.cbRecOther.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbRecOther.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbRecOther.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbRecOther.FormattingEnabled = True
        Me.cbRecOther.Location = New System.Drawing.Point(6, 48)
        Me.cbRecOther.Name = "cbRecOther"
        Me.cbRecOther.Size = New System.Drawing.Size(222, 24)
        Me.cbRecOther.TabIndex = 1
        '
        'ciRecType
        '
        Me.ciRecType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ciRecType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ciRecType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ciRecType.FormattingEnabled = True
        Me.ciRecType.Location = New System.Drawing.Point(6, 19)
        Me.ciRecType.Name = "ciRecType"
        Me.ciRecType.Size = New System.Drawing.Size(167, 23)
        Me.ciRecType.TabIndex = 0
        '
        'lblNextRun
        '
        Me.lblNextRun.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblNextRun.Location = New System.Drawing.Point(6, 109)
        Me.lblNextRun.Name = "lblNextRun"
        Me.lblNextRun.Size = New System.Drawing.Size(234, 15)
        Me.lblNextRun.TabIndex = 6
        Me.lblNextRun.Text = "Пробег после этой даты: 999999 км."
        '
        'lblPrevRun
        '
        Me.lblPrevRun.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblPrevRun.Location = New System.Drawing.Point(6, 94)
        Me.lblPrevRun.Name = "lblPrevRun"
        Me.lblPrevRun.Size = New System.Drawing.Size(234, 15)
        Me.lblPrevRun.TabIndex = 6
        Me.lblPrevRun.Text = "Пробег до этой даты: 999999 км."
        '
        'tbRun
        '
        Me.tbRun.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbRun.Location = New System.Drawing.Point(140, 69)
        Me.tbRun.MaxLength = 256
        Me.tbRun.Name = "tbRun"
        Me.tbRun.Size = New System.Drawing.Size(100, 22)
        Me.tbRun.TabIndex = 4
        Me.tbRun.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbSum
        '
        Me.tbSum.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbSum.Location = New System.Drawing.Point(140, 41)
        Me.tbSum.MaxLength = 256
        Me.tbSum.Name = "tbSum"
        Me.tbSum.Size = New System.Drawing.Size(100, 22)
        Me.tbSum.TabIndex = 4
        Me.tbSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dtpDate
        '
        Me.dtpDate.CalendarFont = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.dtpDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.dtpDate.Location = New System.Drawing.Point(78, 15)
        Me.dtpDate.MinDate = New Date(1980, 1, 1, 0, 0, 0, 0)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(162, 22)
        Me.dtpDate.TabIndex = 3
        '
        'lblSum
        '
        Me.lblSum.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblSum.Image = CType(resources.GetObject("lblSum.Image"), System.Drawing.Image)
        Me.lblSum.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSum.Location = New System.Drawing.Point(10, 42)
        Me.lblSum.Name = "lblSum"
        Me.lblSum.Size = New System.Drawing.Size(124, 20)
        Me.lblSum.TabIndex = 2
        Me.lblSum.Text = "Сумма, евро.:"
        Me.lblSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDate
        '
        Me.lblDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblDate.Image = CType(resources.GetObject("lblDate.Image"), System.Drawing.Image)
        Me.lblDate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDate.Location = New System.Drawing.Point(10, 16)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(62, 20)
        Me.lblDate.TabIndex = 2
        Me.lblDate.Text = "Дата:"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bOK
        '
        Me.bOK.Location = New System.Drawing.Point(150, 392)
        Me.bOK.Name = "bOK"
        Me.bOK.Size = New System.Drawing.Size(90, 27)
        Me.bOK.TabIndex = 0
        Me.bOK.Text = "Записать"
        Me.bOK.UseVisualStyleBackColor = True
        '
        'bCancel
        '
        Me.bCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bCancel.Location = New System.Drawing.Point(6, 392)
        Me.bCancel.Name = "bCancel"
        Me.bCancel.Size = New System.Drawing.Size(76, 27)
        Me.bCancel.TabIndex = 1
        Me.bCancel.Text = "Отмена"
        Me.bCancel.UseVisualStyleBackColor = True
        '
        'chbRun
        '
        Me.chbRun.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.chbRun.Image = CType(resources.GetObject("chbRun.Image"), System.Drawing.Image)
        Me.chbRun.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chbRun.Location = New System.Drawing.Point(13, 68)
        Me.chbRun.Name = "chbRun"
        Me.chbRun.Size = New System.Drawing.Size(121, 27)
        Me.chbRun.TabIndex = 5
        Me.chbRun.Text = "Пробег, км.:"
        Me.chbRun.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chbRun.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chbRun.UseVisualStyleBackColor = True
        '
        'tcStatistics
        '
        Me.tcStatistics.Controls.Add(Me.tp1)
        Me.tcStatistics.Controls.Add(Me.tp2)
        Me.tcStatistics.Controls.Add(Me.tp3)
        Me.tcStatistics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcStatistics.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tcStatistics.ImageList = Me.ilHistory
        Me.tcStatistics.Location = New System.Drawing.Point(0, 0)
        Me.tcStatistics.Name = "tcStatistics"
        Me.tcStatistics.SelectedIndex = 0
        Me.tcStatistics.Size = New System.Drawing.Size(421, 430)
        Me.tcStatistics.TabIndex = 2
        '
        'tp1
        '
        Me.tp1.Controls.Add(Me.TableLayoutPanel1)
        Me.tp1.ImageIndex = 0
        Me.tp1.Location = New System.Drawing.Point(4, 25)
        Me.tp1.Name = "tp1"
        Me.tp1.Padding = New System.Windows.Forms.Padding(3)
        Me.tp1.Size = New System.Drawing.Size(413, 401)
        Me.tp1.TabIndex = 0
        Me.tp1.Text = "История"
        Me.tp1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lvHistory, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(407, 395)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'tp2
        '
        Me.tp2.Controls.Add(Me.tvStatistic)
        Me.tp2.ImageIndex = 1
        Me.tp2.Location = New System.Drawing.Point(4, 25)
        Me.tp2.Name = "tp2"
        Me.tp2.Padding = New System.Windows.Forms.Padding(3)
        Me.tp2.Size = New System.Drawing.Size(413, 401)
        Me.tp2.TabIndex = 1
        Me.tp2.Text = "Статистика"
        Me.tp2.UseVisualStyleBackColor = True
        '
        'tvStatistic
        '
        Me.tvStatistic.ContextMenuStrip = Me.cmTree
        Me.tvStatistic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvStatistic.Location = New System.Drawing.Point(3, 3)
        Me.tvStatistic.Name = "tvStatistic"
        Me.tvStatistic.Size = New System.Drawing.Size(407, 395)
        Me.tvStatistic.TabIndex = 1
        '
        'cmTree
        '
        Me.cmTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopySelect, Me.mnuCopyAll, Me.ToolStripSeparator12, Me.mnuExpandAll, Me.mnuCollapseAll})
        Me.cmTree.Name = "cmTree"
        Me.cmTree.Size = New System.Drawing.Size(161, 98)
        '
        'mnuCopySelect
        '
        Me.mnuCopySelect.Image = CType(resources.GetObject("mnuCopySelect.Image"), System.Drawing.Image)
        Me.mnuCopySelect.Name = "mnuCopySelect"
        Me.mnuCopySelect.Size = New System.Drawing.Size(160, 22)
        Me.mnuCopySelect.Text = "Копировать"
        '
        'mnuCopyAll
        '
        Me.mnuCopyAll.Image = CType(resources.GetObject("mnuCopyAll.Image"), System.Drawing.Image)
        Me.mnuCopyAll.Name = "mnuCopyAll"
        Me.mnuCopyAll.Size = New System.Drawing.Size(160, 22)
        Me.mnuCopyAll.Text = "Копировать все"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(157, 6)
        '
        'mnuExpandAll
        '
        Me.mnuExpandAll.Image = CType(resources.GetObject("mnuExpandAll.Image"), System.Drawing.Image)
        Me.mnuExpandAll.Name = "mnuExpandAll"
        Me.mnuExpandAll.Size = New System.Drawing.Size(160, 22)
        Me.mnuExpandAll.Text = "Развернуть все"
        '
        'mnuCollapseAll
        '
        Me.mnuCollapseAll.Image = CType(resources.GetObject("mnuCollapseAll.Image"), System.Drawing.Image)
        Me.mnuCollapseAll.Name = "mnuCollapseAll"
        Me.mnuCollapseAll.Size = New System.Drawing.Size(160, 22)
        Me.mnuCollapseAll.Text = "Свернуть все"
        '
        'tp3
        '
        Me.tp3.Controls.Add(Me.lvRegularPay)
        Me.tp3.ImageIndex = 2
        Me.tp3.Location = New System.Drawing.Point(4, 25)
        Me.tp3.Name = "tp3"
        Me.tp3.Size = New System.Drawing.Size(413, 401)
        Me.tp3.TabIndex = 2
        Me.tp3.Text = "Регулярные платежи"
        Me.tp3.UseVisualStyleBackColor = True
        '
        'lvRegularPay
        '
        Me.lvRegularPay.AutoArrange = False
        Me.lvRegularPay.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chActiveRP, Me.chStartRP, Me.chEndRP, Me.chPeriodRP, Me.chSummRP, Me.chCommentRP, Me.chLastDate, Me.chTypeRP})
        Me.lvRegularPay.ContextMenuStrip = Me.cmsRegularPay
        Me.lvRegularPay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvRegularPay.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lvRegularPay.FullRowSelect = True
        Me.lvRegularPay.GridLines = True
        Me.lvRegularPay.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvRegularPay.HideSelection = False
        Me.lvRegularPay.Location = New System.Drawing.Point(0, 0)
        Me.lvRegularPay.MultiSelect = False
        Me.lvRegularPay.Name = "lvRegularPay"
        Me.lvRegularPay.ShowGroups = False
        Me.lvRegularPay.ShowItemToolTips = True
        Me.lvRegularPay.Size = New System.Drawing.Size(413, 401)
        Me.lvRegularPay.SmallImageList = Me.ilHistory
        Me.lvRegularPay.StateImageList = Me.ilHistory
        Me.lvRegularPay.TabIndex = 2
        Me.lvRegularPay.UseCompatibleStateImageBehavior = False
        Me.lvRegularPay.View = System.Windows.Forms.View.Details
        '
        'chActiveRP
        '
        Me.chActiveRP.Text = "А/АП/Название"
        Me.chActiveRP.Width = 150
        '
        'chStartRP
        '
        Me.chStartRP.Text = "С даты"
        Me.chStartRP.Width = 80
        '
        'chEndRP
        '
        Me.chEndRP.Text = "По дату"
        Me.chEndRP.Width = 80
        '
        'chPeriodRP
        '
        Me.chPeriodRP.Text = "Период"
        Me.chPeriodRP.Width = 100
        '
        'chSummRP
        '
        Me.chSummRP.Text = "Сумма"
        '
        'chCommentRP
        '
        Me.chCommentRP.Text = "Комментарий"
        Me.chCommentRP.Width = 200
        '
        'chLastDate
        '
        Me.chLastDate.Text = "Посл. дата"
        Me.chLastDate.Width = 100
        '
        'chTypeRP
        '
        Me.chTypeRP.Text = "Тип записи"
        Me.chTypeRP.Width = 0
        '
        'cmsRegularPay
        '
        Me.cmsRegularPay.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRunRegularPay, Me.ToolStripSeparator10, Me.mnuAddRegularPay, Me.mnuEditRegularPay, Me.ToolStripSeparator9, Me.mnuDeleteRegularPay})
        Me.cmsRegularPay.Name = "cmsRegularPay"
        Me.cmsRegularPay.Size = New System.Drawing.Size(198, 104)
        '
        'mnuRunRegularPay
        '
        Me.mnuRunRegularPay.Image = CType(resources.GetObject("mnuRunRegularPay.Image"), System.Drawing.Image)
        Me.mnuRunRegularPay.Name = "mnuRunRegularPay"
        Me.mnuRunRegularPay.Size = New System.Drawing.Size(197, 22)
        Me.mnuRunRegularPay.Text = "Провести платеж"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(194, 6)
        '
        'mnuAddRegularPay
        '
        Me.mnuAddRegularPay.Image = CType(resources.GetObject("mnuAddRegularPay.Image"), System.Drawing.Image)
        Me.mnuAddRegularPay.Name = "mnuAddRegularPay"
        Me.mnuAddRegularPay.Size = New System.Drawing.Size(197, 22)
        Me.mnuAddRegularPay.Text = "Добавить платеж"
        '
        'mnuEditRegularPay
        '
        Me.mnuEditRegularPay.Image = CType(resources.GetObject("mnuEditRegularPay.Image"), System.Drawing.Image)
        Me.mnuEditRegularPay.Name = "mnuEditRegularPay"
        Me.mnuEditRegularPay.Size = New System.Drawing.Size(197, 22)
        Me.mnuEditRegularPay.Text = "Редактировать платеж"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(194, 6)
        '
        'mnuDeleteRegularPay
        '
        Me.mnuDeleteRegularPay.Image = CType(resources.GetObject("mnuDeleteRegularPay.Image"), System.Drawing.Image)
        Me.mnuDeleteRegularPay.Name = "mnuDeleteRegularPay"
        Me.mnuDeleteRegularPay.Size = New System.Drawing.Size(197, 22)
        Me.mnuDeleteRegularPay.Text = "Удалить платеж"
        '
        'ilHistory
        '
        Me.ilHistory.ImageStream = CType(resources.GetObject("ilHistory.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilHistory.TransparentColor = System.Drawing.Color.Transparent
        Me.ilHistory.Images.SetKeyName(0, "bw.png")
        Me.ilHistory.Images.SetKeyName(1, "Details.png")
        Me.ilHistory.Images.SetKeyName(2, "RegularPay.png")
        Me.ilHistory.Images.SetKeyName(3, "Active.png")
        Me.ilHistory.Images.SetKeyName(4, "Unactive.png")
        Me.ilHistory.Images.SetKeyName(5, "RPActive.png")
        Me.ilHistory.Images.SetKeyName(6, "RPPassive.png")
        '
        'fStatistics
        '
        Me.AcceptButton = Me.bOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.bCancel
        Me.ClientSize = New System.Drawing.Size(690, 455)
        Me.Controls.Add(Me.scStstistics)
        Me.Controls.Add(Me.tsHistory)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(50, 50)
        Me.Name = "fStatistics"
        Me.Text = "fStatistics"
        Me.tsHistory.ResumeLayout(False)
        Me.tsHistory.PerformLayout()
        Me.cmLV.ResumeLayout(False)
        Me.scStstistics.Panel1.ResumeLayout(False)
        Me.scStstistics.Panel2.ResumeLayout(False)
        CType(Me.scStstistics, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scStstistics.ResumeLayout(False)
        Me.gbAddEdit.ResumeLayout(False)
        Me.gbAddEdit.PerformLayout()
        Me.gbRecType.ResumeLayout(False)
        Me.gbRecType.PerformLayout()
        Me.tcStatistics.ResumeLayout(False)
        Me.tp1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tp2.ResumeLayout(False)
        Me.cmTree.ResumeLayout(False)
        Me.tp3.ResumeLayout(False)
        Me.cmsRegularPay.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
