Partial Class frmMain
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim PushTransition2 As DevExpress.Utils.Animation.PushTransition = New DevExpress.Utils.Animation.PushTransition()
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.PdfFileOpenBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFileOpenBarItem()
        Me.PdfFilePrintBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFilePrintBarItem()
        Me.PdfPreviousPageBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfPreviousPageBarItem()
        Me.PdfNextPageBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfNextPageBarItem()
        Me.PdfFindTextBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfFindTextBarItem()
        Me.PdfZoomOutBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoomOutBarItem()
        Me.PdfZoomInBarItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoomInBarItem()
        Me.PdfExactZoomListBarSubItem1 = New DevExpress.XtraPdfViewer.Bars.PdfExactZoomListBarSubItem()
        Me.PdfZoom10CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom10CheckItem()
        Me.PdfZoom25CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom25CheckItem()
        Me.PdfZoom50CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom50CheckItem()
        Me.PdfZoom75CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom75CheckItem()
        Me.PdfZoom100CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom100CheckItem()
        Me.PdfZoom125CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom125CheckItem()
        Me.PdfZoom150CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom150CheckItem()
        Me.PdfZoom200CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom200CheckItem()
        Me.PdfZoom400CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom400CheckItem()
        Me.PdfZoom500CheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfZoom500CheckItem()
        Me.PdfSetActualSizeZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetActualSizeZoomModeCheckItem()
        Me.PdfSetPageLevelZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetPageLevelZoomModeCheckItem()
        Me.PdfSetFitWidthZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetFitWidthZoomModeCheckItem()
        Me.PdfSetFitVisibleZoomModeCheckItem1 = New DevExpress.XtraPdfViewer.Bars.PdfSetFitVisibleZoomModeCheckItem()
        Me.BarButtonNew = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonImport = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarListItem1 = New DevExpress.XtraBars.BarListItem()
        Me.BarButtonUser = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonOtherDP = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonZ = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonView = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonUpdate = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonGalleryBarItem1 = New DevExpress.XtraBars.RibbonGalleryBarItem()
        Me.BarDockingMenuItem1 = New DevExpress.XtraBars.BarDockingMenuItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.GalleryDropDown1 = New DevExpress.XtraBars.Ribbon.GalleryDropDown(Me.components)
        Me.BarButtonExit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonReturnToCalculator = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonReturnToCalculator2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonZoomOut = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonZoomIn = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonCompare = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonZoomWidth = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonZoomPage = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonSave2 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPage2 = New DevExpress.XtraPdfViewer.Bars.PdfRibbonPage()
        Me.PdfFileRibbonPageGroup1 = New DevExpress.XtraPdfViewer.Bars.PdfFileRibbonPageGroup()
        Me.PdfNavigationRibbonPageGroup1 = New DevExpress.XtraPdfViewer.Bars.PdfNavigationRibbonPageGroup()
        Me.PdfZoomRibbonPageGroup1 = New DevExpress.XtraPdfViewer.Bars.PdfZoomRibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPage3 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup8 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.PopupControlContainer1 = New DevExpress.XtraBars.PopupControlContainer(Me.components)
        Me.lblEquation = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rdoMW = New System.Windows.Forms.RadioButton()
        Me.rdoSG = New System.Windows.Forms.RadioButton()
        Me.rdoDensity = New System.Windows.Forms.RadioButton()
        Me.lblHeatRatio = New System.Windows.Forms.Label()
        Me.lblMW = New System.Windows.Forms.Label()
        Me.lblZ = New System.Windows.Forms.Label()
        Me.lblSG = New System.Windows.Forms.Label()
        Me.lblDensity = New System.Windows.Forms.Label()
        Me.lblViscosity = New System.Windows.Forms.Label()
        Me.rdoSGb = New System.Windows.Forms.RadioButton()
        Me.pnlCalculations = New System.Windows.Forms.GroupBox()
        Me.chkOtherDPcalc = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtWarnings = New System.Windows.Forms.TextBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtMessages = New System.Windows.Forms.TextBox()
        Me.chkCalibratedCalc = New System.Windows.Forms.CheckBox()
        Me.txtDPnorm = New System.Windows.Forms.TextBox()
        Me.txtDPmax = New System.Windows.Forms.TextBox()
        Me.txtDPmin = New System.Windows.Forms.TextBox()
        Me.txtBeta = New System.Windows.Forms.TextBox()
        Me.txtK = New System.Windows.Forms.TextBox()
        Me.lblBeta = New System.Windows.Forms.Label()
        Me.txtReynoldsMax = New System.Windows.Forms.TextBox()
        Me.txtReynoldsNorm = New System.Windows.Forms.TextBox()
        Me.txtReynoldsMin = New System.Windows.Forms.TextBox()
        Me.cboUnitsDP = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lblHw = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.lblKp = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cboFluidName = New System.Windows.Forms.ComboBox()
        Me.txtFluidName = New System.Windows.Forms.TextBox()
        Me.lblFluidName = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cboFluidType = New System.Windows.Forms.ComboBox()
        Me.cboFluidMedium = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboMeterSize = New System.Windows.Forms.ComboBox()
        Me.txtCustomBeta = New System.Windows.Forms.TextBox()
        Me.lblMeterSupport = New System.Windows.Forms.Label()
        Me.lblMeterBeta = New System.Windows.Forms.Label()
        Me.cboMeterSupport = New System.Windows.Forms.ComboBox()
        Me.cboMeterType = New System.Windows.Forms.ComboBox()
        Me.lblMeterSize = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboMeterShape = New System.Windows.Forms.ComboBox()
        Me.cboMeterBeta = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtHoverText3 = New System.Windows.Forms.TextBox()
        Me.cboPipeSize = New System.Windows.Forms.ComboBox()
        Me.cboPipeSchedule = New System.Windows.Forms.ComboBox()
        Me.txtHoverText2 = New System.Windows.Forms.TextBox()
        Me.cboPrimaryMaterial = New System.Windows.Forms.ComboBox()
        Me.lblIDunits = New System.Windows.Forms.Label()
        Me.btnPrimaryMaterialCustom = New System.Windows.Forms.Button()
        Me.txtHoverText = New System.Windows.Forms.TextBox()
        Me.btnMaterialCustom = New System.Windows.Forms.Button()
        Me.lblElementMaterial = New System.Windows.Forms.Label()
        Me.txtPipe1 = New System.Windows.Forms.TextBox()
        Me.txtPipe2 = New System.Windows.Forms.TextBox()
        Me.txtPipe3 = New System.Windows.Forms.TextBox()
        Me.lblID = New System.Windows.Forms.Label()
        Me.lblPipe3 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblPipe2 = New System.Windows.Forms.Label()
        Me.cboPipeUnits = New System.Windows.Forms.ComboBox()
        Me.lblPipe1 = New System.Windows.Forms.Label()
        Me.cboPipeStyle = New System.Windows.Forms.ComboBox()
        Me.lblPrimaryMaterial = New System.Windows.Forms.Label()
        Me.cboPipeMaterial = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtQuote = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtWork = New System.Windows.Forms.TextBox()
        Me.txtTag = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboBaseUnitSelection = New System.Windows.Forms.ComboBox()
        Me.cboBase = New System.Windows.Forms.ComboBox()
        Me.txtTemperatureMin = New System.Windows.Forms.TextBox()
        Me.txtFlowMin = New System.Windows.Forms.TextBox()
        Me.txtPressureMin = New System.Windows.Forms.TextBox()
        Me.chkGauge = New System.Windows.Forms.CheckBox()
        Me.chkAbsolute = New System.Windows.Forms.CheckBox()
        Me.lblBaseTemp = New System.Windows.Forms.Label()
        Me.lblBasePressure = New System.Windows.Forms.Label()
        Me.txtTemperatureBase = New System.Windows.Forms.TextBox()
        Me.txtPressureBase = New System.Windows.Forms.TextBox()
        Me.cboUnitsTemperature = New System.Windows.Forms.ComboBox()
        Me.cboUnitsPressure = New System.Windows.Forms.ComboBox()
        Me.cboUnitsFlow = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtTemperatureNorm = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtFlowNorm = New System.Windows.Forms.TextBox()
        Me.txtPressureNorm = New System.Windows.Forms.TextBox()
        Me.txtFlowMax = New System.Windows.Forms.TextBox()
        Me.txtPressureMax = New System.Windows.Forms.TextBox()
        Me.txtTemperatureMax = New System.Windows.Forms.TextBox()
        Me.lblSGunits = New System.Windows.Forms.Label()
        Me.lblZtype = New System.Windows.Forms.Label()
        Me.cboUnitsDensity = New System.Windows.Forms.ComboBox()
        Me.cboUnitsViscosity = New System.Windows.Forms.ComboBox()
        Me.txtZbase = New System.Windows.Forms.TextBox()
        Me.txtSpgBase = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtSpecificHeatRatio = New System.Windows.Forms.TextBox()
        Me.txtMW = New System.Windows.Forms.TextBox()
        Me.txtZnorm = New System.Windows.Forms.TextBox()
        Me.txtZmin = New System.Windows.Forms.TextBox()
        Me.txtZmax = New System.Windows.Forms.TextBox()
        Me.txtSpgNorm = New System.Windows.Forms.TextBox()
        Me.txtSpgMin = New System.Windows.Forms.TextBox()
        Me.chkCustomFluid = New System.Windows.Forms.CheckBox()
        Me.txtSpgMax = New System.Windows.Forms.TextBox()
        Me.txtDensityNorm = New System.Windows.Forms.TextBox()
        Me.txtDensityMin = New System.Windows.Forms.TextBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.txtDensityMax = New System.Windows.Forms.TextBox()
        Me.txtViscosityNorm = New System.Windows.Forms.TextBox()
        Me.txtViscosityMin = New System.Windows.Forms.TextBox()
        Me.txtViscosityMax = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusStripUpdateDisplay1 = New Kjs.AppLife.Update.Controller.StatusStripUpdateDisplay()
        Me.UpdateController1 = New Kjs.AppLife.Update.Controller.UpdateController(Me.components)
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.btnDebug = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.PdfViewer1 = New DevExpress.XtraPdfViewer.PdfViewer()
        Me.XtraTabPage3 = New DevExpress.XtraTab.XtraTabPage()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.PdfViewerLeft = New DevExpress.XtraPdfViewer.PdfViewer()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.PdfViewerRight = New DevExpress.XtraPdfViewer.PdfViewer()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.PdfBarController1 = New DevExpress.XtraPdfViewer.Bars.PdfBarController()
        Me.WorkspaceManager1 = New DevExpress.Utils.WorkspaceManager()
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GalleryDropDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupControlContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCalculations.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.StatusStripUpdateDisplay1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        Me.XtraTabPage2.SuspendLayout()
        Me.XtraTabPage3.SuspendLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PdfBarController1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl1
        '
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.PdfFileOpenBarItem1, Me.PdfFilePrintBarItem1, Me.PdfPreviousPageBarItem1, Me.PdfNextPageBarItem1, Me.PdfFindTextBarItem1, Me.PdfZoomOutBarItem1, Me.PdfZoomInBarItem1, Me.PdfExactZoomListBarSubItem1, Me.PdfZoom10CheckItem1, Me.PdfZoom25CheckItem1, Me.PdfZoom50CheckItem1, Me.PdfZoom75CheckItem1, Me.PdfZoom100CheckItem1, Me.PdfZoom125CheckItem1, Me.PdfZoom150CheckItem1, Me.PdfZoom200CheckItem1, Me.PdfZoom400CheckItem1, Me.PdfZoom500CheckItem1, Me.PdfSetActualSizeZoomModeCheckItem1, Me.PdfSetPageLevelZoomModeCheckItem1, Me.PdfSetFitWidthZoomModeCheckItem1, Me.PdfSetFitVisibleZoomModeCheckItem1, Me.BarButtonNew, Me.BarButtonImport, Me.BarButtonSave, Me.BarSubItem1, Me.BarListItem1, Me.BarButtonUser, Me.BarButtonOtherDP, Me.BarButtonZ, Me.BarButtonView, Me.BarButtonUpdate, Me.RibbonGalleryBarItem1, Me.BarDockingMenuItem1, Me.BarButtonItem1, Me.BarButtonExit, Me.BarButtonReturnToCalculator, Me.BarButtonReturnToCalculator2, Me.BarButtonZoomOut, Me.BarButtonZoomIn, Me.BarButtonCompare, Me.BarButtonZoomWidth, Me.BarButtonZoomPage, Me.BarButtonPrint, Me.BarButtonSave2})
        Me.RibbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl1.MaxItemId = 49
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.PageCategoryAlignment = DevExpress.XtraBars.Ribbon.RibbonPageCategoryAlignment.Left
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1, Me.RibbonPage2, Me.RibbonPage3})
        Me.RibbonControl1.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2013
        Me.RibbonControl1.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl1.ShowItemCaptionsInPageHeader = True
        Me.RibbonControl1.Size = New System.Drawing.Size(940, 136)
        Me.RibbonControl1.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'PdfFileOpenBarItem1
        '
        Me.PdfFileOpenBarItem1.Id = 1
        Me.PdfFileOpenBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O)
        Me.PdfFileOpenBarItem1.Name = "PdfFileOpenBarItem1"
        '
        'PdfFilePrintBarItem1
        '
        Me.PdfFilePrintBarItem1.Glyph = CType(resources.GetObject("PdfFilePrintBarItem1.Glyph"), System.Drawing.Image)
        Me.PdfFilePrintBarItem1.Id = 3
        Me.PdfFilePrintBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P)
        Me.PdfFilePrintBarItem1.LargeGlyph = CType(resources.GetObject("PdfFilePrintBarItem1.LargeGlyph"), System.Drawing.Image)
        Me.PdfFilePrintBarItem1.Name = "PdfFilePrintBarItem1"
        '
        'PdfPreviousPageBarItem1
        '
        Me.PdfPreviousPageBarItem1.Id = 4
        Me.PdfPreviousPageBarItem1.Name = "PdfPreviousPageBarItem1"
        '
        'PdfNextPageBarItem1
        '
        Me.PdfNextPageBarItem1.Id = 5
        Me.PdfNextPageBarItem1.Name = "PdfNextPageBarItem1"
        '
        'PdfFindTextBarItem1
        '
        Me.PdfFindTextBarItem1.Id = 6
        Me.PdfFindTextBarItem1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F)
        Me.PdfFindTextBarItem1.Name = "PdfFindTextBarItem1"
        '
        'PdfZoomOutBarItem1
        '
        Me.PdfZoomOutBarItem1.Id = 7
        Me.PdfZoomOutBarItem1.Name = "PdfZoomOutBarItem1"
        '
        'PdfZoomInBarItem1
        '
        Me.PdfZoomInBarItem1.Id = 8
        Me.PdfZoomInBarItem1.Name = "PdfZoomInBarItem1"
        '
        'PdfExactZoomListBarSubItem1
        '
        Me.PdfExactZoomListBarSubItem1.Id = 9
        Me.PdfExactZoomListBarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom10CheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom25CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom50CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom75CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom100CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom125CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom150CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom200CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom400CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfZoom500CheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetActualSizeZoomModeCheckItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetPageLevelZoomModeCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetFitWidthZoomModeCheckItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PdfSetFitVisibleZoomModeCheckItem1)})
        Me.PdfExactZoomListBarSubItem1.Name = "PdfExactZoomListBarSubItem1"
        Me.PdfExactZoomListBarSubItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'PdfZoom10CheckItem1
        '
        Me.PdfZoom10CheckItem1.Id = 10
        Me.PdfZoom10CheckItem1.Name = "PdfZoom10CheckItem1"
        '
        'PdfZoom25CheckItem1
        '
        Me.PdfZoom25CheckItem1.Id = 11
        Me.PdfZoom25CheckItem1.Name = "PdfZoom25CheckItem1"
        '
        'PdfZoom50CheckItem1
        '
        Me.PdfZoom50CheckItem1.Id = 12
        Me.PdfZoom50CheckItem1.Name = "PdfZoom50CheckItem1"
        '
        'PdfZoom75CheckItem1
        '
        Me.PdfZoom75CheckItem1.Id = 13
        Me.PdfZoom75CheckItem1.Name = "PdfZoom75CheckItem1"
        '
        'PdfZoom100CheckItem1
        '
        Me.PdfZoom100CheckItem1.Id = 14
        Me.PdfZoom100CheckItem1.Name = "PdfZoom100CheckItem1"
        '
        'PdfZoom125CheckItem1
        '
        Me.PdfZoom125CheckItem1.Id = 15
        Me.PdfZoom125CheckItem1.Name = "PdfZoom125CheckItem1"
        '
        'PdfZoom150CheckItem1
        '
        Me.PdfZoom150CheckItem1.Id = 16
        Me.PdfZoom150CheckItem1.Name = "PdfZoom150CheckItem1"
        '
        'PdfZoom200CheckItem1
        '
        Me.PdfZoom200CheckItem1.Id = 17
        Me.PdfZoom200CheckItem1.Name = "PdfZoom200CheckItem1"
        '
        'PdfZoom400CheckItem1
        '
        Me.PdfZoom400CheckItem1.Id = 18
        Me.PdfZoom400CheckItem1.Name = "PdfZoom400CheckItem1"
        '
        'PdfZoom500CheckItem1
        '
        Me.PdfZoom500CheckItem1.Id = 19
        Me.PdfZoom500CheckItem1.Name = "PdfZoom500CheckItem1"
        '
        'PdfSetActualSizeZoomModeCheckItem1
        '
        Me.PdfSetActualSizeZoomModeCheckItem1.Id = 20
        Me.PdfSetActualSizeZoomModeCheckItem1.Name = "PdfSetActualSizeZoomModeCheckItem1"
        '
        'PdfSetPageLevelZoomModeCheckItem1
        '
        Me.PdfSetPageLevelZoomModeCheckItem1.Id = 21
        Me.PdfSetPageLevelZoomModeCheckItem1.Name = "PdfSetPageLevelZoomModeCheckItem1"
        '
        'PdfSetFitWidthZoomModeCheckItem1
        '
        Me.PdfSetFitWidthZoomModeCheckItem1.Id = 22
        Me.PdfSetFitWidthZoomModeCheckItem1.Name = "PdfSetFitWidthZoomModeCheckItem1"
        '
        'PdfSetFitVisibleZoomModeCheckItem1
        '
        Me.PdfSetFitVisibleZoomModeCheckItem1.Id = 23
        Me.PdfSetFitVisibleZoomModeCheckItem1.Name = "PdfSetFitVisibleZoomModeCheckItem1"
        '
        'BarButtonNew
        '
        Me.BarButtonNew.Caption = "New"
        Me.BarButtonNew.Glyph = CType(resources.GetObject("BarButtonNew.Glyph"), System.Drawing.Image)
        Me.BarButtonNew.Hint = "Start a new calculation by erasing all field data."
        Me.BarButtonNew.Id = 24
        Me.BarButtonNew.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N)
        Me.BarButtonNew.LargeGlyph = CType(resources.GetObject("BarButtonNew.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonNew.Name = "BarButtonNew"
        Me.BarButtonNew.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonImport
        '
        Me.BarButtonImport.Caption = "Import"
        Me.BarButtonImport.Glyph = CType(resources.GetObject("BarButtonImport.Glyph"), System.Drawing.Image)
        Me.BarButtonImport.Hint = "Import data from a PDF document previously saved by this application."
        Me.BarButtonImport.Id = 25
        Me.BarButtonImport.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I)
        Me.BarButtonImport.LargeGlyph = CType(resources.GetObject("BarButtonImport.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonImport.Name = "BarButtonImport"
        '
        'BarButtonSave
        '
        Me.BarButtonSave.Caption = "Save"
        Me.BarButtonSave.Glyph = CType(resources.GetObject("BarButtonSave.Glyph"), System.Drawing.Image)
        Me.BarButtonSave.Hint = "Save the PDF report."
        Me.BarButtonSave.Id = 26
        Me.BarButtonSave.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S)
        Me.BarButtonSave.LargeGlyph = CType(resources.GetObject("BarButtonSave.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonSave.Name = "BarButtonSave"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "BarSubItem1"
        Me.BarSubItem1.Id = 27
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarListItem1
        '
        Me.BarListItem1.Caption = "BarListItem1"
        Me.BarListItem1.Id = 28
        Me.BarListItem1.Name = "BarListItem1"
        '
        'BarButtonUser
        '
        Me.BarButtonUser.Caption = "User"
        Me.BarButtonUser.Glyph = CType(resources.GetObject("BarButtonUser.Glyph"), System.Drawing.Image)
        Me.BarButtonUser.Hint = "Update user settings."
        Me.BarButtonUser.Id = 29
        Me.BarButtonUser.LargeGlyph = CType(resources.GetObject("BarButtonUser.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonUser.Name = "BarButtonUser"
        '
        'BarButtonOtherDP
        '
        Me.BarButtonOtherDP.Caption = "Other DP"
        Me.BarButtonOtherDP.Glyph = CType(resources.GetObject("BarButtonOtherDP.Glyph"), System.Drawing.Image)
        Me.BarButtonOtherDP.Hint = "Enter custom DP(s)."
        Me.BarButtonOtherDP.Id = 30
        Me.BarButtonOtherDP.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D)
        Me.BarButtonOtherDP.LargeGlyph = CType(resources.GetObject("BarButtonOtherDP.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonOtherDP.Name = "BarButtonOtherDP"
        '
        'BarButtonZ
        '
        Me.BarButtonZ.Caption = "Compressibility"
        Me.BarButtonZ.Glyph = CType(resources.GetObject("BarButtonZ.Glyph"), System.Drawing.Image)
        Me.BarButtonZ.Hint = "Change the compressibility calculation method for Gas and Steam applications."
        Me.BarButtonZ.Id = 31
        Me.BarButtonZ.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M)
        Me.BarButtonZ.LargeGlyph = CType(resources.GetObject("BarButtonZ.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonZ.Name = "BarButtonZ"
        '
        'BarButtonView
        '
        Me.BarButtonView.Caption = "View"
        Me.BarButtonView.Glyph = CType(resources.GetObject("BarButtonView.Glyph"), System.Drawing.Image)
        Me.BarButtonView.Hint = "Create a PDF report and open the PDF Viewer."
        Me.BarButtonView.Id = 32
        Me.BarButtonView.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R)
        Me.BarButtonView.LargeGlyph = CType(resources.GetObject("BarButtonView.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonView.Name = "BarButtonView"
        '
        'BarButtonUpdate
        '
        Me.BarButtonUpdate.Caption = "Update"
        Me.BarButtonUpdate.Glyph = CType(resources.GetObject("BarButtonUpdate.Glyph"), System.Drawing.Image)
        Me.BarButtonUpdate.Hint = "Check for software updates online."
        Me.BarButtonUpdate.Id = 33
        Me.BarButtonUpdate.LargeGlyph = CType(resources.GetObject("BarButtonUpdate.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonUpdate.Name = "BarButtonUpdate"
        '
        'RibbonGalleryBarItem1
        '
        Me.RibbonGalleryBarItem1.Caption = "RibbonGalleryBarItem1"
        Me.RibbonGalleryBarItem1.Id = 34
        Me.RibbonGalleryBarItem1.Name = "RibbonGalleryBarItem1"
        '
        'BarDockingMenuItem1
        '
        Me.BarDockingMenuItem1.Caption = "BarDockingMenuItem1"
        Me.BarDockingMenuItem1.Id = 39
        Me.BarDockingMenuItem1.Name = "BarDockingMenuItem1"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.ActAsDropDown = True
        Me.BarButtonItem1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem1.Caption = "Skin"
        Me.BarButtonItem1.DropDownControl = Me.GalleryDropDown1
        Me.BarButtonItem1.Glyph = CType(resources.GetObject("BarButtonItem1.Glyph"), System.Drawing.Image)
        Me.BarButtonItem1.Hint = "Change the application's skin color."
        Me.BarButtonItem1.Id = 1
        Me.BarButtonItem1.LargeGlyph = CType(resources.GetObject("BarButtonItem1.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'GalleryDropDown1
        '
        '
        'GalleryDropDown1.Gallery
        '
        Me.GalleryDropDown1.Gallery.ItemAutoSizeMode = DevExpress.XtraBars.Ribbon.Gallery.GalleryItemAutoSizeMode.None
        Me.GalleryDropDown1.Name = "GalleryDropDown1"
        Me.GalleryDropDown1.OptionsMultiColumn.ColumnCount = 5
        Me.GalleryDropDown1.OptionsMultiColumn.MaxItemWidth = 300
        Me.GalleryDropDown1.OptionsMultiColumn.UseMaxItemWidth = DevExpress.Utils.DefaultBoolean.[True]
        Me.GalleryDropDown1.Ribbon = Me.RibbonControl1
        '
        'BarButtonExit
        '
        Me.BarButtonExit.Caption = "Exit"
        Me.BarButtonExit.Glyph = CType(resources.GetObject("BarButtonExit.Glyph"), System.Drawing.Image)
        Me.BarButtonExit.Hint = "Exit and close the software application."
        Me.BarButtonExit.Id = 37
        Me.BarButtonExit.LargeGlyph = CType(resources.GetObject("BarButtonExit.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonExit.Name = "BarButtonExit"
        '
        'BarButtonReturnToCalculator
        '
        Me.BarButtonReturnToCalculator.Caption = "Calculator"
        Me.BarButtonReturnToCalculator.Glyph = CType(resources.GetObject("BarButtonReturnToCalculator.Glyph"), System.Drawing.Image)
        Me.BarButtonReturnToCalculator.Hint = "Return to the Calculator view."
        Me.BarButtonReturnToCalculator.Id = 38
        Me.BarButtonReturnToCalculator.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B)
        Me.BarButtonReturnToCalculator.LargeGlyph = CType(resources.GetObject("BarButtonReturnToCalculator.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonReturnToCalculator.Name = "BarButtonReturnToCalculator"
        '
        'BarButtonReturnToCalculator2
        '
        Me.BarButtonReturnToCalculator2.Caption = "Calculator"
        Me.BarButtonReturnToCalculator2.Glyph = CType(resources.GetObject("BarButtonReturnToCalculator2.Glyph"), System.Drawing.Image)
        Me.BarButtonReturnToCalculator2.Id = 40
        Me.BarButtonReturnToCalculator2.LargeGlyph = CType(resources.GetObject("BarButtonReturnToCalculator2.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonReturnToCalculator2.Name = "BarButtonReturnToCalculator2"
        '
        'BarButtonZoomOut
        '
        Me.BarButtonZoomOut.Caption = "Zoom Out"
        Me.BarButtonZoomOut.Glyph = CType(resources.GetObject("BarButtonZoomOut.Glyph"), System.Drawing.Image)
        Me.BarButtonZoomOut.Id = 41
        Me.BarButtonZoomOut.LargeGlyph = CType(resources.GetObject("BarButtonZoomOut.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonZoomOut.Name = "BarButtonZoomOut"
        '
        'BarButtonZoomIn
        '
        Me.BarButtonZoomIn.Caption = "Zoom In"
        Me.BarButtonZoomIn.Glyph = CType(resources.GetObject("BarButtonZoomIn.Glyph"), System.Drawing.Image)
        Me.BarButtonZoomIn.Id = 42
        Me.BarButtonZoomIn.LargeGlyph = CType(resources.GetObject("BarButtonZoomIn.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonZoomIn.Name = "BarButtonZoomIn"
        '
        'BarButtonCompare
        '
        Me.BarButtonCompare.Caption = "Compare"
        Me.BarButtonCompare.Glyph = CType(resources.GetObject("BarButtonCompare.Glyph"), System.Drawing.Image)
        Me.BarButtonCompare.Id = 43
        Me.BarButtonCompare.LargeGlyph = CType(resources.GetObject("BarButtonCompare.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonCompare.Name = "BarButtonCompare"
        '
        'BarButtonZoomWidth
        '
        Me.BarButtonZoomWidth.Caption = "Zoom Width"
        Me.BarButtonZoomWidth.Glyph = CType(resources.GetObject("BarButtonZoomWidth.Glyph"), System.Drawing.Image)
        Me.BarButtonZoomWidth.Id = 44
        Me.BarButtonZoomWidth.LargeGlyph = CType(resources.GetObject("BarButtonZoomWidth.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonZoomWidth.Name = "BarButtonZoomWidth"
        '
        'BarButtonZoomPage
        '
        Me.BarButtonZoomPage.Caption = "Zoom Page"
        Me.BarButtonZoomPage.Glyph = CType(resources.GetObject("BarButtonZoomPage.Glyph"), System.Drawing.Image)
        Me.BarButtonZoomPage.Id = 45
        Me.BarButtonZoomPage.LargeGlyph = CType(resources.GetObject("BarButtonZoomPage.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonZoomPage.Name = "BarButtonZoomPage"
        '
        'BarButtonPrint
        '
        Me.BarButtonPrint.Caption = "Print"
        Me.BarButtonPrint.Glyph = CType(resources.GetObject("BarButtonPrint.Glyph"), System.Drawing.Image)
        Me.BarButtonPrint.Id = 46
        Me.BarButtonPrint.LargeGlyph = CType(resources.GetObject("BarButtonPrint.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonPrint.Name = "BarButtonPrint"
        '
        'BarButtonSave2
        '
        Me.BarButtonSave2.Caption = "Save"
        Me.BarButtonSave2.Glyph = CType(resources.GetObject("BarButtonSave2.Glyph"), System.Drawing.Image)
        Me.BarButtonSave2.Id = 47
        Me.BarButtonSave2.LargeGlyph = CType(resources.GetObject("BarButtonSave2.LargeGlyph"), System.Drawing.Image)
        Me.BarButtonSave2.Name = "BarButtonSave2"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonPage1.Appearance.Options.UseFont = True
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup4, Me.RibbonPageGroup3, Me.RibbonPageGroup1, Me.RibbonPageGroup5})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "Calculator"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonNew)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonImport)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonCompare)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonView)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.BarButtonSave)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.ShowCaptionButton = False
        Me.RibbonPageGroup4.Text = "File"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonOtherDP)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.BarButtonZ)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.ShowCaptionButton = False
        Me.RibbonPageGroup3.Text = "Advanced"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonUser)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItem1)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonUpdate)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.ShowCaptionButton = False
        Me.RibbonPageGroup1.Text = "Application"
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.ItemLinks.Add(Me.BarButtonExit)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.ShowCaptionButton = False
        Me.RibbonPageGroup5.Text = "Exit"
        '
        'RibbonPage2
        '
        Me.RibbonPage2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RibbonPage2.Appearance.Options.UseFont = True
        Me.RibbonPage2.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.PdfFileRibbonPageGroup1, Me.PdfNavigationRibbonPageGroup1, Me.PdfZoomRibbonPageGroup1, Me.RibbonPageGroup2})
        Me.RibbonPage2.Name = "RibbonPage2"
        '
        'PdfFileRibbonPageGroup1
        '
        Me.PdfFileRibbonPageGroup1.ItemLinks.Add(Me.PdfFileOpenBarItem1)
        Me.PdfFileRibbonPageGroup1.ItemLinks.Add(Me.PdfFilePrintBarItem1)
        Me.PdfFileRibbonPageGroup1.ItemLinks.Add(Me.BarButtonSave2)
        Me.PdfFileRibbonPageGroup1.Name = "PdfFileRibbonPageGroup1"
        '
        'PdfNavigationRibbonPageGroup1
        '
        Me.PdfNavigationRibbonPageGroup1.ItemLinks.Add(Me.PdfPreviousPageBarItem1)
        Me.PdfNavigationRibbonPageGroup1.ItemLinks.Add(Me.PdfNextPageBarItem1)
        Me.PdfNavigationRibbonPageGroup1.Name = "PdfNavigationRibbonPageGroup1"
        '
        'PdfZoomRibbonPageGroup1
        '
        Me.PdfZoomRibbonPageGroup1.ItemLinks.Add(Me.PdfZoomOutBarItem1)
        Me.PdfZoomRibbonPageGroup1.ItemLinks.Add(Me.PdfZoomInBarItem1)
        Me.PdfZoomRibbonPageGroup1.ItemLinks.Add(Me.PdfExactZoomListBarSubItem1)
        Me.PdfZoomRibbonPageGroup1.Name = "PdfZoomRibbonPageGroup1"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.BarButtonReturnToCalculator)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.ShowCaptionButton = False
        Me.RibbonPageGroup2.Text = "Exit Viewer"
        '
        'RibbonPage3
        '
        Me.RibbonPage3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.RibbonPage3.Appearance.Options.UseFont = True
        Me.RibbonPage3.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup8, Me.RibbonPageGroup6, Me.RibbonPageGroup7})
        Me.RibbonPage3.Name = "RibbonPage3"
        Me.RibbonPage3.Text = "PDF Compare"
        '
        'RibbonPageGroup8
        '
        Me.RibbonPageGroup8.ItemLinks.Add(Me.BarButtonPrint)
        Me.RibbonPageGroup8.Name = "RibbonPageGroup8"
        Me.RibbonPageGroup8.ShowCaptionButton = False
        Me.RibbonPageGroup8.Text = "Print"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarButtonZoomIn)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarButtonZoomOut)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarButtonZoomWidth)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.BarButtonZoomPage)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.ShowCaptionButton = False
        Me.RibbonPageGroup6.Text = "Zoom"
        '
        'RibbonPageGroup7
        '
        Me.RibbonPageGroup7.ItemLinks.Add(Me.BarButtonReturnToCalculator2)
        Me.RibbonPageGroup7.Name = "RibbonPageGroup7"
        Me.RibbonPageGroup7.ShowCaptionButton = False
        Me.RibbonPageGroup7.Text = "Exit Viewer"
        '
        'PopupControlContainer1
        '
        Me.PopupControlContainer1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PopupControlContainer1.Location = New System.Drawing.Point(0, 0)
        Me.PopupControlContainer1.Name = "PopupControlContainer1"
        Me.PopupControlContainer1.Ribbon = Me.RibbonControl1
        Me.PopupControlContainer1.Size = New System.Drawing.Size(250, 130)
        Me.PopupControlContainer1.TabIndex = 62
        Me.PopupControlContainer1.Visible = False
        '
        'lblEquation
        '
        Me.lblEquation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEquation.AutoSize = True
        Me.lblEquation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEquation.Location = New System.Drawing.Point(540, 22)
        Me.lblEquation.Name = "lblEquation"
        Me.lblEquation.Size = New System.Drawing.Size(56, 15)
        Me.lblEquation.TabIndex = 54
        Me.lblEquation.Text = "Equation"
        Me.lblEquation.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 400
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = False
        Me.ToolTip1.AutomaticDelay = 1
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 1
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 0
        '
        'rdoMW
        '
        Me.rdoMW.AutoSize = True
        Me.rdoMW.BackColor = System.Drawing.Color.Transparent
        Me.rdoMW.Location = New System.Drawing.Point(116, 100)
        Me.rdoMW.Name = "rdoMW"
        Me.rdoMW.Size = New System.Drawing.Size(14, 13)
        Me.rdoMW.TabIndex = 155
        Me.ToolTip1.SetToolTip(Me.rdoMW, "Select Data Input Type")
        Me.rdoMW.UseVisualStyleBackColor = False
        Me.rdoMW.Visible = False
        '
        'rdoSG
        '
        Me.rdoSG.AutoSize = True
        Me.rdoSG.BackColor = System.Drawing.Color.Transparent
        Me.rdoSG.Location = New System.Drawing.Point(116, 54)
        Me.rdoSG.Name = "rdoSG"
        Me.rdoSG.Size = New System.Drawing.Size(14, 13)
        Me.rdoSG.TabIndex = 154
        Me.ToolTip1.SetToolTip(Me.rdoSG, "Select Data Input Type")
        Me.rdoSG.UseVisualStyleBackColor = False
        Me.rdoSG.Visible = False
        '
        'rdoDensity
        '
        Me.rdoDensity.AutoSize = True
        Me.rdoDensity.BackColor = System.Drawing.Color.Transparent
        Me.rdoDensity.Location = New System.Drawing.Point(116, 30)
        Me.rdoDensity.Name = "rdoDensity"
        Me.rdoDensity.Size = New System.Drawing.Size(14, 13)
        Me.rdoDensity.TabIndex = 153
        Me.ToolTip1.SetToolTip(Me.rdoDensity, "Select Data Input Type")
        Me.rdoDensity.UseVisualStyleBackColor = False
        Me.rdoDensity.Visible = False
        '
        'lblHeatRatio
        '
        Me.lblHeatRatio.AutoSize = True
        Me.lblHeatRatio.BackColor = System.Drawing.Color.Transparent
        Me.lblHeatRatio.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeatRatio.Location = New System.Drawing.Point(7, 122)
        Me.lblHeatRatio.Name = "lblHeatRatio"
        Me.lblHeatRatio.Size = New System.Drawing.Size(164, 15)
        Me.lblHeatRatio.TabIndex = 149
        Me.lblHeatRatio.Text = "Specific Heat Ratio к (Cp/Cv)"
        Me.ToolTip1.SetToolTip(Me.lblHeatRatio, "Blue = Data Entry Required." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Black = No Data Entry Requ" & _
        "ired." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'lblMW
        '
        Me.lblMW.AutoSize = True
        Me.lblMW.BackColor = System.Drawing.Color.Transparent
        Me.lblMW.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMW.ForeColor = System.Drawing.Color.Black
        Me.lblMW.Location = New System.Drawing.Point(7, 99)
        Me.lblMW.Name = "lblMW"
        Me.lblMW.Size = New System.Drawing.Size(101, 15)
        Me.lblMW.TabIndex = 147
        Me.lblMW.Text = "Molecular Weight"
        Me.ToolTip1.SetToolTip(Me.lblMW, "Blue = Data Entry Required." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Black = No Data Entry Requ" & _
        "ired." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'lblZ
        '
        Me.lblZ.AutoSize = True
        Me.lblZ.BackColor = System.Drawing.Color.Transparent
        Me.lblZ.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZ.ForeColor = System.Drawing.Color.Black
        Me.lblZ.Location = New System.Drawing.Point(7, 75)
        Me.lblZ.Name = "lblZ"
        Me.lblZ.Size = New System.Drawing.Size(111, 15)
        Me.lblZ.TabIndex = 142
        Me.lblZ.Text = "Compressibility (Z)"
        Me.ToolTip1.SetToolTip(Me.lblZ, "Blue = Data Entry Required." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Black = No Data Entry Requ" & _
        "ired." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'lblSG
        '
        Me.lblSG.AutoSize = True
        Me.lblSG.BackColor = System.Drawing.Color.Transparent
        Me.lblSG.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSG.ForeColor = System.Drawing.Color.Black
        Me.lblSG.Location = New System.Drawing.Point(7, 52)
        Me.lblSG.Name = "lblSG"
        Me.lblSG.Size = New System.Drawing.Size(89, 15)
        Me.lblSG.TabIndex = 136
        Me.lblSG.Text = "Specific Gravity"
        Me.ToolTip1.SetToolTip(Me.lblSG, "Blue = Data Entry Required." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Black = No Data Entry Requ" & _
        "ired." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'lblDensity
        '
        Me.lblDensity.AutoSize = True
        Me.lblDensity.BackColor = System.Drawing.Color.Transparent
        Me.lblDensity.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDensity.Location = New System.Drawing.Point(7, 29)
        Me.lblDensity.Name = "lblDensity"
        Me.lblDensity.Size = New System.Drawing.Size(48, 15)
        Me.lblDensity.TabIndex = 131
        Me.lblDensity.Text = "Density"
        Me.ToolTip1.SetToolTip(Me.lblDensity, "Blue = Data Entry Required." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Black = No Data Entry Requ" & _
        "ired." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'lblViscosity
        '
        Me.lblViscosity.AutoSize = True
        Me.lblViscosity.BackColor = System.Drawing.Color.Transparent
        Me.lblViscosity.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblViscosity.Location = New System.Drawing.Point(7, 6)
        Me.lblViscosity.Name = "lblViscosity"
        Me.lblViscosity.Size = New System.Drawing.Size(55, 15)
        Me.lblViscosity.TabIndex = 126
        Me.lblViscosity.Text = "Viscosity"
        Me.ToolTip1.SetToolTip(Me.lblViscosity, "Blue = Data Entry Required." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Black = No Data Entry Requ" & _
        "ired.")
        '
        'rdoSGb
        '
        Me.rdoSGb.AutoSize = True
        Me.rdoSGb.BackColor = System.Drawing.Color.Transparent
        Me.rdoSGb.Location = New System.Drawing.Point(116, 77)
        Me.rdoSGb.Name = "rdoSGb"
        Me.rdoSGb.Size = New System.Drawing.Size(14, 13)
        Me.rdoSGb.TabIndex = 157
        Me.ToolTip1.SetToolTip(Me.rdoSGb, "Select Data Input Type")
        Me.rdoSGb.UseVisualStyleBackColor = False
        Me.rdoSGb.Visible = False
        '
        'pnlCalculations
        '
        Me.pnlCalculations.Controls.Add(Me.chkOtherDPcalc)
        Me.pnlCalculations.Controls.Add(Me.lblEquation)
        Me.pnlCalculations.Controls.Add(Me.TabControl1)
        Me.pnlCalculations.Controls.Add(Me.chkCalibratedCalc)
        Me.pnlCalculations.Controls.Add(Me.txtDPnorm)
        Me.pnlCalculations.Controls.Add(Me.txtDPmax)
        Me.pnlCalculations.Controls.Add(Me.txtDPmin)
        Me.pnlCalculations.Controls.Add(Me.txtBeta)
        Me.pnlCalculations.Controls.Add(Me.txtK)
        Me.pnlCalculations.Controls.Add(Me.lblBeta)
        Me.pnlCalculations.Controls.Add(Me.txtReynoldsMax)
        Me.pnlCalculations.Controls.Add(Me.txtReynoldsNorm)
        Me.pnlCalculations.Controls.Add(Me.txtReynoldsMin)
        Me.pnlCalculations.Controls.Add(Me.cboUnitsDP)
        Me.pnlCalculations.Controls.Add(Me.Label38)
        Me.pnlCalculations.Controls.Add(Me.lblHw)
        Me.pnlCalculations.Controls.Add(Me.Label32)
        Me.pnlCalculations.Controls.Add(Me.lblKp)
        Me.pnlCalculations.Controls.Add(Me.Label35)
        Me.pnlCalculations.Controls.Add(Me.Label36)
        Me.pnlCalculations.Controls.Add(Me.Label37)
        Me.pnlCalculations.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.pnlCalculations.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlCalculations.ForeColor = System.Drawing.Color.Black
        Me.pnlCalculations.Location = New System.Drawing.Point(288, 329)
        Me.pnlCalculations.Name = "pnlCalculations"
        Me.pnlCalculations.Size = New System.Drawing.Size(627, 260)
        Me.pnlCalculations.TabIndex = 6
        Me.pnlCalculations.TabStop = False
        Me.pnlCalculations.Text = "Calculations - Standard (Solve for DP)"
        '
        'chkOtherDPcalc
        '
        Me.chkOtherDPcalc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOtherDPcalc.AutoSize = True
        Me.chkOtherDPcalc.BackColor = System.Drawing.Color.Transparent
        Me.chkOtherDPcalc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOtherDPcalc.ForeColor = System.Drawing.Color.Black
        Me.chkOtherDPcalc.Location = New System.Drawing.Point(329, 113)
        Me.chkOtherDPcalc.Name = "chkOtherDPcalc"
        Me.chkOtherDPcalc.Size = New System.Drawing.Size(141, 19)
        Me.chkOtherDPcalc.TabIndex = 18
        Me.chkOtherDPcalc.Text = "Other DP Calculation"
        Me.chkOtherDPcalc.UseVisualStyleBackColor = False
        Me.chkOtherDPcalc.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.HotTrack = True
        Me.TabControl1.ItemSize = New System.Drawing.Size(130, 20)
        Me.TabControl1.Location = New System.Drawing.Point(9, 134)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(608, 123)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 19
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtWarnings)
        Me.TabPage2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(600, 95)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Warnings (0)"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtWarnings
        '
        Me.txtWarnings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWarnings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWarnings.Location = New System.Drawing.Point(3, 3)
        Me.txtWarnings.Multiline = True
        Me.txtWarnings.Name = "txtWarnings"
        Me.txtWarnings.ReadOnly = True
        Me.txtWarnings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWarnings.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtWarnings.Size = New System.Drawing.Size(594, 89)
        Me.txtWarnings.TabIndex = 22
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.TabPage1.Controls.Add(Me.txtMessages)
        Me.TabPage1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(600, 95)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Messages (0)"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtMessages
        '
        Me.txtMessages.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtMessages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMessages.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMessages.Location = New System.Drawing.Point(3, 3)
        Me.txtMessages.Multiline = True
        Me.txtMessages.Name = "txtMessages"
        Me.txtMessages.ReadOnly = True
        Me.txtMessages.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessages.Size = New System.Drawing.Size(594, 89)
        Me.txtMessages.TabIndex = 0
        '
        'chkCalibratedCalc
        '
        Me.chkCalibratedCalc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCalibratedCalc.BackColor = System.Drawing.Color.Transparent
        Me.chkCalibratedCalc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCalibratedCalc.ForeColor = System.Drawing.Color.Black
        Me.chkCalibratedCalc.Location = New System.Drawing.Point(329, 92)
        Me.chkCalibratedCalc.Name = "chkCalibratedCalc"
        Me.chkCalibratedCalc.Size = New System.Drawing.Size(170, 19)
        Me.chkCalibratedCalc.TabIndex = 15
        Me.chkCalibratedCalc.Text = "Calibrated Kp Factor"
        Me.chkCalibratedCalc.UseVisualStyleBackColor = False
        '
        'txtDPnorm
        '
        Me.txtDPnorm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDPnorm.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDPnorm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDPnorm.Location = New System.Drawing.Point(233, 66)
        Me.txtDPnorm.MaxLength = 16
        Me.txtDPnorm.Name = "txtDPnorm"
        Me.txtDPnorm.ReadOnly = True
        Me.txtDPnorm.Size = New System.Drawing.Size(90, 21)
        Me.txtDPnorm.TabIndex = 10
        Me.txtDPnorm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDPmax
        '
        Me.txtDPmax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDPmax.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDPmax.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDPmax.Location = New System.Drawing.Point(326, 66)
        Me.txtDPmax.MaxLength = 16
        Me.txtDPmax.Name = "txtDPmax"
        Me.txtDPmax.ReadOnly = True
        Me.txtDPmax.Size = New System.Drawing.Size(90, 21)
        Me.txtDPmax.TabIndex = 11
        Me.txtDPmax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDPmin
        '
        Me.txtDPmin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDPmin.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDPmin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDPmin.Location = New System.Drawing.Point(140, 66)
        Me.txtDPmin.MaxLength = 16
        Me.txtDPmin.Name = "txtDPmin"
        Me.txtDPmin.ReadOnly = True
        Me.txtDPmin.Size = New System.Drawing.Size(90, 21)
        Me.txtDPmin.TabIndex = 9
        Me.txtDPmin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBeta
        '
        Me.txtBeta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeta.BackColor = System.Drawing.Color.Gainsboro
        Me.txtBeta.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBeta.Location = New System.Drawing.Point(233, 111)
        Me.txtBeta.MaxLength = 16
        Me.txtBeta.Name = "txtBeta"
        Me.txtBeta.ReadOnly = True
        Me.txtBeta.Size = New System.Drawing.Size(90, 21)
        Me.txtBeta.TabIndex = 17
        Me.txtBeta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtK
        '
        Me.txtK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtK.BackColor = System.Drawing.Color.Gainsboro
        Me.txtK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtK.Location = New System.Drawing.Point(233, 89)
        Me.txtK.MaxLength = 16
        Me.txtK.Name = "txtK"
        Me.txtK.ReadOnly = True
        Me.txtK.Size = New System.Drawing.Size(90, 21)
        Me.txtK.TabIndex = 14
        Me.txtK.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBeta
        '
        Me.lblBeta.AutoSize = True
        Me.lblBeta.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBeta.Location = New System.Drawing.Point(6, 116)
        Me.lblBeta.Name = "lblBeta"
        Me.lblBeta.Size = New System.Drawing.Size(32, 15)
        Me.lblBeta.TabIndex = 16
        Me.lblBeta.Text = "Beta"
        '
        'txtReynoldsMax
        '
        Me.txtReynoldsMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReynoldsMax.BackColor = System.Drawing.Color.Gainsboro
        Me.txtReynoldsMax.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReynoldsMax.Location = New System.Drawing.Point(326, 43)
        Me.txtReynoldsMax.MaxLength = 16
        Me.txtReynoldsMax.Name = "txtReynoldsMax"
        Me.txtReynoldsMax.ReadOnly = True
        Me.txtReynoldsMax.Size = New System.Drawing.Size(90, 21)
        Me.txtReynoldsMax.TabIndex = 7
        Me.txtReynoldsMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReynoldsNorm
        '
        Me.txtReynoldsNorm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReynoldsNorm.BackColor = System.Drawing.Color.Gainsboro
        Me.txtReynoldsNorm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReynoldsNorm.Location = New System.Drawing.Point(233, 43)
        Me.txtReynoldsNorm.MaxLength = 16
        Me.txtReynoldsNorm.Name = "txtReynoldsNorm"
        Me.txtReynoldsNorm.ReadOnly = True
        Me.txtReynoldsNorm.Size = New System.Drawing.Size(90, 21)
        Me.txtReynoldsNorm.TabIndex = 6
        Me.txtReynoldsNorm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReynoldsMin
        '
        Me.txtReynoldsMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReynoldsMin.BackColor = System.Drawing.Color.Gainsboro
        Me.txtReynoldsMin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReynoldsMin.Location = New System.Drawing.Point(140, 43)
        Me.txtReynoldsMin.MaxLength = 16
        Me.txtReynoldsMin.Name = "txtReynoldsMin"
        Me.txtReynoldsMin.ReadOnly = True
        Me.txtReynoldsMin.Size = New System.Drawing.Size(90, 21)
        Me.txtReynoldsMin.TabIndex = 5
        Me.txtReynoldsMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboUnitsDP
        '
        Me.cboUnitsDP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUnitsDP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnitsDP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnitsDP.FormattingEnabled = True
        Me.cboUnitsDP.Location = New System.Drawing.Point(422, 66)
        Me.cboUnitsDP.Name = "cboUnitsDP"
        Me.cboUnitsDP.Size = New System.Drawing.Size(94, 23)
        Me.cboUnitsDP.TabIndex = 12
        '
        'Label38
        '
        Me.Label38.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(448, 23)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(36, 15)
        Me.Label38.TabIndex = 3
        Me.Label38.Text = "Units"
        '
        'lblHw
        '
        Me.lblHw.AutoSize = True
        Me.lblHw.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHw.Location = New System.Drawing.Point(6, 70)
        Me.lblHw.Name = "lblHw"
        Me.lblHw.Size = New System.Drawing.Size(107, 15)
        Me.lblHw.TabIndex = 8
        Me.lblHw.Text = "Diff Pressure (DP)"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(6, 46)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(108, 15)
        Me.Label32.TabIndex = 4
        Me.Label32.Text = "Reynolds No. (Re)"
        '
        'lblKp
        '
        Me.lblKp.AutoSize = True
        Me.lblKp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKp.Location = New System.Drawing.Point(6, 93)
        Me.lblKp.Name = "lblKp"
        Me.lblKp.Size = New System.Drawing.Size(124, 15)
        Me.lblKp.TabIndex = 13
        Me.lblKp.Text = "Ellenix Flow Coef (Kp)"
        '
        'Label35
        '
        Me.Label35.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(174, 23)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(26, 15)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Min"
        '
        'Label36
        '
        Me.Label36.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(254, 23)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(48, 15)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "Normal"
        '
        'Label37
        '
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(356, 23)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(28, 15)
        Me.Label37.TabIndex = 2
        Me.Label37.Text = "Max"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cboFluidName)
        Me.GroupBox3.Controls.Add(Me.txtFluidName)
        Me.GroupBox3.Controls.Add(Me.lblFluidName)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.cboFluidType)
        Me.GroupBox3.Controls.Add(Me.cboFluidMedium)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(14, 128)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(260, 108)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Fluid Selection"
        '
        'cboFluidName
        '
        Me.cboFluidName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFluidName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFluidName.FormattingEnabled = True
        Me.cboFluidName.Location = New System.Drawing.Point(97, 76)
        Me.cboFluidName.Name = "cboFluidName"
        Me.cboFluidName.Size = New System.Drawing.Size(157, 23)
        Me.cboFluidName.TabIndex = 5
        Me.cboFluidName.Visible = False
        '
        'txtFluidName
        '
        Me.txtFluidName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFluidName.Location = New System.Drawing.Point(97, 77)
        Me.txtFluidName.Name = "txtFluidName"
        Me.txtFluidName.Size = New System.Drawing.Size(158, 21)
        Me.txtFluidName.TabIndex = 46
        Me.txtFluidName.Visible = False
        '
        'lblFluidName
        '
        Me.lblFluidName.AutoSize = True
        Me.lblFluidName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFluidName.Location = New System.Drawing.Point(14, 80)
        Me.lblFluidName.Name = "lblFluidName"
        Me.lblFluidName.Size = New System.Drawing.Size(71, 15)
        Me.lblFluidName.TabIndex = 4
        Me.lblFluidName.Text = "Fluid Name"
        Me.lblFluidName.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(13, 31)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(51, 15)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "Medium"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(13, 55)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(32, 15)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Type"
        '
        'cboFluidType
        '
        Me.cboFluidType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFluidType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFluidType.FormattingEnabled = True
        Me.cboFluidType.Location = New System.Drawing.Point(97, 52)
        Me.cboFluidType.Name = "cboFluidType"
        Me.cboFluidType.Size = New System.Drawing.Size(157, 23)
        Me.cboFluidType.TabIndex = 3
        '
        'cboFluidMedium
        '
        Me.cboFluidMedium.BackColor = System.Drawing.SystemColors.Window
        Me.cboFluidMedium.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFluidMedium.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFluidMedium.FormattingEnabled = True
        Me.cboFluidMedium.Items.AddRange(New Object() {"Liquid", "Gas", "Steam"})
        Me.cboFluidMedium.Location = New System.Drawing.Point(97, 28)
        Me.cboFluidMedium.Name = "cboFluidMedium"
        Me.cboFluidMedium.Size = New System.Drawing.Size(157, 23)
        Me.cboFluidMedium.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboMeterSize)
        Me.GroupBox1.Controls.Add(Me.txtCustomBeta)
        Me.GroupBox1.Controls.Add(Me.lblMeterSupport)
        Me.GroupBox1.Controls.Add(Me.lblMeterBeta)
        Me.GroupBox1.Controls.Add(Me.cboMeterSupport)
        Me.GroupBox1.Controls.Add(Me.cboMeterType)
        Me.GroupBox1.Controls.Add(Me.lblMeterSize)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboMeterShape)
        Me.GroupBox1.Controls.Add(Me.cboMeterBeta)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(14, 247)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 132)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Model Selection"
        '
        'cboMeterSize
        '
        Me.cboMeterSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMeterSize.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMeterSize.FormattingEnabled = True
        Me.cboMeterSize.Location = New System.Drawing.Point(97, 76)
        Me.cboMeterSize.Name = "cboMeterSize"
        Me.cboMeterSize.Size = New System.Drawing.Size(157, 23)
        Me.cboMeterSize.TabIndex = 7
        '
        'txtCustomBeta
        '
        Me.txtCustomBeta.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustomBeta.Location = New System.Drawing.Point(124, 101)
        Me.txtCustomBeta.MaxLength = 16
        Me.txtCustomBeta.Name = "txtCustomBeta"
        Me.txtCustomBeta.Size = New System.Drawing.Size(130, 21)
        Me.txtCustomBeta.TabIndex = 20
        Me.txtCustomBeta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCustomBeta.Visible = False
        '
        'lblMeterSupport
        '
        Me.lblMeterSupport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMeterSupport.AutoSize = True
        Me.lblMeterSupport.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeterSupport.Location = New System.Drawing.Point(14, 103)
        Me.lblMeterSupport.Name = "lblMeterSupport"
        Me.lblMeterSupport.Size = New System.Drawing.Size(50, 15)
        Me.lblMeterSupport.TabIndex = 8
        Me.lblMeterSupport.Text = "Support"
        '
        'lblMeterBeta
        '
        Me.lblMeterBeta.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMeterBeta.AutoSize = True
        Me.lblMeterBeta.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeterBeta.Location = New System.Drawing.Point(14, 79)
        Me.lblMeterBeta.Name = "lblMeterBeta"
        Me.lblMeterBeta.Size = New System.Drawing.Size(32, 15)
        Me.lblMeterBeta.TabIndex = 4
        Me.lblMeterBeta.Text = "Beta"
        '
        'cboMeterSupport
        '
        Me.cboMeterSupport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMeterSupport.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMeterSupport.FormattingEnabled = True
        Me.cboMeterSupport.Location = New System.Drawing.Point(97, 101)
        Me.cboMeterSupport.Name = "cboMeterSupport"
        Me.cboMeterSupport.Size = New System.Drawing.Size(157, 23)
        Me.cboMeterSupport.TabIndex = 9
        Me.cboMeterSupport.Visible = False
        '
        'cboMeterType
        '
        Me.cboMeterType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMeterType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMeterType.FormattingEnabled = True
        Me.cboMeterType.Location = New System.Drawing.Point(97, 28)
        Me.cboMeterType.Name = "cboMeterType"
        Me.cboMeterType.Size = New System.Drawing.Size(157, 23)
        Me.cboMeterType.TabIndex = 1
        '
        'lblMeterSize
        '
        Me.lblMeterSize.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMeterSize.AutoSize = True
        Me.lblMeterSize.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeterSize.Location = New System.Drawing.Point(14, 79)
        Me.lblMeterSize.Name = "lblMeterSize"
        Me.lblMeterSize.Size = New System.Drawing.Size(73, 15)
        Me.lblMeterSize.TabIndex = 6
        Me.lblMeterSize.Text = "Sensor Size"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 15)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Meter"
        '
        'cboMeterShape
        '
        Me.cboMeterShape.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMeterShape.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMeterShape.FormattingEnabled = True
        Me.cboMeterShape.Location = New System.Drawing.Point(97, 52)
        Me.cboMeterShape.Name = "cboMeterShape"
        Me.cboMeterShape.Size = New System.Drawing.Size(157, 23)
        Me.cboMeterShape.TabIndex = 3
        '
        'cboMeterBeta
        '
        Me.cboMeterBeta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMeterBeta.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMeterBeta.FormattingEnabled = True
        Me.cboMeterBeta.Location = New System.Drawing.Point(97, 76)
        Me.cboMeterBeta.Name = "cboMeterBeta"
        Me.cboMeterBeta.Size = New System.Drawing.Size(157, 23)
        Me.cboMeterBeta.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 15)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Series"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtHoverText3)
        Me.GroupBox4.Controls.Add(Me.cboPipeSize)
        Me.GroupBox4.Controls.Add(Me.cboPipeSchedule)
        Me.GroupBox4.Controls.Add(Me.txtHoverText2)
        Me.GroupBox4.Controls.Add(Me.cboPrimaryMaterial)
        Me.GroupBox4.Controls.Add(Me.lblIDunits)
        Me.GroupBox4.Controls.Add(Me.btnPrimaryMaterialCustom)
        Me.GroupBox4.Controls.Add(Me.txtHoverText)
        Me.GroupBox4.Controls.Add(Me.btnMaterialCustom)
        Me.GroupBox4.Controls.Add(Me.lblElementMaterial)
        Me.GroupBox4.Controls.Add(Me.txtPipe1)
        Me.GroupBox4.Controls.Add(Me.txtPipe2)
        Me.GroupBox4.Controls.Add(Me.txtPipe3)
        Me.GroupBox4.Controls.Add(Me.lblID)
        Me.GroupBox4.Controls.Add(Me.lblPipe3)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.Label28)
        Me.GroupBox4.Controls.Add(Me.lblPipe2)
        Me.GroupBox4.Controls.Add(Me.cboPipeUnits)
        Me.GroupBox4.Controls.Add(Me.lblPipe1)
        Me.GroupBox4.Controls.Add(Me.cboPipeStyle)
        Me.GroupBox4.Controls.Add(Me.lblPrimaryMaterial)
        Me.GroupBox4.Controls.Add(Me.cboPipeMaterial)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(14, 390)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(260, 199)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Pipe Selection"
        '
        'txtHoverText3
        '
        Me.txtHoverText3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtHoverText3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoverText3.Location = New System.Drawing.Point(11, 149)
        Me.txtHoverText3.Name = "txtHoverText3"
        Me.txtHoverText3.Size = New System.Drawing.Size(243, 21)
        Me.txtHoverText3.TabIndex = 21
        Me.txtHoverText3.Text = "  "
        Me.txtHoverText3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHoverText3.Visible = False
        '
        'cboPipeSize
        '
        Me.cboPipeSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPipeSize.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPipeSize.FormattingEnabled = True
        Me.cboPipeSize.Location = New System.Drawing.Point(96, 148)
        Me.cboPipeSize.Name = "cboPipeSize"
        Me.cboPipeSize.Size = New System.Drawing.Size(158, 23)
        Me.cboPipeSize.TabIndex = 14
        '
        'cboPipeSchedule
        '
        Me.cboPipeSchedule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPipeSchedule.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPipeSchedule.FormattingEnabled = True
        Me.cboPipeSchedule.Location = New System.Drawing.Point(97, 123)
        Me.cboPipeSchedule.Name = "cboPipeSchedule"
        Me.cboPipeSchedule.Size = New System.Drawing.Size(157, 23)
        Me.cboPipeSchedule.TabIndex = 11
        '
        'txtHoverText2
        '
        Me.txtHoverText2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtHoverText2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoverText2.Location = New System.Drawing.Point(11, 100)
        Me.txtHoverText2.Name = "txtHoverText2"
        Me.txtHoverText2.Size = New System.Drawing.Size(244, 21)
        Me.txtHoverText2.TabIndex = 7
        Me.txtHoverText2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHoverText2.Visible = False
        '
        'cboPrimaryMaterial
        '
        Me.cboPrimaryMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrimaryMaterial.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPrimaryMaterial.FormattingEnabled = True
        Me.cboPrimaryMaterial.Location = New System.Drawing.Point(97, 99)
        Me.cboPrimaryMaterial.Name = "cboPrimaryMaterial"
        Me.cboPrimaryMaterial.Size = New System.Drawing.Size(122, 23)
        Me.cboPrimaryMaterial.TabIndex = 8
        '
        'lblIDunits
        '
        Me.lblIDunits.AutoSize = True
        Me.lblIDunits.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIDunits.Location = New System.Drawing.Point(97, 174)
        Me.lblIDunits.Name = "lblIDunits"
        Me.lblIDunits.Size = New System.Drawing.Size(17, 15)
        Me.lblIDunits.TabIndex = 18
        Me.lblIDunits.Text = "in"
        '
        'btnPrimaryMaterialCustom
        '
        Me.btnPrimaryMaterialCustom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPrimaryMaterialCustom.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrimaryMaterialCustom.Location = New System.Drawing.Point(225, 101)
        Me.btnPrimaryMaterialCustom.Name = "btnPrimaryMaterialCustom"
        Me.btnPrimaryMaterialCustom.Size = New System.Drawing.Size(30, 21)
        Me.btnPrimaryMaterialCustom.TabIndex = 9
        Me.btnPrimaryMaterialCustom.Text = ". . ."
        Me.btnPrimaryMaterialCustom.UseVisualStyleBackColor = True
        Me.btnPrimaryMaterialCustom.Visible = False
        '
        'txtHoverText
        '
        Me.txtHoverText.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtHoverText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHoverText.Location = New System.Drawing.Point(12, 76)
        Me.txtHoverText.Name = "txtHoverText"
        Me.txtHoverText.Size = New System.Drawing.Size(243, 21)
        Me.txtHoverText.TabIndex = 4
        Me.txtHoverText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHoverText.Visible = False
        '
        'btnMaterialCustom
        '
        Me.btnMaterialCustom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMaterialCustom.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMaterialCustom.Location = New System.Drawing.Point(225, 77)
        Me.btnMaterialCustom.Name = "btnMaterialCustom"
        Me.btnMaterialCustom.Size = New System.Drawing.Size(30, 21)
        Me.btnMaterialCustom.TabIndex = 6
        Me.btnMaterialCustom.Text = ". . ."
        Me.btnMaterialCustom.UseVisualStyleBackColor = True
        Me.btnMaterialCustom.Visible = False
        '
        'lblElementMaterial
        '
        Me.lblElementMaterial.AutoSize = True
        Me.lblElementMaterial.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblElementMaterial.Location = New System.Drawing.Point(14, 102)
        Me.lblElementMaterial.Name = "lblElementMaterial"
        Me.lblElementMaterial.Size = New System.Drawing.Size(69, 15)
        Me.lblElementMaterial.TabIndex = 20
        Me.lblElementMaterial.Text = "Throat Mat'l"
        '
        'txtPipe1
        '
        Me.txtPipe1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPipe1.Location = New System.Drawing.Point(123, 123)
        Me.txtPipe1.MaxLength = 16
        Me.txtPipe1.Name = "txtPipe1"
        Me.txtPipe1.Size = New System.Drawing.Size(131, 21)
        Me.txtPipe1.TabIndex = 12
        Me.txtPipe1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPipe1.Visible = False
        '
        'txtPipe2
        '
        Me.txtPipe2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPipe2.Location = New System.Drawing.Point(124, 147)
        Me.txtPipe2.MaxLength = 16
        Me.txtPipe2.Name = "txtPipe2"
        Me.txtPipe2.Size = New System.Drawing.Size(131, 21)
        Me.txtPipe2.TabIndex = 15
        Me.txtPipe2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPipe2.Visible = False
        '
        'txtPipe3
        '
        Me.txtPipe3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPipe3.Location = New System.Drawing.Point(124, 172)
        Me.txtPipe3.MaxLength = 16
        Me.txtPipe3.Name = "txtPipe3"
        Me.txtPipe3.Size = New System.Drawing.Size(130, 21)
        Me.txtPipe3.TabIndex = 19
        Me.txtPipe3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPipe3.Visible = False
        '
        'lblID
        '
        Me.lblID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblID.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblID.Location = New System.Drawing.Point(41, 173)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(49, 17)
        Me.lblID.TabIndex = 17
        Me.lblID.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPipe3
        '
        Me.lblPipe3.AutoSize = True
        Me.lblPipe3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPipe3.Location = New System.Drawing.Point(14, 174)
        Me.lblPipe3.Name = "lblPipe3"
        Me.lblPipe3.Size = New System.Drawing.Size(22, 15)
        Me.lblPipe3.TabIndex = 16
        Me.lblPipe3.Text = "ID:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(13, 30)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(33, 15)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Style"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(13, 54)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(36, 15)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = "Units"
        '
        'lblPipe2
        '
        Me.lblPipe2.AutoSize = True
        Me.lblPipe2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPipe2.Location = New System.Drawing.Point(13, 150)
        Me.lblPipe2.Name = "lblPipe2"
        Me.lblPipe2.Size = New System.Drawing.Size(80, 15)
        Me.lblPipe2.TabIndex = 13
        Me.lblPipe2.Text = "Nominal Size"
        '
        'cboPipeUnits
        '
        Me.cboPipeUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPipeUnits.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPipeUnits.FormattingEnabled = True
        Me.cboPipeUnits.Location = New System.Drawing.Point(97, 51)
        Me.cboPipeUnits.Name = "cboPipeUnits"
        Me.cboPipeUnits.Size = New System.Drawing.Size(157, 23)
        Me.cboPipeUnits.TabIndex = 3
        '
        'lblPipe1
        '
        Me.lblPipe1.AutoSize = True
        Me.lblPipe1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPipe1.Location = New System.Drawing.Point(13, 126)
        Me.lblPipe1.Name = "lblPipe1"
        Me.lblPipe1.Size = New System.Drawing.Size(59, 15)
        Me.lblPipe1.TabIndex = 10
        Me.lblPipe1.Text = "Schedule"
        '
        'cboPipeStyle
        '
        Me.cboPipeStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPipeStyle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPipeStyle.FormattingEnabled = True
        Me.cboPipeStyle.Location = New System.Drawing.Point(97, 27)
        Me.cboPipeStyle.Name = "cboPipeStyle"
        Me.cboPipeStyle.Size = New System.Drawing.Size(157, 23)
        Me.cboPipeStyle.TabIndex = 1
        '
        'lblPrimaryMaterial
        '
        Me.lblPrimaryMaterial.AutoSize = True
        Me.lblPrimaryMaterial.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrimaryMaterial.Location = New System.Drawing.Point(14, 78)
        Me.lblPrimaryMaterial.Name = "lblPrimaryMaterial"
        Me.lblPrimaryMaterial.Size = New System.Drawing.Size(59, 15)
        Me.lblPrimaryMaterial.TabIndex = 16
        Me.lblPrimaryMaterial.Text = "Pipe Mat'l"
        '
        'cboPipeMaterial
        '
        Me.cboPipeMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPipeMaterial.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPipeMaterial.FormattingEnabled = True
        Me.cboPipeMaterial.Location = New System.Drawing.Point(97, 75)
        Me.cboPipeMaterial.Name = "cboPipeMaterial"
        Me.cboPipeMaterial.Size = New System.Drawing.Size(122, 23)
        Me.cboPipeMaterial.TabIndex = 5
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label41)
        Me.GroupBox5.Controls.Add(Me.txtQuote)
        Me.GroupBox5.Controls.Add(Me.Label42)
        Me.GroupBox5.Controls.Add(Me.txtWork)
        Me.GroupBox5.Controls.Add(Me.txtTag)
        Me.GroupBox5.Controls.Add(Me.Label43)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.Black
        Me.GroupBox5.Location = New System.Drawing.Point(14, 15)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(260, 103)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Project Information"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(14, 29)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(50, 15)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "Quote #"
        '
        'txtQuote
        '
        Me.txtQuote.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuote.Location = New System.Drawing.Point(97, 26)
        Me.txtQuote.Name = "txtQuote"
        Me.txtQuote.Size = New System.Drawing.Size(157, 21)
        Me.txtQuote.TabIndex = 1
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(14, 51)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(45, 15)
        Me.Label42.TabIndex = 2
        Me.Label42.Text = "Work #"
        '
        'txtWork
        '
        Me.txtWork.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWork.Location = New System.Drawing.Point(97, 48)
        Me.txtWork.Name = "txtWork"
        Me.txtWork.Size = New System.Drawing.Size(157, 21)
        Me.txtWork.TabIndex = 3
        '
        'txtTag
        '
        Me.txtTag.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTag.Location = New System.Drawing.Point(97, 70)
        Me.txtTag.Name = "txtTag"
        Me.txtTag.Size = New System.Drawing.Size(157, 21)
        Me.txtTag.TabIndex = 5
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(14, 73)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(37, 15)
        Me.Label43.TabIndex = 4
        Me.Label43.Text = "Tag #"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.SplitContainer1)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(288, 15)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(627, 302)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Flowing Information"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 21)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboBaseUnitSelection)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboBase)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtTemperatureMin)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtFlowMin)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtPressureMin)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkGauge)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkAbsolute)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblBaseTemp)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblBasePressure)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtTemperatureBase)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtPressureBase)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboUnitsTemperature)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboUnitsPressure)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboUnitsFlow)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label24)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtTemperatureNorm)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label11)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label12)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label13)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtFlowNorm)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtPressureNorm)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtFlowMax)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtPressureMax)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtTemperatureMax)
        Me.SplitContainer1.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.rdoSGb)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblSGunits)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblZtype)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cboUnitsDensity)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cboUnitsViscosity)
        Me.SplitContainer1.Panel2.Controls.Add(Me.rdoMW)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblViscosity)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtZbase)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtSpgBase)
        Me.SplitContainer1.Panel2.Controls.Add(Me.PictureBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtSpecificHeatRatio)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtMW)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblDensity)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtZnorm)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblSG)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtZmin)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblZ)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtZmax)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblMW)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtSpgNorm)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblHeatRatio)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtSpgMin)
        Me.SplitContainer1.Panel2.Controls.Add(Me.chkCustomFluid)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtSpgMax)
        Me.SplitContainer1.Panel2.Controls.Add(Me.rdoDensity)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtDensityNorm)
        Me.SplitContainer1.Panel2.Controls.Add(Me.rdoSG)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtDensityMin)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnClear)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtDensityMax)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtViscosityNorm)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtViscosityMin)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtViscosityMax)
        Me.SplitContainer1.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer1.Size = New System.Drawing.Size(621, 278)
        Me.SplitContainer1.SplitterDistance = 97
        Me.SplitContainer1.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(7, 53)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 17)
        Me.Label9.TabIndex = 171
        Me.Label9.Text = "Pressure"
        '
        'cboBaseUnitSelection
        '
        Me.cboBaseUnitSelection.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cboBaseUnitSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseUnitSelection.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBaseUnitSelection.FormattingEnabled = True
        Me.cboBaseUnitSelection.Items.AddRange(New Object() {"Base (SI)", "Base (Metric)"})
        Me.cboBaseUnitSelection.Location = New System.Drawing.Point(521, 3)
        Me.cboBaseUnitSelection.Name = "cboBaseUnitSelection"
        Me.cboBaseUnitSelection.Size = New System.Drawing.Size(93, 22)
        Me.cboBaseUnitSelection.TabIndex = 189
        '
        'cboBase
        '
        Me.cboBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBase.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBase.FormattingEnabled = True
        Me.cboBase.Location = New System.Drawing.Point(521, 27)
        Me.cboBase.Name = "cboBase"
        Me.cboBase.Size = New System.Drawing.Size(93, 23)
        Me.cboBase.TabIndex = 188
        '
        'txtTemperatureMin
        '
        Me.txtTemperatureMin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTemperatureMin.ForeColor = System.Drawing.Color.Black
        Me.txtTemperatureMin.Location = New System.Drawing.Point(137, 73)
        Me.txtTemperatureMin.MaxLength = 16
        Me.txtTemperatureMin.Name = "txtTemperatureMin"
        Me.txtTemperatureMin.Size = New System.Drawing.Size(90, 21)
        Me.txtTemperatureMin.TabIndex = 179
        Me.txtTemperatureMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFlowMin
        '
        Me.txtFlowMin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFlowMin.ForeColor = System.Drawing.Color.Black
        Me.txtFlowMin.Location = New System.Drawing.Point(137, 27)
        Me.txtFlowMin.MaxLength = 16
        Me.txtFlowMin.Name = "txtFlowMin"
        Me.txtFlowMin.Size = New System.Drawing.Size(90, 21)
        Me.txtFlowMin.TabIndex = 167
        Me.txtFlowMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPressureMin
        '
        Me.txtPressureMin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPressureMin.ForeColor = System.Drawing.Color.Black
        Me.txtPressureMin.Location = New System.Drawing.Point(137, 50)
        Me.txtPressureMin.MaxLength = 16
        Me.txtPressureMin.Name = "txtPressureMin"
        Me.txtPressureMin.Size = New System.Drawing.Size(90, 21)
        Me.txtPressureMin.TabIndex = 172
        Me.txtPressureMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkGauge
        '
        Me.chkGauge.AutoSize = True
        Me.chkGauge.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGauge.Location = New System.Drawing.Point(77, 63)
        Me.chkGauge.Margin = New System.Windows.Forms.Padding(0)
        Me.chkGauge.Name = "chkGauge"
        Me.chkGauge.Size = New System.Drawing.Size(61, 19)
        Me.chkGauge.TabIndex = 186
        Me.chkGauge.Text = "gauge"
        Me.chkGauge.UseVisualStyleBackColor = True
        '
        'chkAbsolute
        '
        Me.chkAbsolute.AutoSize = True
        Me.chkAbsolute.Checked = True
        Me.chkAbsolute.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAbsolute.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAbsolute.Location = New System.Drawing.Point(77, 45)
        Me.chkAbsolute.Name = "chkAbsolute"
        Me.chkAbsolute.Size = New System.Drawing.Size(47, 19)
        Me.chkAbsolute.TabIndex = 185
        Me.chkAbsolute.Text = "abs"
        Me.chkAbsolute.UseVisualStyleBackColor = True
        '
        'lblBaseTemp
        '
        Me.lblBaseTemp.AutoSize = True
        Me.lblBaseTemp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBaseTemp.Location = New System.Drawing.Point(593, 80)
        Me.lblBaseTemp.Name = "lblBaseTemp"
        Me.lblBaseTemp.Size = New System.Drawing.Size(17, 14)
        Me.lblBaseTemp.TabIndex = 184
        Me.lblBaseTemp.Text = "°F"
        '
        'lblBasePressure
        '
        Me.lblBasePressure.AutoSize = True
        Me.lblBasePressure.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBasePressure.Location = New System.Drawing.Point(593, 57)
        Me.lblBasePressure.Name = "lblBasePressure"
        Me.lblBasePressure.Size = New System.Drawing.Size(21, 14)
        Me.lblBasePressure.TabIndex = 177
        Me.lblBasePressure.Text = "psi"
        '
        'txtTemperatureBase
        '
        Me.txtTemperatureBase.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTemperatureBase.Location = New System.Drawing.Point(521, 73)
        Me.txtTemperatureBase.MaxLength = 16
        Me.txtTemperatureBase.Name = "txtTemperatureBase"
        Me.txtTemperatureBase.Size = New System.Drawing.Size(66, 21)
        Me.txtTemperatureBase.TabIndex = 183
        Me.txtTemperatureBase.Text = "60"
        Me.txtTemperatureBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPressureBase
        '
        Me.txtPressureBase.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPressureBase.Location = New System.Drawing.Point(521, 50)
        Me.txtPressureBase.MaxLength = 16
        Me.txtPressureBase.Name = "txtPressureBase"
        Me.txtPressureBase.Size = New System.Drawing.Size(66, 21)
        Me.txtPressureBase.TabIndex = 176
        Me.txtPressureBase.Text = "14.73"
        Me.txtPressureBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboUnitsTemperature
        '
        Me.cboUnitsTemperature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnitsTemperature.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnitsTemperature.FormattingEnabled = True
        Me.cboUnitsTemperature.Location = New System.Drawing.Point(419, 73)
        Me.cboUnitsTemperature.Name = "cboUnitsTemperature"
        Me.cboUnitsTemperature.Size = New System.Drawing.Size(93, 23)
        Me.cboUnitsTemperature.TabIndex = 182
        '
        'cboUnitsPressure
        '
        Me.cboUnitsPressure.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnitsPressure.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnitsPressure.FormattingEnabled = True
        Me.cboUnitsPressure.Location = New System.Drawing.Point(419, 50)
        Me.cboUnitsPressure.Name = "cboUnitsPressure"
        Me.cboUnitsPressure.Size = New System.Drawing.Size(93, 23)
        Me.cboUnitsPressure.TabIndex = 175
        '
        'cboUnitsFlow
        '
        Me.cboUnitsFlow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnitsFlow.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnitsFlow.FormattingEnabled = True
        Me.cboUnitsFlow.Location = New System.Drawing.Point(419, 27)
        Me.cboUnitsFlow.Name = "cboUnitsFlow"
        Me.cboUnitsFlow.Size = New System.Drawing.Size(93, 23)
        Me.cboUnitsFlow.TabIndex = 170
        '
        'Label24
        '
        Me.Label24.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(445, 6)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(36, 15)
        Me.Label24.TabIndex = 165
        Me.Label24.Text = "Units"
        '
        'txtTemperatureNorm
        '
        Me.txtTemperatureNorm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTemperatureNorm.ForeColor = System.Drawing.Color.Black
        Me.txtTemperatureNorm.Location = New System.Drawing.Point(230, 73)
        Me.txtTemperatureNorm.MaxLength = 16
        Me.txtTemperatureNorm.Name = "txtTemperatureNorm"
        Me.txtTemperatureNorm.Size = New System.Drawing.Size(90, 21)
        Me.txtTemperatureNorm.TabIndex = 180
        Me.txtTemperatureNorm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(7, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 17)
        Me.Label8.TabIndex = 166
        Me.Label8.Text = "Flow Rate"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(7, 76)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 15)
        Me.Label10.TabIndex = 178
        Me.Label10.Text = "Temperature"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(171, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 15)
        Me.Label11.TabIndex = 162
        Me.Label11.Text = "Min"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(251, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(48, 15)
        Me.Label12.TabIndex = 163
        Me.Label12.Text = "Normal"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(353, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(28, 15)
        Me.Label13.TabIndex = 164
        Me.Label13.Text = "Max"
        '
        'txtFlowNorm
        '
        Me.txtFlowNorm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFlowNorm.ForeColor = System.Drawing.Color.Black
        Me.txtFlowNorm.Location = New System.Drawing.Point(230, 27)
        Me.txtFlowNorm.MaxLength = 16
        Me.txtFlowNorm.Name = "txtFlowNorm"
        Me.txtFlowNorm.Size = New System.Drawing.Size(90, 21)
        Me.txtFlowNorm.TabIndex = 168
        Me.txtFlowNorm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPressureNorm
        '
        Me.txtPressureNorm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPressureNorm.ForeColor = System.Drawing.Color.Black
        Me.txtPressureNorm.Location = New System.Drawing.Point(230, 50)
        Me.txtPressureNorm.MaxLength = 16
        Me.txtPressureNorm.Name = "txtPressureNorm"
        Me.txtPressureNorm.Size = New System.Drawing.Size(90, 21)
        Me.txtPressureNorm.TabIndex = 173
        Me.txtPressureNorm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFlowMax
        '
        Me.txtFlowMax.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFlowMax.ForeColor = System.Drawing.Color.Black
        Me.txtFlowMax.Location = New System.Drawing.Point(323, 27)
        Me.txtFlowMax.MaxLength = 16
        Me.txtFlowMax.Name = "txtFlowMax"
        Me.txtFlowMax.Size = New System.Drawing.Size(90, 21)
        Me.txtFlowMax.TabIndex = 169
        Me.txtFlowMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPressureMax
        '
        Me.txtPressureMax.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPressureMax.ForeColor = System.Drawing.Color.Black
        Me.txtPressureMax.Location = New System.Drawing.Point(323, 50)
        Me.txtPressureMax.MaxLength = 16
        Me.txtPressureMax.Name = "txtPressureMax"
        Me.txtPressureMax.Size = New System.Drawing.Size(90, 21)
        Me.txtPressureMax.TabIndex = 174
        Me.txtPressureMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTemperatureMax
        '
        Me.txtTemperatureMax.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTemperatureMax.ForeColor = System.Drawing.Color.Black
        Me.txtTemperatureMax.Location = New System.Drawing.Point(323, 73)
        Me.txtTemperatureMax.MaxLength = 16
        Me.txtTemperatureMax.Name = "txtTemperatureMax"
        Me.txtTemperatureMax.Size = New System.Drawing.Size(90, 21)
        Me.txtTemperatureMax.TabIndex = 181
        Me.txtTemperatureMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSGunits
        '
        Me.lblSGunits.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSGunits.Location = New System.Drawing.Point(419, 52)
        Me.lblSGunits.Name = "lblSGunits"
        Me.lblSGunits.Size = New System.Drawing.Size(93, 19)
        Me.lblSGunits.TabIndex = 140
        Me.lblSGunits.Text = "Air Base"
        Me.lblSGunits.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZtype
        '
        Me.lblZtype.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZtype.Location = New System.Drawing.Point(415, 75)
        Me.lblZtype.Name = "lblZtype"
        Me.lblZtype.Size = New System.Drawing.Size(102, 35)
        Me.lblZtype.TabIndex = 56
        Me.lblZtype.Text = "Label1"
        Me.lblZtype.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cboUnitsDensity
        '
        Me.cboUnitsDensity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnitsDensity.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnitsDensity.FormattingEnabled = True
        Me.cboUnitsDensity.Location = New System.Drawing.Point(419, 26)
        Me.cboUnitsDensity.Name = "cboUnitsDensity"
        Me.cboUnitsDensity.Size = New System.Drawing.Size(94, 23)
        Me.cboUnitsDensity.TabIndex = 135
        '
        'cboUnitsViscosity
        '
        Me.cboUnitsViscosity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUnitsViscosity.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUnitsViscosity.FormattingEnabled = True
        Me.cboUnitsViscosity.Items.AddRange(New Object() {"cP"})
        Me.cboUnitsViscosity.Location = New System.Drawing.Point(419, 3)
        Me.cboUnitsViscosity.Name = "cboUnitsViscosity"
        Me.cboUnitsViscosity.Size = New System.Drawing.Size(94, 23)
        Me.cboUnitsViscosity.TabIndex = 130
        '
        'txtZbase
        '
        Me.txtZbase.BackColor = System.Drawing.Color.Gainsboro
        Me.txtZbase.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZbase.Location = New System.Drawing.Point(519, 72)
        Me.txtZbase.MaxLength = 16
        Me.txtZbase.Name = "txtZbase"
        Me.txtZbase.ReadOnly = True
        Me.txtZbase.Size = New System.Drawing.Size(72, 21)
        Me.txtZbase.TabIndex = 146
        Me.txtZbase.Text = "1"
        Me.txtZbase.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSpgBase
        '
        Me.txtSpgBase.BackColor = System.Drawing.Color.Gainsboro
        Me.txtSpgBase.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpgBase.Location = New System.Drawing.Point(519, 50)
        Me.txtSpgBase.MaxLength = 16
        Me.txtSpgBase.Name = "txtSpgBase"
        Me.txtSpgBase.ReadOnly = True
        Me.txtSpgBase.Size = New System.Drawing.Size(72, 21)
        Me.txtSpgBase.TabIndex = 141
        Me.txtSpgBase.Text = "1"
        Me.txtSpgBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(376, 113)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(201, 61)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 156
        Me.PictureBox1.TabStop = False
        '
        'txtSpecificHeatRatio
        '
        Me.txtSpecificHeatRatio.BackColor = System.Drawing.Color.Gainsboro
        Me.txtSpecificHeatRatio.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpecificHeatRatio.Location = New System.Drawing.Point(230, 118)
        Me.txtSpecificHeatRatio.MaxLength = 16
        Me.txtSpecificHeatRatio.Name = "txtSpecificHeatRatio"
        Me.txtSpecificHeatRatio.ReadOnly = True
        Me.txtSpecificHeatRatio.Size = New System.Drawing.Size(90, 21)
        Me.txtSpecificHeatRatio.TabIndex = 150
        Me.txtSpecificHeatRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMW
        '
        Me.txtMW.BackColor = System.Drawing.Color.Gainsboro
        Me.txtMW.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMW.Location = New System.Drawing.Point(230, 95)
        Me.txtMW.MaxLength = 16
        Me.txtMW.Name = "txtMW"
        Me.txtMW.ReadOnly = True
        Me.txtMW.Size = New System.Drawing.Size(90, 21)
        Me.txtMW.TabIndex = 148
        Me.txtMW.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtZnorm
        '
        Me.txtZnorm.BackColor = System.Drawing.Color.Gainsboro
        Me.txtZnorm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZnorm.Location = New System.Drawing.Point(230, 72)
        Me.txtZnorm.MaxLength = 16
        Me.txtZnorm.Name = "txtZnorm"
        Me.txtZnorm.ReadOnly = True
        Me.txtZnorm.Size = New System.Drawing.Size(90, 21)
        Me.txtZnorm.TabIndex = 144
        Me.txtZnorm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtZmin
        '
        Me.txtZmin.BackColor = System.Drawing.Color.Gainsboro
        Me.txtZmin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZmin.Location = New System.Drawing.Point(137, 72)
        Me.txtZmin.MaxLength = 16
        Me.txtZmin.Name = "txtZmin"
        Me.txtZmin.ReadOnly = True
        Me.txtZmin.Size = New System.Drawing.Size(90, 21)
        Me.txtZmin.TabIndex = 143
        Me.txtZmin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtZmax
        '
        Me.txtZmax.BackColor = System.Drawing.Color.Gainsboro
        Me.txtZmax.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZmax.Location = New System.Drawing.Point(323, 72)
        Me.txtZmax.MaxLength = 16
        Me.txtZmax.Name = "txtZmax"
        Me.txtZmax.ReadOnly = True
        Me.txtZmax.Size = New System.Drawing.Size(90, 21)
        Me.txtZmax.TabIndex = 145
        Me.txtZmax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSpgNorm
        '
        Me.txtSpgNorm.BackColor = System.Drawing.Color.Gainsboro
        Me.txtSpgNorm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpgNorm.Location = New System.Drawing.Point(230, 49)
        Me.txtSpgNorm.MaxLength = 16
        Me.txtSpgNorm.Name = "txtSpgNorm"
        Me.txtSpgNorm.ReadOnly = True
        Me.txtSpgNorm.Size = New System.Drawing.Size(90, 21)
        Me.txtSpgNorm.TabIndex = 138
        Me.txtSpgNorm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSpgMin
        '
        Me.txtSpgMin.BackColor = System.Drawing.Color.Gainsboro
        Me.txtSpgMin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpgMin.Location = New System.Drawing.Point(137, 49)
        Me.txtSpgMin.MaxLength = 16
        Me.txtSpgMin.Name = "txtSpgMin"
        Me.txtSpgMin.ReadOnly = True
        Me.txtSpgMin.Size = New System.Drawing.Size(90, 21)
        Me.txtSpgMin.TabIndex = 137
        Me.txtSpgMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkCustomFluid
        '
        Me.chkCustomFluid.AutoSize = True
        Me.chkCustomFluid.BackColor = System.Drawing.Color.Transparent
        Me.chkCustomFluid.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCustomFluid.ForeColor = System.Drawing.Color.Black
        Me.chkCustomFluid.Location = New System.Drawing.Point(10, 152)
        Me.chkCustomFluid.Name = "chkCustomFluid"
        Me.chkCustomFluid.Size = New System.Drawing.Size(178, 19)
        Me.chkCustomFluid.TabIndex = 151
        Me.chkCustomFluid.Text = "Customize Fluid Properties"
        Me.chkCustomFluid.UseVisualStyleBackColor = False
        '
        'txtSpgMax
        '
        Me.txtSpgMax.BackColor = System.Drawing.Color.Gainsboro
        Me.txtSpgMax.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpgMax.Location = New System.Drawing.Point(323, 49)
        Me.txtSpgMax.MaxLength = 16
        Me.txtSpgMax.Name = "txtSpgMax"
        Me.txtSpgMax.ReadOnly = True
        Me.txtSpgMax.Size = New System.Drawing.Size(90, 21)
        Me.txtSpgMax.TabIndex = 139
        Me.txtSpgMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDensityNorm
        '
        Me.txtDensityNorm.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDensityNorm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDensityNorm.Location = New System.Drawing.Point(230, 26)
        Me.txtDensityNorm.MaxLength = 16
        Me.txtDensityNorm.Name = "txtDensityNorm"
        Me.txtDensityNorm.ReadOnly = True
        Me.txtDensityNorm.Size = New System.Drawing.Size(90, 21)
        Me.txtDensityNorm.TabIndex = 133
        Me.txtDensityNorm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDensityMin
        '
        Me.txtDensityMin.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDensityMin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDensityMin.Location = New System.Drawing.Point(137, 26)
        Me.txtDensityMin.MaxLength = 16
        Me.txtDensityMin.Name = "txtDensityMin"
        Me.txtDensityMin.ReadOnly = True
        Me.txtDensityMin.Size = New System.Drawing.Size(90, 21)
        Me.txtDensityMin.TabIndex = 132
        Me.txtDensityMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.Gainsboro
        Me.btnClear.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Location = New System.Drawing.Point(230, 148)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(90, 23)
        Me.btnClear.TabIndex = 152
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        Me.btnClear.Visible = False
        '
        'txtDensityMax
        '
        Me.txtDensityMax.BackColor = System.Drawing.Color.Gainsboro
        Me.txtDensityMax.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDensityMax.Location = New System.Drawing.Point(323, 26)
        Me.txtDensityMax.MaxLength = 16
        Me.txtDensityMax.Name = "txtDensityMax"
        Me.txtDensityMax.ReadOnly = True
        Me.txtDensityMax.Size = New System.Drawing.Size(90, 21)
        Me.txtDensityMax.TabIndex = 134
        Me.txtDensityMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtViscosityNorm
        '
        Me.txtViscosityNorm.BackColor = System.Drawing.Color.Gainsboro
        Me.txtViscosityNorm.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtViscosityNorm.Location = New System.Drawing.Point(230, 3)
        Me.txtViscosityNorm.MaxLength = 16
        Me.txtViscosityNorm.Name = "txtViscosityNorm"
        Me.txtViscosityNorm.ReadOnly = True
        Me.txtViscosityNorm.Size = New System.Drawing.Size(90, 21)
        Me.txtViscosityNorm.TabIndex = 128
        Me.txtViscosityNorm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtViscosityMin
        '
        Me.txtViscosityMin.BackColor = System.Drawing.Color.Gainsboro
        Me.txtViscosityMin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtViscosityMin.Location = New System.Drawing.Point(137, 3)
        Me.txtViscosityMin.MaxLength = 16
        Me.txtViscosityMin.Name = "txtViscosityMin"
        Me.txtViscosityMin.ReadOnly = True
        Me.txtViscosityMin.Size = New System.Drawing.Size(90, 21)
        Me.txtViscosityMin.TabIndex = 127
        Me.txtViscosityMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtViscosityMax
        '
        Me.txtViscosityMax.BackColor = System.Drawing.Color.Gainsboro
        Me.txtViscosityMax.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtViscosityMax.Location = New System.Drawing.Point(323, 3)
        Me.txtViscosityMax.MaxLength = 16
        Me.txtViscosityMax.Name = "txtViscosityMax"
        Me.txtViscosityMax.ReadOnly = True
        Me.txtViscosityMax.Size = New System.Drawing.Size(90, 21)
        Me.txtViscosityMax.TabIndex = 129
        Me.txtViscosityMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusStripUpdateDisplay1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 750)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(940, 22)
        Me.StatusStrip1.TabIndex = 55
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusStripUpdateDisplay1
        '
        Me.StatusStripUpdateDisplay1.ApplicationName = ""
        Me.StatusStripUpdateDisplay1.AutoStart = False
        Me.StatusStripUpdateDisplay1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStripUpdateDisplay1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StatusStripUpdateDisplay1.Name = "StatusStripUpdateDisplay1"
        Me.StatusStripUpdateDisplay1.NoUpdateCustomText = Nothing
        Me.StatusStripUpdateDisplay1.NoUpdateImageLarge = CType(resources.GetObject("StatusStripUpdateDisplay1.NoUpdateImageLarge"), System.Drawing.Image)
        Me.StatusStripUpdateDisplay1.NoUpdateImageSmall = CType(resources.GetObject("StatusStripUpdateDisplay1.NoUpdateImageSmall"), System.Drawing.Image)
        Me.StatusStripUpdateDisplay1.ReadyToApplyCustomText = Nothing
        Me.StatusStripUpdateDisplay1.ReadyToApplyImageLarge = CType(resources.GetObject("StatusStripUpdateDisplay1.ReadyToApplyImageLarge"), System.Drawing.Image)
        Me.StatusStripUpdateDisplay1.ReadyToApplyImageSmall = CType(resources.GetObject("StatusStripUpdateDisplay1.ReadyToApplyImageSmall"), System.Drawing.Image)
        Me.StatusStripUpdateDisplay1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusStripUpdateDisplay1.Size = New System.Drawing.Size(116, 20)
        Me.StatusStripUpdateDisplay1.SummaryCustomHtml = Nothing
        Me.StatusStripUpdateDisplay1.SummaryCustomText = Nothing
        Me.StatusStripUpdateDisplay1.UpdateController = Me.UpdateController1
        '
        'UpdateController1
        '
        Me.UpdateController1.ApplicationId = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.UpdateController1.BypassProxyOnLocal = True
        Me.UpdateController1.ElevationType = Kjs.AppLife.Update.Controller.UpdateElevationType.HighestSpecified
        Me.UpdateController1.PublicKeyToken = resources.GetString("UpdateController1.PublicKeyToken")
        Me.UpdateController1.UpdateLocation = "http://updates.example/resources/tech/"
        Me.UpdateController1.Version = CType(resources.GetObject("UpdateController1.Version"), System.Version)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(809, 17)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.Text = "Current RenteRen Version 4.12  Database Version 21.3"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 136)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.XtraTabControl1.Size = New System.Drawing.Size(940, 614)
        Me.XtraTabControl1.TabIndex = 56
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2, Me.XtraTabPage3})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.XtraScrollableControl1)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(938, 612)
        Me.XtraTabPage1.Text = "XtraTabPage1"
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.XtraScrollableControl1.Appearance.Options.UseBackColor = True
        Me.XtraScrollableControl1.Controls.Add(Me.btnDebug)
        Me.XtraScrollableControl1.Controls.Add(Me.Label1)
        Me.XtraScrollableControl1.Controls.Add(Me.GroupBox2)
        Me.XtraScrollableControl1.Controls.Add(Me.GroupBox3)
        Me.XtraScrollableControl1.Controls.Add(Me.pnlCalculations)
        Me.XtraScrollableControl1.Controls.Add(Me.GroupBox5)
        Me.XtraScrollableControl1.Controls.Add(Me.GroupBox4)
        Me.XtraScrollableControl1.Controls.Add(Me.GroupBox1)
        Me.XtraScrollableControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraScrollableControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        Me.XtraScrollableControl1.Size = New System.Drawing.Size(938, 612)
        Me.XtraScrollableControl1.TabIndex = 0
        '
        'btnDebug
        '
        Me.btnDebug.Location = New System.Drawing.Point(831, 0)
        Me.btnDebug.Name = "btnDebug"
        Me.btnDebug.Size = New System.Drawing.Size(83, 21)
        Me.btnDebug.TabIndex = 168
        Me.btnDebug.Text = "Debug On"
        Me.btnDebug.UseVisualStyleBackColor = True
        Me.btnDebug.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(594, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 17)
        Me.Label1.TabIndex = 167
        Me.Label1.Text = "0.0000"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label1.Visible = False
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.PdfViewer1)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(938, 612)
        Me.XtraTabPage2.Text = "XtraTabPage2"
        '
        'PdfViewer1
        '
        Me.PdfViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PdfViewer1.Location = New System.Drawing.Point(0, 0)
        Me.PdfViewer1.Name = "PdfViewer1"
        Me.PdfViewer1.Size = New System.Drawing.Size(938, 612)
        Me.PdfViewer1.TabIndex = 0
        '
        'XtraTabPage3
        '
        Me.XtraTabPage3.Controls.Add(Me.SplitContainerControl1)
        Me.XtraTabPage3.Name = "XtraTabPage3"
        Me.XtraTabPage3.Size = New System.Drawing.Size(938, 612)
        Me.XtraTabPage3.Text = "XtraTabPage3"
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.GroupControl1)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.GroupControl2)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(938, 612)
        Me.SplitContainerControl1.SplitterPosition = 450
        Me.SplitContainerControl1.TabIndex = 0
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.PdfViewerLeft)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(450, 612)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Opened Report"
        '
        'PdfViewerLeft
        '
        Me.PdfViewerLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PdfViewerLeft.Location = New System.Drawing.Point(2, 21)
        Me.PdfViewerLeft.Name = "PdfViewerLeft"
        Me.PdfViewerLeft.Size = New System.Drawing.Size(446, 589)
        Me.PdfViewerLeft.TabIndex = 0
        '
        'GroupControl2
        '
        Me.GroupControl2.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.GroupControl2.AppearanceCaption.Options.UseFont = True
        Me.GroupControl2.Controls.Add(Me.PdfViewerRight)
        Me.GroupControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl2.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(476, 612)
        Me.GroupControl2.TabIndex = 0
        Me.GroupControl2.Text = "Report from Calculator"
        '
        'PdfViewerRight
        '
        Me.PdfViewerRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PdfViewerRight.Location = New System.Drawing.Point(2, 21)
        Me.PdfViewerRight.Name = "PdfViewerRight"
        Me.PdfViewerRight.Size = New System.Drawing.Size(472, 589)
        Me.PdfViewerRight.TabIndex = 0
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.MaxItemId = 0
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(940, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 772)
        Me.barDockControlBottom.Size = New System.Drawing.Size(940, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 772)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(940, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 772)
        '
        'PdfBarController1
        '
        Me.PdfBarController1.BarItems.Add(Me.PdfFileOpenBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfFilePrintBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfPreviousPageBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfNextPageBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfFindTextBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoomOutBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoomInBarItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfExactZoomListBarSubItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom10CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom25CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom50CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom75CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom100CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom125CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom150CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom200CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom400CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfZoom500CheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetActualSizeZoomModeCheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetPageLevelZoomModeCheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetFitWidthZoomModeCheckItem1)
        Me.PdfBarController1.BarItems.Add(Me.PdfSetFitVisibleZoomModeCheckItem1)
        Me.PdfBarController1.Control = Me.PdfViewer1
        '
        'WorkspaceManager1
        '
        Me.WorkspaceManager1.TargetControl = Me.RibbonControl1
        Me.WorkspaceManager1.TransitionType = PushTransition2
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "Office 2016 Colorful"
        '
        'frmMain
        '
        Me.ActiveGlowColor = System.Drawing.Color.DarkBlue
        Me.AllowFormGlass = DevExpress.Utils.DefaultBoolean.[False]
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseFont = True
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(940, 772)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.RibbonControl1)
        Me.Controls.Add(Me.PopupControlContainer1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Glow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.Ribbon = Me.RibbonControl1
        Me.RibbonVisibility = DevExpress.XtraBars.Ribbon.RibbonVisibility.Visible
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Ellenix FlowCalc  v"
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GalleryDropDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupControlContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCalculations.ResumeLayout(False)
        Me.pnlCalculations.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.StatusStripUpdateDisplay1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        Me.XtraScrollableControl1.ResumeLayout(False)
        Me.XtraTabPage2.ResumeLayout(False)
        Me.XtraTabPage3.ResumeLayout(False)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PdfBarController1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
