<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fOptions))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.cbOptionsCar = New System.Windows.Forms.ComboBox()
        Me.lblOptionForm = New System.Windows.Forms.Label()
        Me.tcOptions = New System.Windows.Forms.TabControl()
        Me.tpLO = New System.Windows.Forms.TabPage()
        Me.lvOptionsLO = New System.Windows.Forms.ListView()
        Me.tpGeneral = New System.Windows.Forms.TabPage()
        Me.rbPrev = New System.Windows.Forms.RadioButton()
        Me.rbLast = New System.Windows.Forms.RadioButton()
        Me.ciCurrency = New ComboIcon.ComboIcon()
        Me.ilOptions = New System.Windows.Forms.ImageList(Me.components)
        Me.tbNewRun = New System.Windows.Forms.TextBox()
        Me.tbTORun = New System.Windows.Forms.TextBox()
        Me.tbVIN = New System.Windows.Forms.TextBox()
        Me.dtpBorn = New System.Windows.Forms.DateTimePicker()
        Me.lblLastPrev = New System.Windows.Forms.Label()
        Me.lblKM = New System.Windows.Forms.Label()
        Me.lblNewRun = New System.Windows.Forms.Label()
        Me.lblCurrency = New System.Windows.Forms.Label()
        Me.lblTORun = New System.Windows.Forms.Label()
        Me.lblVIN = New System.Windows.Forms.Label()
        Me.lblBorn = New System.Windows.Forms.Label()
        Me.tpView = New System.Windows.Forms.TabPage()
        Me.cbCloseOrNot = New System.Windows.Forms.CheckBox()
        Me.gbStatistics = New System.Windows.Forms.GroupBox()
        Me.cbOilMinus = New System.Windows.Forms.CheckBox()
        Me.cbAutoRun = New System.Windows.Forms.CheckBox()
        Me.cbPriceKM = New System.Windows.Forms.CheckBox()
        Me.cbGrid = New System.Windows.Forms.CheckBox()
        Me.cbPlusMinus = New System.Windows.Forms.CheckBox()
        Me.cbBW = New System.Windows.Forms.CheckBox()
        Me.tpMini = New System.Windows.Forms.TabPage()
        Me.gbX = New System.Windows.Forms.GroupBox()
        Me.lblX = New System.Windows.Forms.Label()
        Me.cbChartsX = New System.Windows.Forms.CheckBox()
        Me.rbChartsXP = New System.Windows.Forms.RadioButton()
        Me.rbChartsXN = New System.Windows.Forms.RadioButton()
        Me.gbMiniChartsChoice = New System.Windows.Forms.GroupBox()
        Me.cbLowerMini = New System.Windows.Forms.ComboBox()
        Me.cbUpperMini = New System.Windows.Forms.ComboBox()
        Me.lblLowerMini = New System.Windows.Forms.Label()
        Me.lblUpperMini = New System.Windows.Forms.Label()
        Me.tpColors = New System.Windows.Forms.TabPage()
        Me.OptionChart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.cmdColorReset = New System.Windows.Forms.Button()
        Me.pbcMax = New System.Windows.Forms.PictureBox()
        Me.pbcMin = New System.Windows.Forms.PictureBox()
        Me.pbcZoom = New System.Windows.Forms.PictureBox()
        Me.pbcZero = New System.Windows.Forms.PictureBox()
        Me.pbcGrid = New System.Windows.Forms.PictureBox()
        Me.pbcBack = New System.Windows.Forms.PictureBox()
        Me.pbcKM = New System.Windows.Forms.PictureBox()
        Me.pbcOil = New System.Windows.Forms.PictureBox()
        Me.lblcZero = New System.Windows.Forms.Label()
        Me.lblcZoom = New System.Windows.Forms.Label()
        Me.lblcMin = New System.Windows.Forms.Label()
        Me.lblcMax = New System.Windows.Forms.Label()
        Me.lblcGrid = New System.Windows.Forms.Label()
        Me.lblcBack = New System.Windows.Forms.Label()
        Me.lblcKM = New System.Windows.Forms.Label()
        Me.lblcOil = New System.Windows.Forms.Label()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.chbMinMax = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tcOptions.SuspendLayout()
        Me.tpLO.SuspendLayout()
        Me.tpGeneral.SuspendLayout()
        Me.tpView.SuspendLayout()
        Me.gbStatistics.SuspendLayout()
        Me.tpMini.SuspendLayout()
        Me.gbX.SuspendLayout()
        Me.gbMiniChartsChoice.SuspendLayout()
        Me.tpColors.SuspendLayout()
        CType(Me.OptionChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbcMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbcMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbcZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbcZero, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbcGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbcBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbcKM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbcOil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(166, 368)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(172, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(6, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(73, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Сохранить"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(95, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Отмена"
        '
        'cbOptionsCar
        '
        Me.cbOptionsCar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOptionsCar.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbOptionsCar.FormattingEnabled = True
        Me.cbOptionsCar.Location = New System.Drawing.Point(94, 12)
        Me.cbOptionsCar.Name = "cbOptionsCar"
        Me.cbOptionsCar.Size = New System.Drawing.Size(232, 24)
        Me.cbOptionsCar.TabIndex = 1
        '
        'lblOptionForm
        '
        Me.lblOptionForm.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblOptionForm.Image = CType(resources.GetObject("lblOptionForm.Image"), System.Drawing.Image)
        Me.lblOptionForm.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblOptionForm.Location = New System.Drawing.Point(12, 12)
        Me.lblOptionForm.Name = "lblOptionForm"
        Me.lblOptionForm.Size = New System.Drawing.Size(76, 23)
        Me.lblOptionForm.TabIndex = 2
        Me.lblOptionForm.Text = "Раздел:"
        Me.lblOptionForm.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tcOptions
        '
        Me.tcOptions.Controls.Add(Me.tpLO)
        Me.tcOptions.Controls.Add(Me.tpGeneral)
        Me.tcOptions.Controls.Add(Me.tpView)
        Me.tcOptions.Controls.Add(Me.tpMini)
        Me.tcOptions.Controls.Add(Me.tpColors)
        Me.tcOptions.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tcOptions.HotTrack = True
        Me.tcOptions.ImageList = Me.ilOptions
        Me.tcOptions.Location = New System.Drawing.Point(12, 42)
        Me.tcOptions.Multiline = True
        Me.tcOptions.Name = "tcOptions"
        Me.tcOptions.SelectedIndex = 0
        Me.tcOptions.Size = New System.Drawing.Size(329, 309)
        Me.tcOptions.TabIndex = 3
        '
        'tpLO
        '
        Me.tpLO.Controls.Add(Me.lvOptionsLO)
        Me.tpLO.ImageIndex = 0
        Me.tpLO.Location = New System.Drawing.Point(4, 46)
        Me.tpLO.Name = "tpLO"
        Me.tpLO.Size = New System.Drawing.Size(321, 259)
        Me.tpLO.TabIndex = 2
        Me.tpLO.Text = "Фильтр "
        Me.tpLO.UseVisualStyleBackColor = True
        '
        'lvOptionsLO
        '
        Me.lvOptionsLO.CheckBoxes = True
        Me.lvOptionsLO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvOptionsLO.Location = New System.Drawing.Point(0, 0)
        Me.lvOptionsLO.Name = "lvOptionsLO"
        Me.lvOptionsLO.Size = New System.Drawing.Size(321, 259)
        Me.lvOptionsLO.TabIndex = 0
        Me.lvOptionsLO.UseCompatibleStateImageBehavior = False
        Me.lvOptionsLO.View = System.Windows.Forms.View.List
        '
        'tpGeneral
        '
        Me.tpGeneral.Controls.Add(Me.rbPrev)
        Me.tpGeneral.Controls.Add(Me.rbLast)
        Me.tpGeneral.Controls.Add(Me.ciCurrency)
        Me.tpGeneral.Controls.Add(Me.tbNewRun)
        Me.tpGeneral.Controls.Add(Me.tbTORun)
        Me.tpGeneral.Controls.Add(Me.tbVIN)
        Me.tpGeneral.Controls.Add(Me.dtpBorn)
        Me.tpGeneral.Controls.Add(Me.lblLastPrev)
        Me.tpGeneral.Controls.Add(Me.lblKM)
        Me.tpGeneral.Controls.Add(Me.lblNewRun)
        Me.tpGeneral.Controls.Add(Me.lblCurrency)
        Me.tpGeneral.Controls.Add(Me.lblTORun)
        Me.tpGeneral.Controls.Add(Me.lblVIN)
        Me.tpGeneral.Controls.Add(Me.lblBorn)
        Me.tpGeneral.ImageIndex = 1
        Me.tpGeneral.Location = New System.Drawing.Point(4, 46)
        Me.tpGeneral.Name = "tpGeneral"
        Me.tpGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGeneral.Size = New System.Drawing.Size(321, 259)
        Me.tpGeneral.TabIndex = 0
        Me.tpGeneral.Text = "Общие "
        Me.tpGeneral.UseVisualStyleBackColor = True
        '
        'rbPrev
        '
        Me.rbPrev.AutoSize = True
        Me.rbPrev.Location = New System.Drawing.Point(131, 181)
        Me.rbPrev.Name = "rbPrev"
        Me.rbPrev.Size = New System.Drawing.Size(176, 20)
        Me.rbPrev.TabIndex = 4
        Me.rbPrev.TabStop = True
        Me.rbPrev.Text = "предыдущей заправке"
        Me.rbPrev.UseVisualStyleBackColor = True
        '
        'rbLast
        '
        Me.rbLast.AutoSize = True
        Me.rbLast.Location = New System.Drawing.Point(131, 155)
        Me.rbLast.Name = "rbLast"
        Me.rbLast.Size = New System.Drawing.Size(163, 20)
        Me.rbLast.TabIndex = 4
        Me.rbLast.TabStop = True
        Me.rbLast.Text = "последней заправке"
        Me.rbLast.UseVisualStyleBackColor = True
        '
        'ciCurrency
        '
        Me.ciCurrency.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ciCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ciCurrency.FormattingEnabled = True
        Me.ciCurrency.ImageList = Me.ilOptions
        Me.ciCurrency.Location = New System.Drawing.Point(169, 90)
        Me.ciCurrency.Name = "ciCurrency"
        Me.ciCurrency.Size = New System.Drawing.Size(138, 23)
        Me.ciCurrency.TabIndex = 3
        '
        'ilOptions
        '
        Me.ilOptions.ImageStream = CType(resources.GetObject("ilOptions.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilOptions.TransparentColor = System.Drawing.Color.Transparent
        Me.ilOptions.Images.SetKeyName(0, "UserRec.png")
        Me.ilOptions.Images.SetKeyName(1, "General.png")
        Me.ilOptions.Images.SetKeyName(2, "View.png")
        Me.ilOptions.Images.SetKeyName(3, "flag_russia.png")
        Me.ilOptions.Images.SetKeyName(4, "flag_ukraine.png")
        Me.ilOptions.Images.SetKeyName(5, "flag_moldova.png")
        Me.ilOptions.Images.SetKeyName(6, "flag_ue.png")
        Me.ilOptions.Images.SetKeyName(7, "flag_usa.png")
        Me.ilOptions.Images.SetKeyName(8, "Charts.png")
        Me.ilOptions.Images.SetKeyName(9, "Colors.png")
        Me.ilOptions.Images.SetKeyName(10, "RegularPay.png")
        '
        'tbNewRun
        '
        Me.tbNewRun.Location = New System.Drawing.Point(158, 226)
        Me.tbNewRun.Name = "tbNewRun"
        Me.tbNewRun.Size = New System.Drawing.Size(115, 22)
        Me.tbNewRun.TabIndex = 2
        '
        'tbTORun
        '
        Me.tbTORun.Location = New System.Drawing.Point(223, 62)
        Me.tbTORun.Name = "tbTORun"
        Me.tbTORun.Size = New System.Drawing.Size(84, 22)
        Me.tbTORun.TabIndex = 2
        '
        'tbVIN
        '
        Me.tbVIN.Location = New System.Drawing.Point(71, 34)
        Me.tbVIN.Name = "tbVIN"
        Me.tbVIN.Size = New System.Drawing.Size(236, 22)
        Me.tbVIN.TabIndex = 2
        '
        'dtpBorn
        '
        Me.dtpBorn.Location = New System.Drawing.Point(140, 6)
        Me.dtpBorn.MinDate = New Date(1980, 1, 1, 0, 0, 0, 0)
        Me.dtpBorn.Name = "dtpBorn"
        Me.dtpBorn.Size = New System.Drawing.Size(167, 22)
        Me.dtpBorn.TabIndex = 1
        '
        'lblLastPrev
        '
        Me.lblLastPrev.AutoSize = True
        Me.lblLastPrev.Location = New System.Drawing.Point(13, 133)
        Me.lblLastPrev.Name = "lblLastPrev"
        Me.lblLastPrev.Size = New System.Drawing.Size(252, 16)
        Me.lblLastPrev.TabIndex = 0
        Me.lblLastPrev.Text = "Считать текущий расход топлива по:"
        '
        'lblKM
        '
        Me.lblKM.AutoSize = True
        Me.lblKM.Location = New System.Drawing.Point(279, 229)
        Me.lblKM.Name = "lblKM"
        Me.lblKM.Size = New System.Drawing.Size(28, 16)
        Me.lblKM.TabIndex = 0
        Me.lblKM.Text = "км."
        '
        'lblNewRun
        '
        Me.lblNewRun.AutoSize = True
        Me.lblNewRun.Location = New System.Drawing.Point(13, 229)
        Me.lblNewRun.Name = "lblNewRun"
        Me.lblNewRun.Size = New System.Drawing.Size(139, 16)
        Me.lblNewRun.TabIndex = 0
        Me.lblNewRun.Text = "Учитывать пробег с"
        '
        'lblCurrency
        '
        Me.lblCurrency.Image = CType(resources.GetObject("lblCurrency.Image"), System.Drawing.Image)
        Me.lblCurrency.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCurrency.Location = New System.Drawing.Point(13, 93)
        Me.lblCurrency.Name = "lblCurrency"
        Me.lblCurrency.Size = New System.Drawing.Size(150, 16)
        Me.lblCurrency.TabIndex = 0
        Me.lblCurrency.Text = "Название валюты:"
        Me.lblCurrency.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTORun
        '
        Me.lblTORun.Image = CType(resources.GetObject("lblTORun.Image"), System.Drawing.Image)
        Me.lblTORun.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTORun.Location = New System.Drawing.Point(13, 65)
        Me.lblTORun.Name = "lblTORun"
        Me.lblTORun.Size = New System.Drawing.Size(204, 16)
        Me.lblTORun.TabIndex = 0
        Me.lblTORun.Text = "Интервал между ТО (в км.):"
        Me.lblTORun.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVIN
        '
        Me.lblVIN.Image = CType(resources.GetObject("lblVIN.Image"), System.Drawing.Image)
        Me.lblVIN.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblVIN.Location = New System.Drawing.Point(13, 37)
        Me.lblVIN.Name = "lblVIN"
        Me.lblVIN.Size = New System.Drawing.Size(52, 16)
        Me.lblVIN.TabIndex = 0
        Me.lblVIN.Text = "VIN:"
        Me.lblVIN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBorn
        '
        Me.lblBorn.Image = CType(resources.GetObject("lblBorn.Image"), System.Drawing.Image)
        Me.lblBorn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBorn.Location = New System.Drawing.Point(13, 9)
        Me.lblBorn.Name = "lblBorn"
        Me.lblBorn.Size = New System.Drawing.Size(121, 16)
        Me.lblBorn.TabIndex = 0
        Me.lblBorn.Text = "Дата выпуска:"
        Me.lblBorn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tpView
        '
        Me.tpView.Controls.Add(Me.cbCloseOrNot)
        Me.tpView.Controls.Add(Me.gbStatistics)
        Me.tpView.ImageIndex = 2
        Me.tpView.Location = New System.Drawing.Point(4, 46)
        Me.tpView.Name = "tpView"
        Me.tpView.Padding = New System.Windows.Forms.Padding(3)
        Me.tpView.Size = New System.Drawing.Size(321, 259)
        Me.tpView.TabIndex = 1
        Me.tpView.Text = "Вид "
        Me.tpView.UseVisualStyleBackColor = True
        '
        'cbCloseOrNot
        '
        Me.cbCloseOrNot.Image = CType(resources.GetObject("cbCloseOrNot.Image"), System.Drawing.Image)
        Me.cbCloseOrNot.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbCloseOrNot.Location = New System.Drawing.Point(12, 220)
        Me.cbCloseOrNot.Name = "cbCloseOrNot"
        Me.cbCloseOrNot.Size = New System.Drawing.Size(303, 33)
        Me.cbCloseOrNot.TabIndex = 2
        Me.cbCloseOrNot.Text = "Окна закрывать, а не сворачивать"
        Me.cbCloseOrNot.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cbCloseOrNot.UseVisualStyleBackColor = True
        '
        'gbStatistics
        '
        Me.gbStatistics.Controls.Add(Me.cbOilMinus)
        Me.gbStatistics.Controls.Add(Me.cbAutoRun)
        Me.gbStatistics.Controls.Add(Me.cbPriceKM)
        Me.gbStatistics.Controls.Add(Me.cbGrid)
        Me.gbStatistics.Controls.Add(Me.cbPlusMinus)
        Me.gbStatistics.Controls.Add(Me.cbBW)
        Me.gbStatistics.Location = New System.Drawing.Point(6, 6)
        Me.gbStatistics.Name = "gbStatistics"
        Me.gbStatistics.Size = New System.Drawing.Size(309, 208)
        Me.gbStatistics.TabIndex = 1
        Me.gbStatistics.TabStop = False
        Me.gbStatistics.Text = "Окно раздела"
        '
        'cbOilMinus
        '
        Me.cbOilMinus.Image = CType(resources.GetObject("cbOilMinus.Image"), System.Drawing.Image)
        Me.cbOilMinus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbOilMinus.Location = New System.Drawing.Point(6, 18)
        Me.cbOilMinus.Name = "cbOilMinus"
        Me.cbOilMinus.Size = New System.Drawing.Size(297, 26)
        Me.cbOilMinus.TabIndex = 0
        Me.cbOilMinus.Text = "Показывать колонку ""Топливо -"""
        Me.cbOilMinus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbOilMinus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cbOilMinus.UseVisualStyleBackColor = True
        '
        'cbAutoRun
        '
        Me.cbAutoRun.Image = CType(resources.GetObject("cbAutoRun.Image"), System.Drawing.Image)
        Me.cbAutoRun.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbAutoRun.Location = New System.Drawing.Point(6, 178)
        Me.cbAutoRun.Name = "cbAutoRun"
        Me.cbAutoRun.Size = New System.Drawing.Size(309, 26)
        Me.cbAutoRun.TabIndex = 0
        Me.cbAutoRun.Text = "Автозагрузка"
        Me.cbAutoRun.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbAutoRun.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cbAutoRun.UseVisualStyleBackColor = True
        '
        'cbPriceKM
        '
        Me.cbPriceKM.Image = CType(resources.GetObject("cbPriceKM.Image"), System.Drawing.Image)
        Me.cbPriceKM.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbPriceKM.Location = New System.Drawing.Point(6, 50)
        Me.cbPriceKM.Name = "cbPriceKM"
        Me.cbPriceKM.Size = New System.Drawing.Size(297, 26)
        Me.cbPriceKM.TabIndex = 0
        Me.cbPriceKM.Text = "Показывать колонку ""Цена км."""
        Me.cbPriceKM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbPriceKM.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cbPriceKM.UseVisualStyleBackColor = True
        '
        'cbGrid
        '
        Me.cbGrid.Image = CType(resources.GetObject("cbGrid.Image"), System.Drawing.Image)
        Me.cbGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbGrid.Location = New System.Drawing.Point(6, 146)
        Me.cbGrid.Name = "cbGrid"
        Me.cbGrid.Size = New System.Drawing.Size(297, 26)
        Me.cbGrid.TabIndex = 0
        Me.cbGrid.Text = "Рисовать сетку"
        Me.cbGrid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbGrid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cbGrid.UseVisualStyleBackColor = True
        '
        'cbPlusMinus
        '
        Me.cbPlusMinus.Image = CType(resources.GetObject("cbPlusMinus.Image"), System.Drawing.Image)
        Me.cbPlusMinus.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbPlusMinus.Location = New System.Drawing.Point(6, 82)
        Me.cbPlusMinus.Name = "cbPlusMinus"
        Me.cbPlusMinus.Size = New System.Drawing.Size(297, 26)
        Me.cbPlusMinus.TabIndex = 0
        Me.cbPlusMinus.Text = "Показывать колонку ""+/-"""
        Me.cbPlusMinus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbPlusMinus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cbPlusMinus.UseVisualStyleBackColor = True
        '
        'cbBW
        '
        Me.cbBW.Image = CType(resources.GetObject("cbBW.Image"), System.Drawing.Image)
        Me.cbBW.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbBW.Location = New System.Drawing.Point(6, 114)
        Me.cbBW.Name = "cbBW"
        Me.cbBW.Size = New System.Drawing.Size(297, 26)
        Me.cbBW.TabIndex = 0
        Me.cbBW.Text = "Черно-белое отображение"
        Me.cbBW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbBW.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cbBW.UseVisualStyleBackColor = True
        '
        'tpMini
        '
        Me.tpMini.Controls.Add(Me.gbX)
        Me.tpMini.Controls.Add(Me.gbMiniChartsChoice)
        Me.tpMini.ImageIndex = 8
        Me.tpMini.Location = New System.Drawing.Point(4, 46)
        Me.tpMini.Name = "tpMini"
        Me.tpMini.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMini.Size = New System.Drawing.Size(321, 259)
        Me.tpMini.TabIndex = 3
        Me.tpMini.Text = "Графики"
        Me.tpMini.UseVisualStyleBackColor = True
        '
        'gbX
        '
        Me.gbX.Controls.Add(Me.chbMinMax)
        Me.gbX.Controls.Add(Me.lblX)
        Me.gbX.Controls.Add(Me.cbChartsX)
        Me.gbX.Controls.Add(Me.rbChartsXP)
        Me.gbX.Controls.Add(Me.rbChartsXN)
        Me.gbX.Location = New System.Drawing.Point(6, 130)
        Me.gbX.Name = "gbX"
        Me.gbX.Size = New System.Drawing.Size(309, 123)
        Me.gbX.TabIndex = 19
        Me.gbX.TabStop = False
        Me.gbX.Text = "Графики"
        '
        'lblX
        '
        Me.lblX.AutoSize = True
        Me.lblX.Location = New System.Drawing.Point(6, 49)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(76, 16)
        Me.lblX.TabIndex = 17
        Me.lblX.Text = "Ось Х как:"
        '
        'cbChartsX
        '
        Me.cbChartsX.AutoSize = True
        Me.cbChartsX.Location = New System.Drawing.Point(8, 21)
        Me.cbChartsX.Name = "cbChartsX"
        Me.cbChartsX.Size = New System.Drawing.Size(295, 20)
        Me.cbChartsX.TabIndex = 16
        Me.cbChartsX.Text = " Подписывать значения осей координат"
        Me.cbChartsX.UseVisualStyleBackColor = True
        '
        'rbChartsXP
        '
        Me.rbChartsXP.AutoSize = True
        Me.rbChartsXP.Location = New System.Drawing.Point(98, 73)
        Me.rbChartsXP.Name = "rbChartsXP"
        Me.rbChartsXP.Size = New System.Drawing.Size(205, 20)
        Me.rbChartsXP.TabIndex = 15
        Me.rbChartsXP.TabStop = True
        Me.rbChartsXP.Text = "порядок записи в выборке"
        Me.rbChartsXP.UseVisualStyleBackColor = True
        '
        'rbChartsXN
        '
        Me.rbChartsXN.AutoSize = True
        Me.rbChartsXN.Location = New System.Drawing.Point(98, 47)
        Me.rbChartsXN.Name = "rbChartsXN"
        Me.rbChartsXN.Size = New System.Drawing.Size(186, 20)
        Me.rbChartsXN.TabIndex = 15
        Me.rbChartsXN.TabStop = True
        Me.rbChartsXN.Text = "номер записи в истории"
        Me.rbChartsXN.UseVisualStyleBackColor = True
        '
        'gbMiniChartsChoice
        '
        Me.gbMiniChartsChoice.Controls.Add(Me.cbLowerMini)
        Me.gbMiniChartsChoice.Controls.Add(Me.cbUpperMini)
        Me.gbMiniChartsChoice.Controls.Add(Me.lblLowerMini)
        Me.gbMiniChartsChoice.Controls.Add(Me.lblUpperMini)
        Me.gbMiniChartsChoice.Location = New System.Drawing.Point(6, 6)
        Me.gbMiniChartsChoice.Name = "gbMiniChartsChoice"
        Me.gbMiniChartsChoice.Size = New System.Drawing.Size(309, 118)
        Me.gbMiniChartsChoice.TabIndex = 18
        Me.gbMiniChartsChoice.TabStop = False
        Me.gbMiniChartsChoice.Text = "Выбор миниграфиков"
        '
        'cbLowerMini
        '
        Me.cbLowerMini.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLowerMini.FormattingEnabled = True
        Me.cbLowerMini.Location = New System.Drawing.Point(6, 88)
        Me.cbLowerMini.Name = "cbLowerMini"
        Me.cbLowerMini.Size = New System.Drawing.Size(297, 24)
        Me.cbLowerMini.TabIndex = 1
        '
        'cbUpperMini
        '
        Me.cbUpperMini.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUpperMini.FormattingEnabled = True
        Me.cbUpperMini.Location = New System.Drawing.Point(6, 36)
        Me.cbUpperMini.Name = "cbUpperMini"
        Me.cbUpperMini.Size = New System.Drawing.Size(297, 24)
        Me.cbUpperMini.TabIndex = 1
        '
        'lblLowerMini
        '
        Me.lblLowerMini.Location = New System.Drawing.Point(6, 70)
        Me.lblLowerMini.Name = "lblLowerMini"
        Me.lblLowerMini.Size = New System.Drawing.Size(297, 16)
        Me.lblLowerMini.TabIndex = 0
        Me.lblLowerMini.Text = "Правый (нижний) миниграфик:"
        Me.lblLowerMini.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUpperMini
        '
        Me.lblUpperMini.Location = New System.Drawing.Point(6, 18)
        Me.lblUpperMini.Name = "lblUpperMini"
        Me.lblUpperMini.Size = New System.Drawing.Size(297, 16)
        Me.lblUpperMini.TabIndex = 0
        Me.lblUpperMini.Text = "Левый (верхний) миниграфик:"
        Me.lblUpperMini.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpColors
        '
        Me.tpColors.Controls.Add(Me.OptionChart)
        Me.tpColors.Controls.Add(Me.cmdColorReset)
        Me.tpColors.Controls.Add(Me.pbcMax)
        Me.tpColors.Controls.Add(Me.pbcMin)
        Me.tpColors.Controls.Add(Me.pbcZoom)
        Me.tpColors.Controls.Add(Me.pbcZero)
        Me.tpColors.Controls.Add(Me.pbcGrid)
        Me.tpColors.Controls.Add(Me.pbcBack)
        Me.tpColors.Controls.Add(Me.pbcKM)
        Me.tpColors.Controls.Add(Me.pbcOil)
        Me.tpColors.Controls.Add(Me.lblcZero)
        Me.tpColors.Controls.Add(Me.lblcZoom)
        Me.tpColors.Controls.Add(Me.lblcMin)
        Me.tpColors.Controls.Add(Me.lblcMax)
        Me.tpColors.Controls.Add(Me.lblcGrid)
        Me.tpColors.Controls.Add(Me.lblcBack)
        Me.tpColors.Controls.Add(Me.lblcKM)
        Me.tpColors.Controls.Add(Me.lblcOil)
        Me.tpColors.ImageIndex = 9
        Me.tpColors.Location = New System.Drawing.Point(4, 46)
        Me.tpColors.Name = "tpColors"
        Me.tpColors.Padding = New System.Windows.Forms.Padding(3)
        Me.tpColors.Size = New System.Drawing.Size(321, 259)
        Me.tpColors.TabIndex = 4
        Me.tpColors.Text = "Цвета"
        Me.tpColors.UseVisualStyleBackColor = True
        '
        'OptionChart
        '
        ChartArea1.Name = "ChartArea"
        Me.OptionChart.ChartAreas.Add(ChartArea1)
        Me.OptionChart.Location = New System.Drawing.Point(6, 90)
        Me.OptionChart.Name = "OptionChart"
        Me.OptionChart.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
        Me.OptionChart.Size = New System.Drawing.Size(309, 135)
        Me.OptionChart.TabIndex = 4
        '
        'cmdColorReset
        '
        Me.cmdColorReset.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cmdColorReset.Location = New System.Drawing.Point(6, 231)
        Me.cmdColorReset.Name = "cmdColorReset"
        Me.cmdColorReset.Size = New System.Drawing.Size(309, 22)
        Me.cmdColorReset.TabIndex = 3
        Me.cmdColorReset.Text = "Цветовая схема по умолчанию"
        Me.cmdColorReset.UseVisualStyleBackColor = True
        '
        'pbcMax
        '
        Me.pbcMax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbcMax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbcMax.Location = New System.Drawing.Point(167, 6)
        Me.pbcMax.Name = "pbcMax"
        Me.pbcMax.Size = New System.Drawing.Size(18, 18)
        Me.pbcMax.TabIndex = 2
        Me.pbcMax.TabStop = False
        '
        'pbcMin
        '
        Me.pbcMin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbcMin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbcMin.Location = New System.Drawing.Point(167, 26)
        Me.pbcMin.Name = "pbcMin"
        Me.pbcMin.Size = New System.Drawing.Size(18, 18)
        Me.pbcMin.TabIndex = 2
        Me.pbcMin.TabStop = False
        '
        'pbcZoom
        '
        Me.pbcZoom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbcZoom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbcZoom.Location = New System.Drawing.Point(167, 46)
        Me.pbcZoom.Name = "pbcZoom"
        Me.pbcZoom.Size = New System.Drawing.Size(18, 18)
        Me.pbcZoom.TabIndex = 2
        Me.pbcZoom.TabStop = False
        '
        'pbcZero
        '
        Me.pbcZero.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbcZero.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbcZero.Location = New System.Drawing.Point(167, 66)
        Me.pbcZero.Name = "pbcZero"
        Me.pbcZero.Size = New System.Drawing.Size(18, 18)
        Me.pbcZero.TabIndex = 2
        Me.pbcZero.TabStop = False
        '
        'pbcGrid
        '
        Me.pbcGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbcGrid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbcGrid.Location = New System.Drawing.Point(136, 66)
        Me.pbcGrid.Name = "pbcGrid"
        Me.pbcGrid.Size = New System.Drawing.Size(18, 18)
        Me.pbcGrid.TabIndex = 2
        Me.pbcGrid.TabStop = False
        '
        'pbcBack
        '
        Me.pbcBack.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbcBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbcBack.Location = New System.Drawing.Point(136, 46)
        Me.pbcBack.Name = "pbcBack"
        Me.pbcBack.Size = New System.Drawing.Size(18, 18)
        Me.pbcBack.TabIndex = 2
        Me.pbcBack.TabStop = False
        '
        'pbcKM
        '
        Me.pbcKM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbcKM.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbcKM.Location = New System.Drawing.Point(136, 26)
        Me.pbcKM.Name = "pbcKM"
        Me.pbcKM.Size = New System.Drawing.Size(18, 18)
        Me.pbcKM.TabIndex = 2
        Me.pbcKM.TabStop = False
        '
        'pbcOil
        '
        Me.pbcOil.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbcOil.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbcOil.Location = New System.Drawing.Point(136, 6)
        Me.pbcOil.Name = "pbcOil"
        Me.pbcOil.Size = New System.Drawing.Size(18, 18)
        Me.pbcOil.TabIndex = 2
        Me.pbcOil.TabStop = False
        '
        'lblcZero
        '
        Me.lblcZero.BackColor = System.Drawing.Color.Transparent
        Me.lblcZero.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblcZero.Location = New System.Drawing.Point(191, 66)
        Me.lblcZero.Name = "lblcZero"
        Me.lblcZero.Size = New System.Drawing.Size(124, 18)
        Me.lblcZero.TabIndex = 1
        Me.lblcZero.Text = "Метка нуля"
        '
        'lblcZoom
        '
        Me.lblcZoom.BackColor = System.Drawing.Color.Transparent
        Me.lblcZoom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblcZoom.Location = New System.Drawing.Point(191, 46)
        Me.lblcZoom.Name = "lblcZoom"
        Me.lblcZoom.Size = New System.Drawing.Size(124, 18)
        Me.lblcZoom.TabIndex = 1
        Me.lblcZoom.Text = "Метка маштаба"
        '
        'lblcMin
        '
        Me.lblcMin.BackColor = System.Drawing.Color.Transparent
        Me.lblcMin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblcMin.Location = New System.Drawing.Point(191, 26)
        Me.lblcMin.Name = "lblcMin"
        Me.lblcMin.Size = New System.Drawing.Size(124, 18)
        Me.lblcMin.TabIndex = 1
        Me.lblcMin.Text = "Метка минимума"
        '
        'lblcMax
        '
        Me.lblcMax.BackColor = System.Drawing.Color.Transparent
        Me.lblcMax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblcMax.Location = New System.Drawing.Point(191, 6)
        Me.lblcMax.Name = "lblcMax"
        Me.lblcMax.Size = New System.Drawing.Size(124, 18)
        Me.lblcMax.TabIndex = 1
        Me.lblcMax.Text = "Метка максимума"
        '
        'lblcGrid
        '
        Me.lblcGrid.BackColor = System.Drawing.Color.Transparent
        Me.lblcGrid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblcGrid.Location = New System.Drawing.Point(6, 66)
        Me.lblcGrid.Name = "lblcGrid"
        Me.lblcGrid.Size = New System.Drawing.Size(124, 18)
        Me.lblcGrid.TabIndex = 1
        Me.lblcGrid.Text = "Сетка графика"
        Me.lblcGrid.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblcBack
        '
        Me.lblcBack.BackColor = System.Drawing.Color.Transparent
        Me.lblcBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblcBack.Location = New System.Drawing.Point(6, 46)
        Me.lblcBack.Name = "lblcBack"
        Me.lblcBack.Size = New System.Drawing.Size(124, 18)
        Me.lblcBack.TabIndex = 1
        Me.lblcBack.Text = "Фон графика"
        Me.lblcBack.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblcKM
        '
        Me.lblcKM.BackColor = System.Drawing.Color.Transparent
        Me.lblcKM.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblcKM.Location = New System.Drawing.Point(6, 26)
        Me.lblcKM.Name = "lblcKM"
        Me.lblcKM.Size = New System.Drawing.Size(124, 18)
        Me.lblcKM.TabIndex = 1
        Me.lblcKM.Text = "Линия ""Пробег"""
        Me.lblcKM.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblcOil
        '
        Me.lblcOil.BackColor = System.Drawing.Color.Transparent
        Me.lblcOil.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblcOil.Location = New System.Drawing.Point(6, 6)
        Me.lblcOil.Name = "lblcOil"
        Me.lblcOil.Size = New System.Drawing.Size(124, 18)
        Me.lblcOil.TabIndex = 1
        Me.lblcOil.Text = "Линия ""Топливо"""
        Me.lblcOil.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chbMinMax
        '
        Me.chbMinMax.AutoSize = True
        Me.chbMinMax.Location = New System.Drawing.Point(6, 97)
        Me.chbMinMax.Name = "chbMinMax"
        Me.chbMinMax.Size = New System.Drawing.Size(245, 20)
        Me.chbMinMax.TabIndex = 18
        Me.chbMinMax.Text = "Подписывать точки Мин. и Макс."
        Me.chbMinMax.UseVisualStyleBackColor = True
        '
        'fOptions
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(350, 409)
        Me.Controls.Add(Me.tcOptions)
        Me.Controls.Add(Me.lblOptionForm)
        Me.Controls.Add(Me.cbOptionsCar)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Настройки"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tcOptions.ResumeLayout(False)
        Me.tpLO.ResumeLayout(False)
        Me.tpGeneral.ResumeLayout(False)
        Me.tpGeneral.PerformLayout()
        Me.tpView.ResumeLayout(False)
        Me.gbStatistics.ResumeLayout(False)
        Me.tpMini.ResumeLayout(False)
        Me.gbX.ResumeLayout(False)
        Me.gbX.PerformLayout()
        Me.gbMiniChartsChoice.ResumeLayout(False)
        Me.tpColors.ResumeLayout(False)
        CType(Me.OptionChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbcMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbcMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbcZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbcZero, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbcGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbcBack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbcKM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbcOil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents cbOptionsCar As System.Windows.Forms.ComboBox
    Friend WithEvents lblOptionForm As System.Windows.Forms.Label
    Friend WithEvents tcOptions As System.Windows.Forms.TabControl
    Friend WithEvents tpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tpView As System.Windows.Forms.TabPage
    Friend WithEvents dtpBorn As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblBorn As System.Windows.Forms.Label
    Friend WithEvents tbTORun As System.Windows.Forms.TextBox
    Friend WithEvents tbVIN As System.Windows.Forms.TextBox
    Friend WithEvents lblTORun As System.Windows.Forms.Label
    Friend WithEvents lblVIN As System.Windows.Forms.Label
    Friend WithEvents ciCurrency As ComboIcon.ComboIcon
    Friend WithEvents lblCurrency As System.Windows.Forms.Label
    Friend WithEvents lblLastPrev As System.Windows.Forms.Label
    Friend WithEvents rbPrev As System.Windows.Forms.RadioButton
    Friend WithEvents rbLast As System.Windows.Forms.RadioButton
    Friend WithEvents tbNewRun As System.Windows.Forms.TextBox
    Friend WithEvents lblKM As System.Windows.Forms.Label
    Friend WithEvents lblNewRun As System.Windows.Forms.Label
    Friend WithEvents cbPlusMinus As System.Windows.Forms.CheckBox
    Friend WithEvents cbPriceKM As System.Windows.Forms.CheckBox
    Friend WithEvents cbOilMinus As System.Windows.Forms.CheckBox
    Friend WithEvents cbGrid As System.Windows.Forms.CheckBox
    Friend WithEvents cbBW As System.Windows.Forms.CheckBox
    Friend WithEvents cbAutoRun As System.Windows.Forms.CheckBox
    Friend WithEvents tpLO As System.Windows.Forms.TabPage
    Friend WithEvents lvOptionsLO As System.Windows.Forms.ListView
    Friend WithEvents ilOptions As System.Windows.Forms.ImageList
    Friend WithEvents tpMini As System.Windows.Forms.TabPage
    Friend WithEvents gbMiniChartsChoice As System.Windows.Forms.GroupBox
    Friend WithEvents cbLowerMini As System.Windows.Forms.ComboBox
    Friend WithEvents cbUpperMini As System.Windows.Forms.ComboBox
    Friend WithEvents lblLowerMini As System.Windows.Forms.Label
    Friend WithEvents lblUpperMini As System.Windows.Forms.Label
    Friend WithEvents gbX As System.Windows.Forms.GroupBox
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents cbChartsX As System.Windows.Forms.CheckBox
    Friend WithEvents rbChartsXP As System.Windows.Forms.RadioButton
    Friend WithEvents rbChartsXN As System.Windows.Forms.RadioButton
    Friend WithEvents gbStatistics As System.Windows.Forms.GroupBox
    Friend WithEvents cbCloseOrNot As System.Windows.Forms.CheckBox
    Friend WithEvents tpColors As System.Windows.Forms.TabPage
    Friend WithEvents lblcOil As System.Windows.Forms.Label
    Friend WithEvents lblcKM As System.Windows.Forms.Label
    Friend WithEvents lblcGrid As System.Windows.Forms.Label
    Friend WithEvents lblcBack As System.Windows.Forms.Label
    Friend WithEvents lblcMax As System.Windows.Forms.Label
    Friend WithEvents lblcMin As System.Windows.Forms.Label
    Friend WithEvents lblcZero As System.Windows.Forms.Label
    Friend WithEvents lblcZoom As System.Windows.Forms.Label
    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents pbcMax As System.Windows.Forms.PictureBox
    Friend WithEvents pbcMin As System.Windows.Forms.PictureBox
    Friend WithEvents pbcZoom As System.Windows.Forms.PictureBox
    Friend WithEvents pbcZero As System.Windows.Forms.PictureBox
    Friend WithEvents pbcGrid As System.Windows.Forms.PictureBox
    Friend WithEvents pbcBack As System.Windows.Forms.PictureBox
    Friend WithEvents pbcKM As System.Windows.Forms.PictureBox
    Friend WithEvents pbcOil As System.Windows.Forms.PictureBox
    Friend WithEvents cmdColorReset As System.Windows.Forms.Button
    Friend WithEvents OptionChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents chbMinMax As System.Windows.Forms.CheckBox
End Class
