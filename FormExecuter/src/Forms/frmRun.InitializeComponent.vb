Imports System.IO.Path
Imports System.Runtime.InteropServices
Imports System.Timers
Imports FormExecuter.LibFarsiSupport
Imports FormExecuter.clsProcessActionResultData
Imports ComputeExpression
Imports FormExecuter.Utility
Imports FormExecuter.MDIHexa
Imports FormExecuter.FormPermissions
Imports FormExecuter.clsConstants
Imports DevComponents.DotNetBar
Imports System.Drawing.Color
Imports FormExecuter.ValnotroEnums
Imports BelrovioReportControl

Namespace Forms
Partial Public Class frmRun
    Inherits Office2007Form

#Region " Windows Form Designer generated code "

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRun))
        Me.datToday = New AxBriveVia.AxBelrovioDate
        Me.gtcCurrentTime = New AxBriveVia.AxBelrovioTime
        Me.dockContainerItem1 = New DevComponents.DotNetBar.DockContainerItem
        Me.dockSite4 = New DevComponents.DotNetBar.DockSite
        Me.cmdLog = New DevComponents.DotNetBar.ButtonX
        Me.cmdProcess = New DevComponents.DotNetBar.ButtonX
        Me.ribbonControlMain = New DevComponents.DotNetBar.RibbonControl
        Me.ribbonPanelInformation = New DevComponents.DotNetBar.RibbonPanel
        Me.ribbonBarInformation = New DevComponents.DotNetBar.RibbonBar
        Me.btiNew = New DevComponents.DotNetBar.ButtonItem
        Me.btiEdit = New DevComponents.DotNetBar.ButtonItem
        Me.btiDelete = New DevComponents.DotNetBar.ButtonItem
        Me.btiTmpSave = New DevComponents.DotNetBar.ButtonItem
        Me.btiFinalSave = New DevComponents.DotNetBar.ButtonItem
        Me.btiSave = New DevComponents.DotNetBar.ButtonItem
        Me.btiBackToTemp = New DevComponents.DotNetBar.ButtonItem
        Me.btiPrint = New DevComponents.DotNetBar.ButtonItem
        Me.btiSearch = New DevComponents.DotNetBar.ButtonItem
        Me.btiExit = New DevComponents.DotNetBar.ButtonItem
        Me.btiEvent = New DevComponents.DotNetBar.ButtonItem
        Me.ribbonPanelOperations = New DevComponents.DotNetBar.RibbonPanel
        Me.ribbonBarOperations = New DevComponents.DotNetBar.RibbonBar
        Me.btiMedia = New DevComponents.DotNetBar.ButtonItem
        Me.btiFormRelation = New DevComponents.DotNetBar.ButtonItem
        Me.btiFormLinkGenerate = New DevComponents.DotNetBar.ButtonItem
        Me.btiSecurity = New DevComponents.DotNetBar.ButtonItem
        Me.btiWorkflow = New DevComponents.DotNetBar.ButtonItem
        Me.btiResponse = New DevComponents.DotNetBar.ButtonItem
        Me.picture = New System.Windows.Forms.PictureBox
        Me.btiWorkflowHistory = New DevComponents.DotNetBar.ButtonItem
        Me.ribbonPanelConfiguration = New DevComponents.DotNetBar.RibbonPanel
        Me.ribbonBarConfiguration = New DevComponents.DotNetBar.RibbonBar
        Me.buttonBlackScheme = New DevComponents.DotNetBar.ButtonItem
        Me.buttonSilverScheme = New DevComponents.DotNetBar.ButtonItem
        Me.buttonBlueScheme = New DevComponents.DotNetBar.ButtonItem
        Me.colorPickerCustomScheme = New DevComponents.DotNetBar.ColorPickerDropDown
        Me.tabInformation = New DevComponents.DotNetBar.RibbonTabItem
        Me.tabOperations = New DevComponents.DotNetBar.RibbonTabItem
        Me.tabConfiguration = New DevComponents.DotNetBar.RibbonTabItem
        Me.expBar = New DevComponents.DotNetBar.ExplorerBar
        Me.expBarGroupItemWorkflow = New DevComponents.DotNetBar.ExplorerBarGroupItem
        Me.expBarBtiMedium = New DevComponents.DotNetBar.ButtonItem
        Me.expBarBtiWorkflow = New DevComponents.DotNetBar.ButtonItem
        Me.expBarBtiResponse = New DevComponents.DotNetBar.ButtonItem
        Me.expBarBtiEndWorkflow = New DevComponents.DotNetBar.ButtonItem
        Me.expBarBtiWorkflowHistory = New DevComponents.DotNetBar.ButtonItem
        Me.expBarGroupItemOtherActions = New DevComponents.DotNetBar.ExplorerBarGroupItem
        Me.crp = New BriveViaLx.BelrovioPrintClassClass
        CType(Me.datToday, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gtcCurrentTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ribbonControlMain.SuspendLayout()
        Me.ribbonPanelInformation.SuspendLayout()
        Me.ribbonPanelOperations.SuspendLayout()
        Me.ribbonPanelConfiguration.SuspendLayout()
        CType(Me.expBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'datToday
        '
        Me.datToday.Enabled = True
        Me.datToday.Location = New System.Drawing.Point(30, 237)
        Me.datToday.Name = "datToday"
        Me.datToday.OcxState = CType(resources.GetObject("datToday.OcxState"), System.Windows.Forms.AxHost.State)
        Me.datToday.Size = New System.Drawing.Size(97, 22)
        Me.datToday.TabIndex = 17
        Me.datToday.Visible = False
        AddHandler Me.datToday.Changed, AddressOf Me.datToday_Changed
        '
        'gtcCurrentTime
        '
        Me.gtcCurrentTime.Enabled = True
        Me.gtcCurrentTime.Location = New System.Drawing.Point(30, 210)
        Me.gtcCurrentTime.Name = "gtcCurrentTime"
        Me.gtcCurrentTime.OcxState = CType(resources.GetObject("gtcCurrentTime.OcxState"), System.Windows.Forms.AxHost.State)
        Me.gtcCurrentTime.Size = New System.Drawing.Size(75, 21)
        Me.gtcCurrentTime.TabIndex = 18
        Me.gtcCurrentTime.Visible = False
        '
        'picture
        '
        Me.picture.InitialImage = Nothing
        Me.picture.Location = New System.Drawing.Point(4, 80)
        Me.picture.Name = "picture"
        Me.picture.Size = New System.Drawing.Size(120, 120)
        Me.picture.TabIndex = 74
        Me.picture.TabStop = False
        '
        'dockContainerItem1
        '
        Me.dockContainerItem1.Name = "dockContainerItem1"
        Me.dockContainerItem1.Text = "dockContainerItem1"
        '
        'dockSite4
        '
        Me.dockSite4.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.dockSite4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dockSite4.Location = New System.Drawing.Point(0, 523)
        Me.dockSite4.Name = "dockSite4"
        Me.dockSite4.Size = New System.Drawing.Size(692, 0)
        Me.dockSite4.TabIndex = 26
        Me.dockSite4.TabStop = False
        '
        'cmdLog
        '
        Me.cmdLog.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdLog.Location = New System.Drawing.Point(196, 247)
        Me.cmdLog.Name = "cmdLog"
        Me.cmdLog.Size = New System.Drawing.Size(18, 23)
        Me.cmdLog.TabIndex = 29
        Me.cmdLog.Text = "L"
        Me.cmdLog.Visible = False
        '
        'cmdProcess
        '
        Me.cmdProcess.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdProcess.Location = New System.Drawing.Point(220, 247)
        Me.cmdProcess.Name = "cmdProcess"
        Me.cmdProcess.Size = New System.Drawing.Size(18, 23)
        Me.cmdProcess.TabIndex = 30
        Me.cmdProcess.Text = "P"
        Me.cmdProcess.Visible = False
        '
        'ribbonControlMain
        '
        Me.ribbonControlMain.Controls.Add(Me.ribbonPanelInformation)
        Me.ribbonControlMain.Controls.Add(Me.ribbonPanelOperations)
        Me.ribbonControlMain.Controls.Add(Me.ribbonPanelConfiguration)
        Me.ribbonControlMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.ribbonControlMain.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabInformation, Me.tabOperations, Me.tabConfiguration})
        Me.ribbonControlMain.KeyTipsFont = New System.Drawing.Font("Tahoma", 7.0!)
        Me.ribbonControlMain.Location = New System.Drawing.Point(0, 0)
        Me.ribbonControlMain.Name = "ribbonControlMain"
        Me.ribbonControlMain.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.ribbonControlMain.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ribbonControlMain.Size = New System.Drawing.Size(692, 78)
        Me.ribbonControlMain.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ribbonControlMain.TabGroupHeight = 14
        Me.ribbonControlMain.TabIndex = 31
        Me.ribbonControlMain.Text = "ribbonControl1"
        '
        'ribbonPanelInformation
        '
        Me.ribbonPanelInformation.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ribbonPanelInformation.Controls.Add(Me.ribbonBarInformation)
        Me.ribbonPanelInformation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ribbonPanelInformation.Location = New System.Drawing.Point(0, 25)
        Me.ribbonPanelInformation.Name = "ribbonPanelInformation"
        Me.ribbonPanelInformation.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ribbonPanelInformation.Size = New System.Drawing.Size(692, 51)
        Me.ribbonPanelInformation.TabIndex = 3
        '
        'ribbonBarInformation
        '
        Me.ribbonBarInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ribbonBarInformation.AutoOverflowEnabled = True
        Me.ribbonBarInformation.AutoScroll = True
        Me.ribbonBarInformation.AutoSizeItems = False
        Me.ribbonBarInformation.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btiNew, Me.btiEdit, Me.btiDelete, Me.btiTmpSave, Me.btiFinalSave, Me.btiSave, Me.btiBackToTemp, Me.btiPrint, Me.btiSearch, Me.btiExit, Me.btiEvent})
        Me.ribbonBarInformation.KeyTipsFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ribbonBarInformation.Location = New System.Drawing.Point(3, 0)
        Me.ribbonBarInformation.Name = "ribbonBarInformation"
        Me.ribbonBarInformation.ResizeItemsToFit = False
        Me.ribbonBarInformation.Size = New System.Drawing.Size(686, 50)
        Me.ribbonBarInformation.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ribbonBarInformation.TabIndex = 0
        Me.ribbonBarInformation.ThemeAware = True
        Me.ribbonBarInformation.TitleVisible = False
        '
        'btiNew
        '
        Me.btiNew.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiNew.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiNew.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiNew.Image = CType(resources.GetObject("btiNew.Image"), System.Drawing.Image)
        Me.btiNew.ImagePaddingHorizontal = 8
        Me.btiNew.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiNew.Name = "btiNew"
        Me.btiNew.RibbonWordWrap = False
        Me.btiNew.Text = "جدید"
        Me.btiNew.ThemeAware = True
        Me.btiNew.Visible = False
        AddHandler Me.btiNew.Click, AddressOf Me.btiNew_Click
        '
        'btiEdit
        '
        Me.btiEdit.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiEdit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiEdit.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiEdit.Image = CType(resources.GetObject("btiEdit.Image"), System.Drawing.Image)
        Me.btiEdit.ImagePaddingHorizontal = 8
        Me.btiEdit.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiEdit.Name = "btiEdit"
        Me.btiEdit.RibbonWordWrap = False
        Me.btiEdit.Text = "اصلاح"
        Me.btiEdit.ThemeAware = True
        Me.btiEdit.Visible = False
        AddHandler Me.btiEdit.Click, AddressOf Me.btiEdit_Click
        '
        'btiDelete
        '
        Me.btiDelete.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiDelete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiDelete.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiDelete.Image = CType(resources.GetObject("btiDelete.Image"), System.Drawing.Image)
        Me.btiDelete.ImagePaddingHorizontal = 8
        Me.btiDelete.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiDelete.Name = "btiDelete"
        Me.btiDelete.RibbonWordWrap = False
        Me.btiDelete.Text = "حذف"
        Me.btiDelete.ThemeAware = True
        Me.btiDelete.Visible = False
        AddHandler Me.btiDelete.Click, AddressOf Me.btiDelete_Click
        '
        'btiTmpSave
        '
        Me.btiTmpSave.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiTmpSave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiTmpSave.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiTmpSave.Image = CType(resources.GetObject("btiTmpSave.Image"), System.Drawing.Image)
        Me.btiTmpSave.ImagePaddingHorizontal = 8
        Me.btiTmpSave.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiTmpSave.Name = "btiTmpSave"
        Me.btiTmpSave.RibbonWordWrap = False
        Me.btiTmpSave.Text = "ثبت موقت"
        Me.btiTmpSave.ThemeAware = True
        Me.btiTmpSave.Visible = False
        AddHandler Me.btiTmpSave.Click, AddressOf Me.btiTmpSave_Click
        '
        'btiFinalSave
        '
        Me.btiFinalSave.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiFinalSave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiFinalSave.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiFinalSave.Image = CType(resources.GetObject("btiFinalSave.Image"), System.Drawing.Image)
        Me.btiFinalSave.ImagePaddingHorizontal = 8
        Me.btiFinalSave.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiFinalSave.Name = "btiFinalSave"
        Me.btiFinalSave.RibbonWordWrap = False
        Me.btiFinalSave.Text = "ثبت قطعی"
        Me.btiFinalSave.ThemeAware = True
        Me.btiFinalSave.Visible = False
        AddHandler Me.btiFinalSave.Click, AddressOf Me.btiFinalSave_Click
        '
        'btiSave
        '
        Me.btiSave.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiSave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiSave.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiSave.Image = CType(resources.GetObject("btiSave.Image"), System.Drawing.Image)
        Me.btiSave.ImagePaddingHorizontal = 8
        Me.btiSave.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiSave.Name = "btiSave"
        Me.btiSave.RibbonWordWrap = False
        Me.btiSave.Text = "ثبت"
        Me.btiSave.ThemeAware = True
        Me.btiSave.Visible = False
        AddHandler Me.btiSave.Click, AddressOf Me.btiSave_Click
        '
        'btiBackToTemp
        '
        Me.btiBackToTemp.BeginGroup = True
        Me.btiBackToTemp.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiBackToTemp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiBackToTemp.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiBackToTemp.Image = CType(resources.GetObject("btiBackToTemp.Image"), System.Drawing.Image)
        Me.btiBackToTemp.ImagePaddingHorizontal = 8
        Me.btiBackToTemp.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiBackToTemp.Name = "btiBackToTemp"
        Me.btiBackToTemp.RibbonWordWrap = False
        Me.btiBackToTemp.Text = "بازگشت"
        Me.btiBackToTemp.ThemeAware = True
        Me.btiBackToTemp.Visible = False
        AddHandler Me.btiBackToTemp.Click, AddressOf Me.btiBackToTemp_Click
        '
        'btiPrint
        '
        Me.btiPrint.BeginGroup = True
        Me.btiPrint.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiPrint.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiPrint.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiPrint.Image = CType(resources.GetObject("btiPrint.Image"), System.Drawing.Image)
        Me.btiPrint.ImagePaddingHorizontal = 8
        Me.btiPrint.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiPrint.Name = "btiPrint"
        Me.btiPrint.RibbonWordWrap = False
        Me.btiPrint.Text = "چاپ"
        Me.btiPrint.ThemeAware = True
        Me.btiPrint.Visible = False
        AddHandler Me.btiPrint.Click, AddressOf Me.btiPrint_Click
        '
        'btiSearch
        '
        Me.btiSearch.BeginGroup = True
        Me.btiSearch.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiSearch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiSearch.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiSearch.Image = CType(resources.GetObject("btiSearch.Image"), System.Drawing.Image)
        Me.btiSearch.ImagePaddingHorizontal = 8
        Me.btiSearch.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiSearch.Name = "btiSearch"
        Me.btiSearch.RibbonWordWrap = False
        Me.btiSearch.Text = "جستجو"
        Me.btiSearch.ThemeAware = True
        Me.btiSearch.Visible = False
        AddHandler Me.btiSearch.Click, AddressOf Me.btiSearch_Click
        '
        'btiExit
        '
        Me.btiExit.BeginGroup = True
        Me.btiExit.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiExit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiExit.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiExit.Image = CType(resources.GetObject("btiExit.Image"), System.Drawing.Image)
        Me.btiExit.ImagePaddingHorizontal = 8
        Me.btiExit.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiExit.Name = "btiExit"
        Me.btiExit.RibbonWordWrap = False
        Me.btiExit.Text = EXIT_CAPTION
        Me.btiExit.ThemeAware = True
        Me.btiExit.Visible = False
        AddHandler Me.btiExit.Click, AddressOf Me.cmdExit_Click
        '
        'btiEvent
        '
        Me.btiEvent.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiEvent.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiEvent.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiEvent.Image = CType(resources.GetObject("btiEvent.Image"), System.Drawing.Image)
        Me.btiEvent.ImagePaddingHorizontal = 8
        Me.btiEvent.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiEvent.Name = "btiEvent"
        Me.btiEvent.RibbonWordWrap = False
        Me.btiEvent.Text = "رویدادها"
        Me.btiEvent.ThemeAware = True
        Me.btiEvent.Visible = False
        AddHandler Me.btiEvent.Click, AddressOf Me.btiEvent_Click
        '
        'ribbonPanelOperations
        '
        Me.ribbonPanelOperations.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ribbonPanelOperations.Controls.Add(Me.ribbonBarOperations)
        Me.ribbonPanelOperations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ribbonPanelOperations.Location = New System.Drawing.Point(0, 25)
        Me.ribbonPanelOperations.Name = "ribbonPanelOperations"
        Me.ribbonPanelOperations.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ribbonPanelOperations.Size = New System.Drawing.Size(692, 51)
        Me.ribbonPanelOperations.TabIndex = 3
        Me.ribbonPanelOperations.Visible = False
        '
        'ribbonBarOperations
        '
        Me.ribbonBarOperations.AutoOverflowEnabled = True
        Me.ribbonBarOperations.Dock = System.Windows.Forms.DockStyle.Left
        Me.ribbonBarOperations.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btiMedia, Me.btiFormRelation, Me.btiFormLinkGenerate, Me.btiSecurity, Me.btiWorkflow, Me.btiResponse, Me.btiWorkflowHistory})
        Me.ribbonBarOperations.Location = New System.Drawing.Point(3, 0)
        Me.ribbonBarOperations.Name = "ribbonBarOperations"
        Me.ribbonBarOperations.Size = New System.Drawing.Size(688, 48)
        Me.ribbonBarOperations.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ribbonBarOperations.TabIndex = 1
        Me.ribbonBarOperations.ThemeAware = True
        Me.ribbonBarOperations.TitleVisible = False
        '
        'btiMedia
        '
        Me.btiMedia.BeginGroup = True
        Me.btiMedia.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiMedia.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiMedia.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiMedia.Image = CType(resources.GetObject("btiMedia.Image"), System.Drawing.Image)
        Me.btiMedia.ImagePaddingHorizontal = 8
        Me.btiMedia.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiMedia.Name = "btiMedia"
        Me.btiMedia.RibbonWordWrap = False
        Me.btiMedia.Text = "پیوست ها"
        Me.btiMedia.ThemeAware = True
        AddHandler Me.btiMedia.Click, AddressOf Me.btiMedia_Click
        '
        'btiFormRelation
        '
        Me.btiFormRelation.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiFormRelation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiFormRelation.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiFormRelation.Image = CType(resources.GetObject("btiFormRelation.Image"), System.Drawing.Image)
        Me.btiFormRelation.ImagePaddingHorizontal = 8
        Me.btiFormRelation.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiFormRelation.Name = "btiFormRelation"
        Me.btiFormRelation.RibbonWordWrap = False
        Me.btiFormRelation.Text = "ارتباطات فرم"
        Me.btiFormRelation.ThemeAware = True
        AddHandler Me.btiFormRelation.Click, AddressOf Me.btiFormRelation_Click
        '
        'btiFormLinkGenerate
        '
        Me.btiFormLinkGenerate.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiFormLinkGenerate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiFormLinkGenerate.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiFormLinkGenerate.Image = CType(resources.GetObject("btiFormLinkGenerate.Image"), System.Drawing.Image)
        Me.btiFormLinkGenerate.ImagePaddingHorizontal = 8
        Me.btiFormLinkGenerate.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiFormLinkGenerate.Name = "btiFormLinkGenerate"
        Me.btiFormLinkGenerate.RibbonWordWrap = False
        Me.btiFormLinkGenerate.Text = "ایجاد ارتباط"
        Me.btiFormLinkGenerate.ThemeAware = True
        AddHandler Me.btiFormLinkGenerate.Click, AddressOf Me.btiFormLinkGenerate_Click
        '
        'btiSecurity
        '
        Me.btiSecurity.BeginGroup = True
        Me.btiSecurity.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiSecurity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiSecurity.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiSecurity.Image = CType(resources.GetObject("btiSecurity.Image"), System.Drawing.Image)
        Me.btiSecurity.ImagePaddingHorizontal = 8
        Me.btiSecurity.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiSecurity.Name = "btiSecurity"
        Me.btiSecurity.RibbonWordWrap = False
        Me.btiSecurity.Text = "امنیت"
        Me.btiSecurity.ThemeAware = True
        Me.btiSecurity.Visible = False
        AddHandler Me.btiSecurity.Click, AddressOf Me.btiSecurity_Click
        '
        'btiWorkflow
        '
        Me.btiWorkflow.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiWorkflow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiWorkflow.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiWorkflow.Image = CType(resources.GetObject("btiWorkflow.Image"), System.Drawing.Image)
        Me.btiWorkflow.ImagePaddingHorizontal = 8
        Me.btiWorkflow.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiWorkflow.Name = "btiWorkflow"
        Me.btiWorkflow.RibbonWordWrap = False
        Me.btiWorkflow.Text = "ارجاع"
        Me.btiWorkflow.ThemeAware = True
        AddHandler Me.btiWorkflow.Click, AddressOf Me.btiWorkflow_Click
        '
        'btiResponse
        '
        Me.btiResponse.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiResponse.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiResponse.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiResponse.Image = CType(resources.GetObject("btiResponse.Image"), System.Drawing.Image)
        Me.btiResponse.ImagePaddingHorizontal = 8
        Me.btiResponse.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiResponse.Name = "btiResponse"
        Me.btiResponse.RibbonWordWrap = False
        Me.btiResponse.Text = "پاسخ"
        Me.btiResponse.ThemeAware = True
        AddHandler Me.btiResponse.Click, AddressOf Me.btiResponse_Click
        '
        'btiWorkflowHistory
        '
        Me.btiWorkflowHistory.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btiWorkflowHistory.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btiWorkflowHistory.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btiWorkflowHistory.Image = CType(resources.GetObject("btiWorkflowHistory.Image"), System.Drawing.Image)
        Me.btiWorkflowHistory.ImagePaddingHorizontal = 8
        Me.btiWorkflowHistory.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btiWorkflowHistory.Name = "btiWorkflowHistory"
        Me.btiWorkflowHistory.RibbonWordWrap = False
        Me.btiWorkflowHistory.Text = "سابقه ارجاع"
        Me.btiWorkflowHistory.ThemeAware = True
        AddHandler Me.btiWorkflowHistory.Click, AddressOf Me.btiWorkflowHistory_Click
        '
        'ribbonPanelConfiguration
        '
        Me.ribbonPanelConfiguration.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ribbonPanelConfiguration.Controls.Add(Me.ribbonBarConfiguration)
        Me.ribbonPanelConfiguration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ribbonPanelConfiguration.Location = New System.Drawing.Point(0, 25)
        Me.ribbonPanelConfiguration.Name = "ribbonPanelConfiguration"
        Me.ribbonPanelConfiguration.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ribbonPanelConfiguration.Size = New System.Drawing.Size(692, 51)
        Me.ribbonPanelConfiguration.TabIndex = 3
        Me.ribbonPanelConfiguration.Visible = False
        '
        'ribbonBarConfiguration
        '
        Me.ribbonBarConfiguration.AutoOverflowEnabled = True
        Me.ribbonBarConfiguration.Dock = System.Windows.Forms.DockStyle.Left
        Me.ribbonBarConfiguration.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.buttonBlackScheme, Me.buttonSilverScheme, Me.buttonBlueScheme, Me.colorPickerCustomScheme})
        Me.ribbonBarConfiguration.Location = New System.Drawing.Point(3, 0)
        Me.ribbonBarConfiguration.Name = "ribbonBarConfiguration"
        Me.ribbonBarConfiguration.Size = New System.Drawing.Size(685, 48)
        Me.ribbonBarConfiguration.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ribbonBarConfiguration.TabIndex = 2
        Me.ribbonBarConfiguration.ThemeAware = True
        Me.ribbonBarConfiguration.TitleVisible = False
        '
        'buttonBlackScheme
        '
        Me.buttonBlackScheme.ImagePaddingHorizontal = 8
        Me.buttonBlackScheme.Name = "buttonBlackScheme"
        Me.buttonBlackScheme.Text = "تیره"
        Me.buttonBlackScheme.ThemeAware = True
        AddHandler Me.buttonBlackScheme.Click, AddressOf Me.buttonBlackScheme_Click
        '
        'buttonSilverScheme
        '
        Me.buttonSilverScheme.ImagePaddingHorizontal = 8
        Me.buttonSilverScheme.Name = "buttonSilverScheme"
        Me.buttonSilverScheme.Text = "نقره ای"
        Me.buttonSilverScheme.ThemeAware = True
        AddHandler Me.buttonSilverScheme.Click, AddressOf Me.buttonSilverScheme_Click
        '
        'buttonBlueScheme
        '
        Me.buttonBlueScheme.ImagePaddingHorizontal = 8
        Me.buttonBlueScheme.Name = "buttonBlueScheme"
        Me.buttonBlueScheme.Text = "آبی"
        Me.buttonBlueScheme.ThemeAware = True
        AddHandler Me.buttonBlueScheme.Click, AddressOf Me.buttonBlueScheme_Click
        '
        'colorPickerCustomScheme
        '
        Me.colorPickerCustomScheme.AutoExpandOnClick = True
        Me.colorPickerCustomScheme.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.colorPickerCustomScheme.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.colorPickerCustomScheme.Image = CType(resources.GetObject("colorPickerCustomScheme.Image"), System.Drawing.Image)
        Me.colorPickerCustomScheme.ImagePaddingHorizontal = 8
        Me.colorPickerCustomScheme.Name = "colorPickerCustomScheme"
        Me.colorPickerCustomScheme.Text = "Custom"
        Me.colorPickerCustomScheme.ThemeAware = True
        AddHandler Me.colorPickerCustomScheme.SelectedColorChanged, AddressOf Me.colorPickerCustomScheme_SelectedColorChanged
        AddHandler Me.colorPickerCustomScheme.ExpandChange, AddressOf Me.colorPickerCustomScheme_ExpandChange
        AddHandler Me.colorPickerCustomScheme.ColorPreview, AddressOf Me.colorPickerCustomScheme_ColorPreview
        '
        'tabInformation
        '
        Me.tabInformation.Checked = True
        Me.tabInformation.ImagePaddingHorizontal = 8
        Me.tabInformation.Name = "tabInformation"
        Me.tabInformation.Panel = Me.ribbonPanelInformation
        Me.tabInformation.Text = "اطلاعات"
        '
        'tabOperations
        '
        Me.tabOperations.ImagePaddingHorizontal = 8
        Me.tabOperations.Name = "tabOperations"
        Me.tabOperations.Panel = Me.ribbonPanelOperations
        Me.tabOperations.Text = "عملیات فرم"
        '
        'tabConfiguration
        '
        Me.tabConfiguration.ImagePaddingHorizontal = 8
        Me.tabConfiguration.Name = "tabConfiguration"
        Me.tabConfiguration.Panel = Me.ribbonPanelConfiguration
        Me.tabConfiguration.Text = "تنظیمات"
        '
        'expBar
        '
        Me.expBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.expBar.BackColor = System.Drawing.SystemColors.Control
        Me.expBar.BackStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(123, Byte), Integer), CType(CType(162, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.expBar.BackStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(99, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.expBar.BackStyle.BackColorGradientAngle = 90
        Me.expBar.ContentMargin = 10
        Me.expBar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.expBar.Dock = System.Windows.Forms.DockStyle.Right
        Me.expBar.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.expBar.GroupImages = Nothing
        Me.expBar.Groups.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.expBarGroupItemWorkflow, Me.expBarGroupItemOtherActions})
        Me.expBar.GroupSpacing = 10
        Me.expBar.Images = Nothing
        Me.expBar.Location = New System.Drawing.Point(521, 78)
        Me.expBar.Margin = New System.Windows.Forms.Padding(0)
        Me.expBar.Name = "expBar"
        Me.expBar.Size = New System.Drawing.Size(171, 445)
        Me.expBar.StockStyle = DevComponents.DotNetBar.eExplorerBarStockStyle.Blue
        Me.expBar.TabIndex = 35
        Me.expBar.TabStop = False
        Me.expBar.Text = "نوار عملیات"
        '
        'expBarGroupItemWorkflow
        '
        Me.expBarGroupItemWorkflow.BackStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.expBarGroupItemWorkflow.BackStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.expBarGroupItemWorkflow.BackStyle.BorderBottomWidth = 1
        Me.expBarGroupItemWorkflow.BackStyle.BorderColor = System.Drawing.Color.White
        Me.expBarGroupItemWorkflow.BackStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.expBarGroupItemWorkflow.BackStyle.BorderLeftWidth = 1
        Me.expBarGroupItemWorkflow.BackStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.expBarGroupItemWorkflow.BackStyle.BorderRightWidth = 1
        Me.expBarGroupItemWorkflow.Cursor = System.Windows.Forms.Cursors.Default
        Me.expBarGroupItemWorkflow.ExpandBorderColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.expBarGroupItemWorkflow.Expanded = True
        Me.expBarGroupItemWorkflow.ExpandForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(165, Byte), Integer))
        Me.expBarGroupItemWorkflow.ExpandHotBorderColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.expBarGroupItemWorkflow.ExpandHotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.expBarGroupItemWorkflow.Image = CType(resources.GetObject("expBarGroupItemWorkflow.Image"), System.Drawing.Image)
        Me.expBarGroupItemWorkflow.Name = "expBarGroupItemWorkflow"
        Me.expBarGroupItemWorkflow.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.expBarBtiMedium, Me.expBarBtiWorkflow, Me.expBarBtiResponse, Me.expBarBtiEndWorkflow, Me.expBarBtiWorkflowHistory})
        Me.expBarGroupItemWorkflow.SubItemsMargin = 0
        Me.expBarGroupItemWorkflow.Text = "عملیات اصلی"
        Me.expBarGroupItemWorkflow.TitleHotStyle.BackColor = System.Drawing.Color.White
        Me.expBarGroupItemWorkflow.TitleHotStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.expBarGroupItemWorkflow.TitleHotStyle.CornerDiameter = 3
        Me.expBarGroupItemWorkflow.TitleHotStyle.CornerTypeTopLeft = DevComponents.DotNetBar.eCornerType.Rounded
        Me.expBarGroupItemWorkflow.TitleHotStyle.CornerTypeTopRight = DevComponents.DotNetBar.eCornerType.Rounded
        Me.expBarGroupItemWorkflow.TitleHotStyle.TextColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.expBarGroupItemWorkflow.TitleStyle.BackColor = System.Drawing.Color.White
        Me.expBarGroupItemWorkflow.TitleStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.expBarGroupItemWorkflow.TitleStyle.CornerDiameter = 3
        Me.expBarGroupItemWorkflow.TitleStyle.CornerTypeTopLeft = DevComponents.DotNetBar.eCornerType.Rounded
        Me.expBarGroupItemWorkflow.TitleStyle.CornerTypeTopRight = DevComponents.DotNetBar.eCornerType.Rounded
        Me.expBarGroupItemWorkflow.TitleStyle.TextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        '
        'expBarBtiMedium
        '
        Me.expBarBtiMedium.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.expBarBtiMedium.Cursor = System.Windows.Forms.Cursors.Hand
        Me.expBarBtiMedium.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.expBarBtiMedium.HotFontUnderline = True
        Me.expBarBtiMedium.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.expBarBtiMedium.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.expBarBtiMedium.ImagePaddingHorizontal = 8
        Me.expBarBtiMedium.Name = "expBarBtiMedium"
        Me.expBarBtiMedium.Text = "پیوست ها"
        AddHandler Me.expBarBtiMedium.Click, AddressOf Me.expBarBtiMedium_Click
        '
        'expBarBtiWorkflow
        '
        Me.expBarBtiWorkflow.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.expBarBtiWorkflow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.expBarBtiWorkflow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.expBarBtiWorkflow.HotFontUnderline = True
        Me.expBarBtiWorkflow.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.expBarBtiWorkflow.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.expBarBtiWorkflow.ImagePaddingHorizontal = 8
        Me.expBarBtiWorkflow.Name = "expBarBtiWorkflow"
        Me.expBarBtiWorkflow.Text = "ارجاع"
        AddHandler Me.expBarBtiWorkflow.Click, AddressOf Me.expBarBtiWorkflow_Click
        '
        'expBarBtiResponse
        '
        Me.expBarBtiResponse.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.expBarBtiResponse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.expBarBtiResponse.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.expBarBtiResponse.HotFontUnderline = True
        Me.expBarBtiResponse.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.expBarBtiResponse.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.expBarBtiResponse.ImagePaddingHorizontal = 8
        Me.expBarBtiResponse.Name = "expBarBtiResponse"
        Me.expBarBtiResponse.Text = "پاسخ"
        AddHandler Me.expBarBtiResponse.Click, AddressOf Me.expBarBtiResponse_Click
        '
        'expBarBtiEndWorkflow
        '
        Me.expBarBtiEndWorkflow.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.expBarBtiEndWorkflow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.expBarBtiEndWorkflow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.expBarBtiEndWorkflow.HotFontUnderline = True
        Me.expBarBtiEndWorkflow.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.expBarBtiEndWorkflow.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.expBarBtiEndWorkflow.ImagePaddingHorizontal = 8
        Me.expBarBtiEndWorkflow.Name = "expBarBtiEndWorkflow"
        Me.expBarBtiEndWorkflow.Text = "پایان ارجاع"
        Me.expBarBtiEndWorkflow.Visible = False
        '
        'expBarBtiWorkflowHistory
        '
        Me.expBarBtiWorkflowHistory.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.expBarBtiWorkflowHistory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.expBarBtiWorkflowHistory.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.expBarBtiWorkflowHistory.HotFontUnderline = True
        Me.expBarBtiWorkflowHistory.HotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.expBarBtiWorkflowHistory.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.expBarBtiWorkflowHistory.ImagePaddingHorizontal = 8
        Me.expBarBtiWorkflowHistory.Name = "expBarBtiWorkflowHistory"
        Me.expBarBtiWorkflowHistory.Text = "سابقه ارجاع"
        AddHandler Me.expBarBtiWorkflowHistory.Click, AddressOf Me.expBarBtiWorkflowHistory_Click
        '
        'expBarGroupItemOtherActions
        '
        Me.expBarGroupItemOtherActions.BackStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.expBarGroupItemOtherActions.BackStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.expBarGroupItemOtherActions.BackStyle.BorderBottomWidth = 1
        Me.expBarGroupItemOtherActions.BackStyle.BorderColor = System.Drawing.Color.White
        Me.expBarGroupItemOtherActions.BackStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.expBarGroupItemOtherActions.BackStyle.BorderLeftWidth = 1
        Me.expBarGroupItemOtherActions.BackStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.expBarGroupItemOtherActions.BackStyle.BorderRightWidth = 1
        Me.expBarGroupItemOtherActions.Cursor = System.Windows.Forms.Cursors.Default
        Me.expBarGroupItemOtherActions.ExpandBorderColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.expBarGroupItemOtherActions.Expanded = True
        Me.expBarGroupItemOtherActions.ExpandForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(165, Byte), Integer))
        Me.expBarGroupItemOtherActions.ExpandHotBorderColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.expBarGroupItemOtherActions.ExpandHotForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.expBarGroupItemOtherActions.Image = CType(resources.GetObject("expBarGroupItemOtherActions.Image"), System.Drawing.Image)
        Me.expBarGroupItemOtherActions.Name = "expBarGroupItemOtherActions"
        Me.expBarGroupItemOtherActions.Text = "سایر عملیات"
        Me.expBarGroupItemOtherActions.TitleHotStyle.BackColor = System.Drawing.Color.White
        Me.expBarGroupItemOtherActions.TitleHotStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.expBarGroupItemOtherActions.TitleHotStyle.CornerDiameter = 3
        Me.expBarGroupItemOtherActions.TitleHotStyle.CornerTypeTopLeft = DevComponents.DotNetBar.eCornerType.Rounded
        Me.expBarGroupItemOtherActions.TitleHotStyle.CornerTypeTopRight = DevComponents.DotNetBar.eCornerType.Rounded
        Me.expBarGroupItemOtherActions.TitleHotStyle.TextColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.expBarGroupItemOtherActions.TitleStyle.BackColor = System.Drawing.Color.White
        Me.expBarGroupItemOtherActions.TitleStyle.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.expBarGroupItemOtherActions.TitleStyle.CornerDiameter = 3
        Me.expBarGroupItemOtherActions.TitleStyle.CornerTypeTopLeft = DevComponents.DotNetBar.eCornerType.Rounded
        Me.expBarGroupItemOtherActions.TitleStyle.CornerTypeTopRight = DevComponents.DotNetBar.eCornerType.Rounded
        Me.expBarGroupItemOtherActions.TitleStyle.TextColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        '
        'crp
        '
        Me.crp.Enabled = True
        '
        'frmRun
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 523)
        Me.Controls.Add(Me.expBar)
        Me.Controls.Add(Me.picture)
        Me.Controls.Add(Me.ribbonControlMain)
        Me.Controls.Add(Me.cmdProcess)
        Me.Controls.Add(Me.cmdLog)
        Me.Controls.Add(Me.datToday)
        Me.Controls.Add(Me.gtcCurrentTime)
        Me.Controls.Add(Me.dockSite4)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IconTooltip = "شرکت نمونه"
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmRun"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "فرم اطلاعات"
        AddHandler Me.Load, AddressOf Me.frmRun_Load
        AddHandler Me.KeyPress, AddressOf Me.frmRun_KeyPress
        AddHandler Me.KeyDown, AddressOf Me.frmRun_KeyDown
        CType(Me.datToday, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gtcCurrentTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ribbonControlMain.ResumeLayout(False)
        Me.ribbonControlMain.PerformLayout()
        Me.ribbonPanelInformation.ResumeLayout(False)
        Me.ribbonPanelOperations.ResumeLayout(False)
        Me.ribbonPanelConfiguration.ResumeLayout(False)
        AddHandler Me.FormClosing, AddressOf Me.frmRun_FormClosing
        CType(Me.expBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
