Partial Class mfMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mfMain))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbOpenDB = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveDB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbImportDB = New System.Windows.Forms.ToolStripButton()
        Me.tsbNewCar = New System.Windows.Forms.ToolStripButton()
        Me.tsbRenameCar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscbChoiceCar = New System.Windows.Forms.ToolStripComboBox()
        Me.tssbCars = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbDeleteCar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCascade = New System.Windows.Forms.ToolStripButton()
        Me.tsbTileHorizontal = New System.Windows.Forms.ToolStripButton()
        Me.tsbTileVertical = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbDetails = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMiniShow = New System.Windows.Forms.ToolStripButton()
        Me.tsbLeftMini = New System.Windows.Forms.ToolStripButton()
        Me.tsbBottomMini = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCharts = New System.Windows.Forms.ToolStripButton()
        Me.tsdbOil = New System.Windows.Forms.ToolStripDropDownButton()
        Me.OilPriceTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.OilPriceChoiceTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuantOilTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuantOilChoiceTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunOnFillTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunOnFillChoiceTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.OilRunTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.OilRunChoiceTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.OilRun2Tool = New System.Windows.Forms.ToolStripMenuItem()
        Me.OilRun4Tool = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsdbRun = New System.Windows.Forms.ToolStripDropDownButton()
        Me.KMPriceTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.KMPriceChoiceTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.Run2Tool = New System.Windows.Forms.ToolStripMenuItem()
        Me.Run4Tool = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsdbPipe = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AllPipeTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.OtherPipeTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChartSaveTool = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbOptions = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHelp = New System.Windows.Forms.ToolStripButton()
        Me.tsbAbout = New System.Windows.Forms.ToolStripButton()
        Me.ssMain = New System.Windows.Forms.StatusStrip()
        Me.tsslErrors = New System.Windows.Forms.ToolStripStatusLabel()
        Me.AllLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ManyLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.RunLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TOLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CopyRightLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SFD = New System.Windows.Forms.SaveFileDialog()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.ilHistory = New System.Windows.Forms.ImageList(Me.components)
        Me.msMain = New System.Windows.Forms.MenuStrip()
        Me.tsmWeb = New System.Windows.Forms.ToolStripMenuItem()
        Me.lvForFindIndex = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.MiniChart2 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.lblMiniKMQ = New System.Windows.Forms.Label()
        Me.tbKMPrice = New System.Windows.Forms.TrackBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MiniChart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.lblMiniOilQ = New System.Windows.Forms.Label()
        Me.tbOilPrice = New System.Windows.Forms.TrackBar()
        Me.lvMiniCharts = New System.Windows.Forms.ListView()
        Me.cX = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cY = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvHistoryS = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tlpMain = New System.Windows.Forms.FlowLayoutPanel()
        Me.tsMain.SuspendLayout()
        Me.ssMain.SuspendLayout()
        Me.msMain.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.MiniChart2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbKMPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.MiniChart1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbOilPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOpenDB, Me.tsbSaveDB, Me.ToolStripSeparator1, Me.tsbImportDB, Me.tsbNewCar, Me.tsbRenameCar, Me.ToolStripSeparator4, Me.tscbChoiceCar, Me.tssbCars, Me.ToolStripSeparator2, Me.tsbDeleteCar, Me.ToolStripSeparator3, Me.tsbCascade, Me.tsbTileHorizontal, Me.tsbTileVertical, Me.ToolStripSeparator5, Me.tsbDetails, Me.ToolStripSeparator6, Me.tsbMiniShow, Me.tsbLeftMini, Me.tsbBottomMini, Me.ToolStripSeparator9, Me.tsbCharts, Me.tsdbOil, Me.tsdbRun, Me.tsdbPipe, Me.ChartSaveTool, Me.ToolStripSeparator8, Me.tsbOptions, Me.ToolStripSeparator7, Me.tsbHelp, Me.tsbAbout})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(792, 25)
        Me.tsMain.TabIndex = 1
        Me.tsMain.Text = "ToolStrip1"
        '
        'tsbOpenDB
        '
        Me.tsbOpenDB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOpenDB.Image = CType(resources.GetObject("tsbOpenDB.Image"), System.Drawing.Image)
        Me.tsbOpenDB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpenDB.Name = "tsbOpenDB"
        Me.tsbOpenDB.Size = New System.Drawing.Size(23, 22)
        Me.tsbOpenDB.Text = "Открыть базу данных..."
        '
        'tsbSaveDB
        '
        Me.tsbSaveDB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveDB.Image = CType(resources.GetObject("tsbSaveDB.Image"), System.Drawing.Image)
        Me.tsbSaveDB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveDB.Name = "tsbSaveDB"
        Me.tsbSaveDB.Size = New System.Drawing.Size(23, 22)
        Me.tsbSaveDB.Text = "Сохранить базу данных..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbImportDB
        '
        Me.tsbImportDB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbImportDB.Image = CType(resources.GetObject("tsbImportDB.Image"), System.Drawing.Image)
        Me.tsbImportDB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbImportDB.Name = "tsbImportDB"
        Me.tsbImportDB.Size = New System.Drawing.Size(23, 22)
        Me.tsbImportDB.Text = "Импорт данных из NNS v.2.5..."
        '
        'tsbNewCar
        '
        Me.tsbNewCar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNewCar.Image = CType(resources.GetObject("tsbNewCar.Image"), System.Drawing.Image)
        Me.tsbNewCar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNewCar.Name = "tsbNewCar"
        Me.tsbNewCar.Size = New System.Drawing.Size(23, 22)
        Me.tsbNewCar.Text = "Добавить новый раздел..."
        '
        'tsbRenameCar
        '
        Me.tsbRenameCar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRenameCar.Image = CType(resources.GetObject("tsbRenameCar.Image"), System.Drawing.Image)
        Me.tsbRenameCar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRenameCar.Name = "tsbRenameCar"
        Me.tsbRenameCar.Size = New System.Drawing.Size(23, 22)
        Me.tsbRenameCar.Text = "Переименовать раздел"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tscbChoiceCar
        '
        Me.tscbChoiceCar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbChoiceCar.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tscbChoiceCar.Name = "tscbChoiceCar"
        Me.tscbChoiceCar.Size = New System.Drawing.Size(121, 25)
        Me.tscbChoiceCar.ToolTipText = "Список разделов"
        Me.tscbChoiceCar.Visible = False
        '
        'tssbCars
        '
        Me.tssbCars.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssbCars.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tssbCars.Image = CType(resources.GetObject("tssbCars.Image"), System.Drawing.Image)
        Me.tssbCars.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssbCars.Name = "tssbCars"
        Me.tssbCars.Size = New System.Drawing.Size(71, 22)
        Me.tssbCars.Text = "Разделы"
        Me.tssbCars.ToolTipText = "Разделы"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbDeleteCar
        '
        Me.tsbDeleteCar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteCar.Image = CType(resources.GetObject("tsbDeleteCar.Image"), System.Drawing.Image)
        Me.tsbDeleteCar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteCar.Name = "tsbDeleteCar"
        Me.tsbDeleteCar.Size = New System.Drawing.Size(23, 22)
        Me.tsbDeleteCar.Text = "Удалить выбранный раздел..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbCascade
        '
        Me.tsbCascade.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCascade.Image = CType(resources.GetObject("tsbCascade.Image"), System.Drawing.Image)
        Me.tsbCascade.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCascade.Name = "tsbCascade"
        Me.tsbCascade.Size = New System.Drawing.Size(23, 22)
        Me.tsbCascade.Text = "Группировать окна каскадом"
        '
        'tsbTileHorizontal
        '
        Me.tsbTileHorizontal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTileHorizontal.Image = CType(resources.GetObject("tsbTileHorizontal.Image"), System.Drawing.Image)
        Me.tsbTileHorizontal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTileHorizontal.Name = "tsbTileHorizontal"
        Me.tsbTileHorizontal.Size = New System.Drawing.Size(23, 22)
        Me.tsbTileHorizontal.Text = "Группировать окна горизонтально"
        '
        'tsbTileVertical
        '
        Me.tsbTileVertical.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTileVertical.Image = CType(resources.GetObject("tsbTileVertical.Image"), System.Drawing.Image)
        Me.tsbTileVertical.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTileVertical.Name = "tsbTileVertical"
        Me.tsbTileVertical.Size = New System.Drawing.Size(23, 22)
        Me.tsbTileVertical.Text = "Группировать окна вертикально"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tsbDetails
        '
        Me.tsbDetails.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDetails.Image = CType(resources.GetObject("tsbDetails.Image"), System.Drawing.Image)
        Me.tsbDetails.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDetails.Name = "tsbDetails"
        Me.tsbDetails.Size = New System.Drawing.Size(23, 22)
        Me.tsbDetails.Text = "Статистика"
        Me.tsbDetails.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator6.Visible = False
        '
        'tsbMiniShow
        '
        Me.tsbMiniShow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMiniShow.Image = CType(resources.GetObject("tsbMiniShow.Image"), System.Drawing.Image)
        Me.tsbMiniShow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMiniShow.Name = "tsbMiniShow"
        Me.tsbMiniShow.Size = New System.Drawing.Size(23, 22)
        Me.tsbMiniShow.Text = "Показывать/скрывать миниграфики"
        '
        'tsbLeftMini
        '
        Me.tsbLeftMini.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLeftMini.Image = CType(resources.GetObject("tsbLeftMini.Image"), System.Drawing.Image)
        Me.tsbLeftMini.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLeftMini.Name = "tsbLeftMini"
        Me.tsbLeftMini.Size = New System.Drawing.Size(23, 22)
        Me.tsbLeftMini.Text = "Миниграфики слева"
        '
        'tsbBottomMini
        '
        Me.tsbBottomMini.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbBottomMini.Image = CType(resources.GetObject("tsbBottomMini.Image"), System.Drawing.Image)
        Me.tsbBottomMini.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBottomMini.Name = "tsbBottomMini"
        Me.tsbBottomMini.Size = New System.Drawing.Size(23, 22)
        Me.tsbBottomMini.Text = "Миниграфики внизу"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'tsbCharts
        '
        Me.tsbCharts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCharts.Image = CType(resources.GetObject("tsbCharts.Image"), System.Drawing.Image)
        Me.tsbCharts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCharts.Name = "tsbCharts"
        Me.tsbCharts.Size = New System.Drawing.Size(23, 22)
        Me.tsbCharts.Text = "Графики"
        '
        'tsdbOil
        '
        Me.tsdbOil.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsdbOil.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OilPriceTool, Me.OilPriceChoiceTool, Me.QuantOilTool, Me.QuantOilChoiceTool, Me.RunOnFillTool, Me.RunOnFillChoiceTool, Me.OilRunTool, Me.OilRunChoiceTool, Me.OilRun2Tool, Me.OilRun4Tool})
        Me.tsdbOil.Image = CType(resources.GetObject("tsdbOil.Image"), System.Drawing.Image)
        Me.tsdbOil.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdbOil.Name = "tsdbOil"
        Me.tsdbOil.Size = New System.Drawing.Size(29, 22)
        Me.tsdbOil.Text = "Графики топлива"
        '
        'OilPriceTool
        '
        Me.OilPriceTool.Name = "OilPriceTool"
        Me.OilPriceTool.Size = New System.Drawing.Size(273, 22)
        Me.OilPriceTool.Text = "Стоимость литра топлива (общий)"
        '
        'OilPriceChoiceTool
        '
        Me.OilPriceChoiceTool.Name = "OilPriceChoiceTool"
        Me.OilPriceChoiceTool.Size = New System.Drawing.Size(273, 22)
        Me.OilPriceChoiceTool.Text = "Стоимость литра топлива (выбор)"
        '
        'QuantOilTool
        '
        Me.QuantOilTool.Name = "QuantOilTool"
        Me.QuantOilTool.Size = New System.Drawing.Size(273, 22)
        Me.QuantOilTool.Text = "Залито литров на заправке (общий)"
        '
        'QuantOilChoiceTool
        '
        Me.QuantOilChoiceTool.Name = "QuantOilChoiceTool"
        Me.QuantOilChoiceTool.Size = New System.Drawing.Size(273, 22)
        Me.QuantOilChoiceTool.Text = "Залито литров на заправке (выбор)"
        '
        'RunOnFillTool
        '
        Me.RunOnFillTool.Name = "RunOnFillTool"
        Me.RunOnFillTool.Size = New System.Drawing.Size(273, 22)
        Me.RunOnFillTool.Text = "Пробег на заправке (общий)"
        '
        'RunOnFillChoiceTool
        '
        Me.RunOnFillChoiceTool.Name = "RunOnFillChoiceTool"
        Me.RunOnFillChoiceTool.Size = New System.Drawing.Size(273, 22)
        Me.RunOnFillChoiceTool.Text = "Пробег на заправке (выбор)"
        '
        'OilRunTool
        '
        Me.OilRunTool.Name = "OilRunTool"
        Me.OilRunTool.Size = New System.Drawing.Size(273, 22)
        Me.OilRunTool.Text = "Расход топлива (общий)"
        '
        'OilRunChoiceTool
        '
        Me.OilRunChoiceTool.Name = "OilRunChoiceTool"
        Me.OilRunChoiceTool.Size = New System.Drawing.Size(273, 22)
        Me.OilRunChoiceTool.Text = "Расход топлива (выбор)"
        '
        'OilRun2Tool
        '
        Me.OilRun2Tool.Name = "OilRun2Tool"
        Me.OilRun2Tool.Size = New System.Drawing.Size(273, 22)
        Me.OilRun2Tool.Text = "Расход топлива (2 сезона)"
        '
        'OilRun4Tool
        '
        Me.OilRun4Tool.Name = "OilRun4Tool"
        Me.OilRun4Tool.Size = New System.Drawing.Size(273, 22)
        Me.OilRun4Tool.Text = "Расход топлива (4 сезона)"
        '
        'tsdbRun
        '
        Me.tsdbRun.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsdbRun.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KMPriceTool, Me.KMPriceChoiceTool, Me.Run2Tool, Me.Run4Tool})
        Me.tsdbRun.Image = CType(resources.GetObject("tsdbRun.Image"), System.Drawing.Image)
        Me.tsdbRun.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdbRun.Name = "tsdbRun"
        Me.tsdbRun.Size = New System.Drawing.Size(29, 22)
        Me.tsdbRun.Text = "Графики пробега"
        '
        'KMPriceTool
        '
        Me.KMPriceTool.Name = "KMPriceTool"
        Me.KMPriceTool.Size = New System.Drawing.Size(262, 22)
        Me.KMPriceTool.Text = "Cтоимость 1 км. пробега (общий)"
        '
        'KMPriceChoiceTool
        '
        Me.KMPriceChoiceTool.Name = "KMPriceChoiceTool"
        Me.KMPriceChoiceTool.Size = New System.Drawing.Size(262, 22)
        Me.KMPriceChoiceTool.Text = "Стоимость 1 км. пробега (выбор)"
        '
        'Run2Tool
        '
        Me.Run2Tool.Name = "Run2Tool"
        Me.Run2Tool.Size = New System.Drawing.Size(262, 22)
        Me.Run2Tool.Text = "Пробег (2 сезона)"
        '
        'Run4Tool
        '
        Me.Run4Tool.Name = "Run4Tool"
        Me.Run4Tool.Size = New System.Drawing.Size(262, 22)
        Me.Run4Tool.Text = "Пробег (4 сезона)"
        '
        'tsdbPipe
        '
        Me.tsdbPipe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsdbPipe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllPipeTool, Me.OtherPipeTool})
        Me.tsdbPipe.Image = CType(resources.GetObject("tsdbPipe.Image"), System.Drawing.Image)
        Me.tsdbPipe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdbPipe.Name = "tsdbPipe"
        Me.tsdbPipe.Size = New System.Drawing.Size(29, 22)
        Me.tsdbPipe.Text = "Структура затрат"
        '
        'AllPipeTool
        '
        Me.AllPipeTool.Name = "AllPipeTool"
        Me.AllPipeTool.Size = New System.Drawing.Size(159, 22)
        Me.AllPipeTool.Text = "Все затраты"
        '
        'OtherPipeTool
        '
        Me.OtherPipeTool.Name = "OtherPipeTool"
        Me.OtherPipeTool.Size = New System.Drawing.Size(159, 22)
        Me.OtherPipeTool.Text = "Другие затраты"
        '
        'ChartSaveTool
        '
        Me.ChartSaveTool.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ChartSaveTool.Image = CType(resources.GetObject("ChartSaveTool.Image"), System.Drawing.Image)
        Me.ChartSaveTool.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ChartSaveTool.Name = "ChartSaveTool"
        Me.ChartSaveTool.Size = New System.Drawing.Size(23, 22)
        Me.ChartSaveTool.Tag = ""
        Me.ChartSaveTool.Text = "Сохранить график..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'tsbOptions
        '
        Me.tsbOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOptions.Image = CType(resources.GetObject("tsbOptions.Image"), System.Drawing.Image)
        Me.tsbOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOptions.Name = "tsbOptions"
        Me.tsbOptions.Size = New System.Drawing.Size(23, 22)
        Me.tsbOptions.Text = "Настройки"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHelp
        '
        Me.tsbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelp.Image = CType(resources.GetObject("tsbHelp.Image"), System.Drawing.Image)
        Me.tsbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Size = New System.Drawing.Size(23, 22)
        Me.tsbHelp.Text = "Инструкция"
        '
        'tsbAbout
        '
        Me.tsbAbout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAbout.Image = CType(resources.GetObject("tsbAbout.Image"), System.Drawing.Image)
        Me.tsbAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAbout.Name = "tsbAbout"
        Me.tsbAbout.Size = New System.Drawing.Size(23, 22)
        Me.tsbAbout.Text = "О программе"
        '
        'ssMain
        '
        Me.ssMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslErrors, Me.AllLabel, Me.ManyLabel, Me.RunLabel, Me.TOLabel, Me.CopyRightLabel})
        Me.ssMain.Location = New System.Drawing.Point(0, 545)
        Me.ssMain.Name = "ssMain"
        Me.ssMain.Padding = New System.Windows.Forms.Padding(1, 0, 13, 0)
        Me.ssMain.Size = New System.Drawing.Size(792, 25)
        Me.ssMain.TabIndex = 2
        '
        'tsslErrors
        '
        Me.tsslErrors.BackColor = System.Drawing.SystemColors.Control
        Me.tsslErrors.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsslErrors.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.tsslErrors.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tsslErrors.ForeColor = System.Drawing.Color.Red
        Me.tsslErrors.Image = CType(resources.GetObject("tsslErrors.Image"), System.Drawing.Image)
        Me.tsslErrors.Name = "tsslErrors"
        Me.tsslErrors.Size = New System.Drawing.Size(74, 20)
        Me.tsslErrors.Text = "Ошибка!"
        '
        'AllLabel
        '
        Me.AllLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.AllLabel.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.AllLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.AllLabel.Image = CType(resources.GetObject("AllLabel.Image"), System.Drawing.Image)
        Me.AllLabel.Name = "AllLabel"
        Me.AllLabel.Size = New System.Drawing.Size(111, 20)
        Me.AllLabel.Text = "Всего записей: 0"
        Me.AllLabel.Visible = False
        '
        'ManyLabel
        '
        Me.ManyLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ManyLabel.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.ManyLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ManyLabel.Image = CType(resources.GetObject("ManyLabel.Image"), System.Drawing.Image)
        Me.ManyLabel.Name = "ManyLabel"
        Me.ManyLabel.Size = New System.Drawing.Size(95, 20)
        Me.ManyLabel.Text = "Потрачено: 0"
        Me.ManyLabel.Visible = False
        '
        'RunLabel
        '
        Me.RunLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.RunLabel.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.RunLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.RunLabel.Image = CType(resources.GetObject("RunLabel.Image"), System.Drawing.Image)
        Me.RunLabel.Name = "RunLabel"
        Me.RunLabel.Size = New System.Drawing.Size(76, 20)
        Me.RunLabel.Text = "Пробег: 0"
        Me.RunLabel.Visible = False
        '
        'TOLabel
        '
        Me.TOLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.TOLabel.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.TOLabel.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.TOLabel.Image = CType(resources.GetObject("TOLabel.Image"), System.Drawing.Image)
        Me.TOLabel.Name = "TOLabel"
        Me.TOLabel.Size = New System.Drawing.Size(105, 20)
        Me.TOLabel.Text = "ТО через: 0 км."
        Me.TOLabel.Visible = False
        '
        'CopyRightLabel
        '
        Me.CopyRightLabel.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.CopyRightLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.CopyRightLabel.Name = "CopyRightLabel"
        Me.CopyRightLabel.Size = New System.Drawing.Size(704, 20)
        Me.CopyRightLabel.Spring = True
        '
        'ilHistory
        '
        Me.ilHistory.ImageStream = CType(resources.GetObject("ilHistory.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilHistory.TransparentColor = System.Drawing.Color.Transparent
        Me.ilHistory.Images.SetKeyName(0, "NoRec.png")
        Me.ilHistory.Images.SetKeyName(1, "Oil.png")
        Me.ilHistory.Images.SetKeyName(2, "UserRec.png")
        Me.ilHistory.Images.SetKeyName(3, "WashRec.png")
        Me.ilHistory.Images.SetKeyName(4, "OmyvRec.png")
        Me.ilHistory.Images.SetKeyName(5, "ParkingRec.png")
        Me.ilHistory.Images.SetKeyName(6, "TORec.png")
        Me.ilHistory.Images.SetKeyName(7, "RepairRec.png")
        Me.ilHistory.Images.SetKeyName(8, "WheelRec.png")
        Me.ilHistory.Images.SetKeyName(9, "TuningRec.png")
        Me.ilHistory.Images.SetKeyName(10, "CreditRec.png")
        Me.ilHistory.Images.SetKeyName(11, "KASKORec.png")
        Me.ilHistory.Images.SetKeyName(12, "OSAGORec.png")
        Me.ilHistory.Images.SetKeyName(13, "GreenCardRec.png")
        Me.ilHistory.Images.SetKeyName(14, "GaiRec.png")
        Me.ilHistory.Images.SetKeyName(15, "Car.png")
        Me.ilHistory.Images.SetKeyName(16, "factory.png")
        Me.ilHistory.Images.SetKeyName(17, "VIN.png")
        Me.ilHistory.Images.SetKeyName(18, "Date.png")
        Me.ilHistory.Images.SetKeyName(19, "Exist.png")
        Me.ilHistory.Images.SetKeyName(20, "Pay.png")
        Me.ilHistory.Images.SetKeyName(21, "PriceKM.png")
        Me.ilHistory.Images.SetKeyName(22, "Run.png")
        Me.ilHistory.Images.SetKeyName(23, "sWinter.png")
        Me.ilHistory.Images.SetKeyName(24, "sSpring.png")
        Me.ilHistory.Images.SetKeyName(25, "sSummer.png")
        Me.ilHistory.Images.SetKeyName(26, "sFall.png")
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmWeb})
        Me.msMain.Location = New System.Drawing.Point(0, 0)
        Me.msMain.Name = "msMain"
        Me.msMain.Padding = New System.Windows.Forms.Padding(5, 2, 0, 2)
        Me.msMain.Size = New System.Drawing.Size(792, 24)
        Me.msMain.TabIndex = 4
        Me.msMain.Text = "MenuStrip1"
        '
        'tsmWeb
        '
        Me.tsmWeb.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tsmWeb.Image = CType(resources.GetObject("tsmWeb.Image"), System.Drawing.Image)
        Me.tsmWeb.Name = "tsmWeb"
        Me.tsmWeb.Size = New System.Drawing.Size(685, 20)
        Me.tsmWeb.Text = "Скачать новые версии, оставить отзывы и пожелания, а так же баг-репорты Вы может" &
    "те на моей страничке."
        '
        'lvForFindIndex
        '
        Me.lvForFindIndex.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvForFindIndex.Location = New System.Drawing.Point(429, 55)
        Me.lvForFindIndex.Name = "lvForFindIndex"
        Me.lvForFindIndex.Size = New System.Drawing.Size(189, 274)
        Me.lvForFindIndex.TabIndex = 6
        Me.lvForFindIndex.UseCompatibleStateImageBehavior = False
        Me.lvForFindIndex.View = System.Windows.Forms.View.Details
        Me.lvForFindIndex.Visible = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Number"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Date"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "KM"
        Me.ColumnHeader3.Width = 218
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Oil"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.MiniChart2)
        Me.Panel2.Controls.Add(Me.lblMiniKMQ)
        Me.Panel2.Controls.Add(Me.tbKMPrice)
        Me.Panel2.Location = New System.Drawing.Point(3, 186)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(387, 177)
        Me.Panel2.TabIndex = 14
        '
        'MiniChart2
        '
        ChartArea1.Name = "ChartArea"
        Me.MiniChart2.ChartAreas.Add(ChartArea1)
        Me.MiniChart2.Dock = System.Windows.Forms.DockStyle.Top
        Me.MiniChart2.Location = New System.Drawing.Point(0, 0)
        Me.MiniChart2.Name = "MiniChart2"
        Me.MiniChart2.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
        Me.MiniChart2.Size = New System.Drawing.Size(385, 135)
        Me.MiniChart2.TabIndex = 15
        '
        'lblMiniKMQ
        '
        Me.lblMiniKMQ.BackColor = System.Drawing.Color.Transparent
        Me.lblMiniKMQ.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblMiniKMQ.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblMiniKMQ.Location = New System.Drawing.Point(0, 161)
        Me.lblMiniKMQ.Name = "lblMiniKMQ"
        Me.lblMiniKMQ.Size = New System.Drawing.Size(385, 14)
        Me.lblMiniKMQ.TabIndex = 12
        Me.lblMiniKMQ.Text = "Динамика цены одного километра за последние 10 записей"
        Me.lblMiniKMQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbKMPrice
        '
        Me.tbKMPrice.AutoSize = False
        Me.tbKMPrice.BackColor = System.Drawing.SystemColors.Control
        Me.tbKMPrice.Location = New System.Drawing.Point(0, 141)
        Me.tbKMPrice.Maximum = 500
        Me.tbKMPrice.Minimum = 2
        Me.tbKMPrice.Name = "tbKMPrice"
        Me.tbKMPrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tbKMPrice.Size = New System.Drawing.Size(387, 18)
        Me.tbKMPrice.TabIndex = 12
        Me.tbKMPrice.Value = 10
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.MiniChart1)
        Me.Panel1.Controls.Add(Me.lblMiniOilQ)
        Me.Panel1.Controls.Add(Me.tbOilPrice)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(387, 177)
        Me.Panel1.TabIndex = 13
        '
        'MiniChart1
        '
        ChartArea2.Name = "ChartArea"
        Me.MiniChart1.ChartAreas.Add(ChartArea2)
        Me.MiniChart1.Dock = System.Windows.Forms.DockStyle.Top
        Me.MiniChart1.Location = New System.Drawing.Point(0, 0)
        Me.MiniChart1.Name = "MiniChart1"
        Me.MiniChart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
        Me.MiniChart1.Size = New System.Drawing.Size(385, 135)
        Me.MiniChart1.TabIndex = 14
        '
        'lblMiniOilQ
        '
        Me.lblMiniOilQ.BackColor = System.Drawing.Color.Transparent
        Me.lblMiniOilQ.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblMiniOilQ.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblMiniOilQ.Location = New System.Drawing.Point(0, 161)
        Me.lblMiniOilQ.Name = "lblMiniOilQ"
        Me.lblMiniOilQ.Size = New System.Drawing.Size(385, 14)
        Me.lblMiniOilQ.TabIndex = 13
        Me.lblMiniOilQ.Text = "Динамика цены на топливо за литр за последние 10 записей"
        Me.lblMiniOilQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbOilPrice
        '
        Me.tbOilPrice.AutoSize = False
        Me.tbOilPrice.BackColor = System.Drawing.SystemColors.Control
        Me.tbOilPrice.Location = New System.Drawing.Point(0, 141)
        Me.tbOilPrice.Maximum = 500
        Me.tbOilPrice.Minimum = 2
        Me.tbOilPrice.Name = "tbOilPrice"
        Me.tbOilPrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tbOilPrice.Size = New System.Drawing.Size(387, 18)
        Me.tbOilPrice.TabIndex = 11
        Me.tbOilPrice.Value = 10
        '
        'lvMiniCharts
        '
        Me.lvMiniCharts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.cX, Me.cY, Me.cNumber})
        Me.lvMiniCharts.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lvMiniCharts.Location = New System.Drawing.Point(429, 335)
        Me.lvMiniCharts.Name = "lvMiniCharts"
        Me.lvMiniCharts.Size = New System.Drawing.Size(351, 207)
        Me.lvMiniCharts.TabIndex = 13
        Me.lvMiniCharts.UseCompatibleStateImageBehavior = False
        Me.lvMiniCharts.View = System.Windows.Forms.View.Details
        Me.lvMiniCharts.Visible = False
        '
        'cX
        '
        Me.cX.Text = "X"
        Me.cX.Width = 98
        '
        'cY
        '
        Me.cY.Text = "Y"
        Me.cY.Width = 100
        '
        'cNumber
        '
        Me.cNumber.Text = "Number"
        '
        'lvHistoryS
        '
        Me.lvHistoryS.CheckBoxes = True
        Me.lvHistoryS.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15})
        Me.lvHistoryS.FullRowSelect = True
        Me.lvHistoryS.GridLines = True
        Me.lvHistoryS.HideSelection = False
        Me.lvHistoryS.Location = New System.Drawing.Point(624, 55)
        Me.lvHistoryS.MultiSelect = False
        Me.lvHistoryS.Name = "lvHistoryS"
        Me.lvHistoryS.ShowItemToolTips = True
        Me.lvHistoryS.Size = New System.Drawing.Size(156, 274)
        Me.lvHistoryS.TabIndex = 15
        Me.lvHistoryS.UseCompatibleStateImageBehavior = False
        Me.lvHistoryS.View = System.Windows.Forms.View.Details
        Me.lvHistoryS.Visible = False
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Событие"
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Дата"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Сумма"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Пробег"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Топливо +"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Топливо -"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Цена км."
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "+ \ -"
        Me.ColumnHeader13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Комментарии"
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Номер"
        Me.ColumnHeader15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tlpMain
        '
        Me.tlpMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tlpMain.Controls.Add(Me.Panel1)
        Me.tlpMain.Controls.Add(Me.Panel2)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.tlpMain.Location = New System.Drawing.Point(0, 49)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.Size = New System.Drawing.Size(423, 496)
        Me.tlpMain.TabIndex = 17
        '
        'mfMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 570)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.lvHistoryS)
        Me.Controls.Add(Me.lvMiniCharts)
        Me.Controls.Add(Me.lvForFindIndex)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.msMain)
        Me.Controls.Add(Me.ssMain)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.msMain
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "mfMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Car's Statistics"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ssMain.ResumeLayout(False)
        Me.ssMain.PerformLayout()
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.MiniChart2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbKMPrice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.MiniChart1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbOilPrice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
