<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmMain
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem("&File")
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem("&New Deck")
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem("&Open")
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem("&Save")
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem("Save &As")
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem("&Print")
        Me.mnuPrintByType = New System.Windows.Forms.ToolStripMenuItem("By Type")
        Me.mnuPrintByColor = New System.Windows.Forms.ToolStripMenuItem("By Color")
        Me.PrintEntireDeckAsProxiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Entire Deck As Proxies")
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("&Import")
        Me.ApprentaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Apprentice Deck")
        Me.MagicWorkstationDeckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Magic Workstation Deck")
        Me.MagicTheGatheringOnlineDeckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Magic: The Gathering Online Deck")
        Me.OCTGNDeckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("OCTGN Deck")
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem("E&xit")
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem("&Edit")
        Me.mnuEditRenameDeck = New System.Windows.Forms.ToolStripMenuItem("&Rename Deck")
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem("E&xport")
        Me.mnuExportHTMLByType = New System.Windows.Forms.ToolStripMenuItem("HTML By Type")
        Me.mnuExportHTMLByTypeShow = New System.Windows.Forms.ToolStripMenuItem("Show")
        Me.mnuExportHTMLByTypeSave = New System.Windows.Forms.ToolStripMenuItem("Save")
        Me.mnuExportHTMLByColor = New System.Windows.Forms.ToolStripMenuItem("HTML By Color")
        Me.mnuExportHTMLByColorShow = New System.Windows.Forms.ToolStripMenuItem("Show")
        Me.mnuExportHTMLByColorSave = New System.Windows.Forms.ToolStripMenuItem("Save")
        Me.mnuExportTextByType = New System.Windows.Forms.ToolStripMenuItem("Text By Type")
        Me.mnuExportTextByTypeShow = New System.Windows.Forms.ToolStripMenuItem("Show")
        Me.mnuExportTextByTypeSave = New System.Windows.Forms.ToolStripMenuItem("Save")
        Me.mnuExportTextByColor = New System.Windows.Forms.ToolStripMenuItem("Text By Color")
        Me.mnuExportTextByColorShow = New System.Windows.Forms.ToolStripMenuItem("Show")
        Me.mnuExportTextByColorSave = New System.Windows.Forms.ToolStripMenuItem("Save")
        Me.DeckCompositionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem("Deck Composition")
        Me.DeckAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Deck As")
        Me.ApprenticeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Apprentice")
        Me.MagicWorkStationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Magic Workstation")
        Me.MagicTheGatheringOnlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Magic: The Gathering Online")
        Me.OCTGNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("OCTGN")
        Me.mnuAnalyze = New System.Windows.Forms.ToolStripMenuItem("&Analyze")
        Me.mnuAnalizeOpeningHand = New System.Windows.Forms.ToolStripMenuItem("Opening Hand")
        Me.DeckCompisitionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Deck Composition")
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("&Options")
        Me.mnuCardImageOutsideFormToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Card Image Outside Form")
        Me.CollectCardDataFromToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Collect Card Data From")
        Me.MagicCardsinfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("MagicCards.info")
        Me.GathererToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem("Gatherer")
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Check For Updates At Start")
        Me.mnuCommunity = New System.Windows.Forms.ToolStripMenuItem("&Community")
        Me.mnuCommunityLogin = New System.Windows.Forms.ToolStripMenuItem("Login")
        Me.mnuCommunityUpload = New System.Windows.Forms.ToolStripMenuItem("Upload Deck")
        Me.mnuCommunityDownload = New System.Windows.Forms.ToolStripMenuItem("Download Deck")
        Me.mnuCommunityLogout = New System.Windows.Forms.ToolStripMenuItem("Logout")
        Me.mnuLinks = New System.Windows.Forms.ToolStripMenuItem("&Links")
        Me.GathererToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Gatherer")
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem("&Help")
        Me.CheckForUpdatesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem("Check For Updates")
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuActivate = New System.Windows.Forms.ToolStripMenuItem("Activate")
        Me.mnuAboutDecklister = New System.Windows.Forms.ToolStripMenuItem("About Deck Lister")
        Me.mnuMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ReloadImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Reload Card Data")
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRename = New System.Windows.Forms.ToolStripMenuItem("Rename")
        Me.mnuDeleteCard = New System.Windows.Forms.ToolStripMenuItem("Delete")
        Me.mnuQuantity = New System.Windows.Forms.ToolStripMenuItem("Set Quantity")
        Me.mnuPrintProxies = New System.Windows.Forms.ToolStripMenuItem("Print Proxies")
        Me.mnuPrintProxies_1 = New System.Windows.Forms.ToolStripMenuItem("1")
        Me.mnuPrintProxies_2 = New System.Windows.Forms.ToolStripMenuItem("2")
        Me.mnuPrintProxies_3 = New System.Windows.Forms.ToolStripMenuItem("3")
        Me.mnuPrintProxies_4 = New System.Windows.Forms.ToolStripMenuItem("4")
        Me.mnuPrice = New System.Windows.Forms.ToolStripMenuItem("Price")
        Me.ShuffleAndCutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Shuffle and Cut")
        Me.SmedlockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Smedlock")
        Me.MTGFanaticToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("MTG Fanatic")
        Me.TrollAndToadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("Troll and Toad")
        Me.mnuSideboard = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuSideboardReloadCardData = New System.Windows.Forms.ToolStripMenuItem("Reload Card Data")
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSideboardRename = New System.Windows.Forms.ToolStripMenuItem("Rename")
        Me.mnuSideboardDeleteCard = New System.Windows.Forms.ToolStripMenuItem("Delete")
        Me.mnuSideboardQuantity = New System.Windows.Forms.ToolStripMenuItem("Set Quantity")
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSideboardPrintProxies = New System.Windows.Forms.ToolStripMenuItem("Print Proxies")
        Me.mnuSideboardPrintProxies_1 = New System.Windows.Forms.ToolStripMenuItem("1")
        Me.mnuSideboardPrintProxies_2 = New System.Windows.Forms.ToolStripMenuItem("2")
        Me.mnuSideboardPrintProxies_3 = New System.Windows.Forms.ToolStripMenuItem("3")
        Me.mnuSideboardPrintProxies_4 = New System.Windows.Forms.ToolStripMenuItem("4")
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSideboardPrice = New System.Windows.Forms.ToolStripMenuItem("Price")
        Me.mnuSideboardShuffleAndCut = New System.Windows.Forms.ToolStripMenuItem("Shuffle and Cut")
        Me.mnuSideboardSmedlock = New System.Windows.Forms.ToolStripMenuItem("Smedlock")
        Me.mnuSideboardMTGFanatic = New System.Windows.Forms.ToolStripMenuItem("MTG Fanatic")
        Me.mnuSideboardTrollAndToad = New System.Windows.Forms.ToolStripMenuItem("Troll and Toad")
        Me.gbAdd = New System.Windows.Forms.GroupBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.numQTY = New System.Windows.Forms.NumericUpDown()
        Me.rbMainDeck = New System.Windows.Forms.RadioButton()
        Me.rbSideboard = New System.Windows.Forms.RadioButton()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lblQuantity = New System.Windows.Forms.Label()
        Me.picLoading = New System.Windows.Forms.PictureBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.picCardImage = New System.Windows.Forms.PictureBox()
        Me.grdMain = New System.Windows.Forms.DataGridView()
        Me.colDataStatus = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colCardName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCardColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCardCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCMC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCardType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCardQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDeckIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdSideboard = New System.Windows.Forms.DataGridView()
        Me.colSideboardDataStatus = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colSideboardCardName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSideboardCardColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSideboardCardCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSideboardCMC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSideboardCardType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSideboardCardQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSideboardDeckIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnMove1ToSide = New System.Windows.Forms.Button()
        Me.btnMoveAllToSide = New System.Windows.Forms.Button()
        Me.btnMove1ToMain = New System.Windows.Forms.Button()
        Me.btnMoveAllToMain = New System.Windows.Forms.Button()
        Me.tmrDisplayUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.tmrPopupFade = New System.Windows.Forms.Timer(Me.components)
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.pfd = New System.Windows.Forms.PrintDialog()
        CType(Me.numQTY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCardImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSideboard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbAdd.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuExport, Me.mnuAnalyze, Me.OptionsToolStripMenuItem, Me.mnuCommunity, Me.mnuLinks, Me.mnuHelp})
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.mnuPrint, Me.ImportToolStripMenuItem, Me.mnuExit})
        Me.mnuPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintByType, Me.mnuPrintByColor, Me.PrintEntireDeckAsProxiesToolStripMenuItem})
        Me.ImportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApprentaceToolStripMenuItem, Me.MagicWorkstationDeckToolStripMenuItem, Me.MagicTheGatheringOnlineDeckToolStripMenuItem, Me.OCTGNDeckToolStripMenuItem})
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditRenameDeck})
        Me.mnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportHTMLByType, Me.mnuExportHTMLByColor, Me.mnuExportTextByType, Me.mnuExportTextByColor, Me.DeckCompositionToolStripMenuItem1, Me.DeckAsToolStripMenuItem})
        Me.mnuExportHTMLByType.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportHTMLByTypeShow, Me.mnuExportHTMLByTypeSave})
        Me.mnuExportHTMLByColor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportHTMLByColorShow, Me.mnuExportHTMLByColorSave})
        Me.mnuExportTextByType.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportTextByTypeShow, Me.mnuExportTextByTypeSave})
        Me.mnuExportTextByColor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportTextByColorShow, Me.mnuExportTextByColorSave})
        Me.DeckAsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApprenticeToolStripMenuItem, Me.MagicWorkStationToolStripMenuItem, Me.MagicTheGatheringOnlineToolStripMenuItem, Me.OCTGNToolStripMenuItem})
        Me.mnuAnalyze.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAnalizeOpeningHand, Me.DeckCompisitionToolStripMenuItem})
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCardImageOutsideFormToolStripMenuItem, Me.CollectCardDataFromToolStripMenuItem, Me.CheckForUpdatesToolStripMenuItem})
        Me.mnuCardImageOutsideFormToolStripMenuItem.CheckOnClick = True
        Me.CollectCardDataFromToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MagicCardsinfoToolStripMenuItem, Me.GathererToolStripMenuItem1})
        Me.MagicCardsinfoToolStripMenuItem.CheckOnClick = True
        Me.GathererToolStripMenuItem1.CheckOnClick = True
        Me.CheckForUpdatesToolStripMenuItem.CheckOnClick = True
        Me.mnuCommunity.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCommunityLogin, Me.mnuCommunityUpload, Me.mnuCommunityDownload, Me.mnuCommunityLogout})
        Me.mnuLinks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GathererToolStripMenuItem})
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForUpdatesToolStripMenuItem1, Me.ToolStripSeparator5, Me.mnuActivate, Me.mnuAboutDecklister})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReloadImageToolStripMenuItem, Me.ToolStripSeparator4, Me.mnuRename, Me.mnuDeleteCard, Me.mnuQuantity, Me.mnuPrintProxies, Me.mnuPrice})
        Me.mnuPrintProxies.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrintProxies_1, Me.mnuPrintProxies_2, Me.mnuPrintProxies_3, Me.mnuPrintProxies_4})
        Me.mnuPrice.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShuffleAndCutToolStripMenuItem, Me.SmedlockToolStripMenuItem, Me.MTGFanaticToolStripMenuItem, Me.TrollAndToadToolStripMenuItem})
        Me.mnuMain.Name = "mnuMain"
        '
        'mnuSideboard
        '
        Me.mnuSideboard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSideboardReloadCardData, Me.ToolStripSeparator1, Me.mnuSideboardRename, Me.mnuSideboardDeleteCard, Me.mnuSideboardQuantity, Me.ToolStripSeparator2, Me.mnuSideboardPrintProxies, Me.ToolStripSeparator3, Me.mnuSideboardPrice})
        Me.mnuSideboardPrintProxies.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSideboardPrintProxies_1, Me.mnuSideboardPrintProxies_2, Me.mnuSideboardPrintProxies_3, Me.mnuSideboardPrintProxies_4})
        Me.mnuSideboardPrice.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSideboardShuffleAndCut, Me.mnuSideboardSmedlock, Me.mnuSideboardMTGFanatic, Me.mnuSideboardTrollAndToad})
        Me.mnuSideboard.Name = "mnuSideboard"
        '
        'gbAdd
        '
        Me.gbAdd.Controls.Add(Me.txtName)
        Me.gbAdd.Controls.Add(Me.numQTY)
        Me.gbAdd.Controls.Add(Me.rbMainDeck)
        Me.gbAdd.Controls.Add(Me.rbSideboard)
        Me.gbAdd.Controls.Add(Me.btnAdd)
        Me.gbAdd.Location = New System.Drawing.Point(12, 30)
        Me.gbAdd.Name = "gbAdd"
        Me.gbAdd.Size = New System.Drawing.Size(740, 50)
        Me.gbAdd.Text = "Add Card (name, quantity)"
        Me.txtName.Location = New System.Drawing.Point(10, 20)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(300, 20)
        Me.numQTY.Location = New System.Drawing.Point(320, 20)
        Me.numQTY.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numQTY.Name = "numQTY"
        Me.numQTY.Size = New System.Drawing.Size(50, 20)
        Me.rbMainDeck.Checked = True
        Me.rbMainDeck.Location = New System.Drawing.Point(385, 20)
        Me.rbMainDeck.Name = "rbMainDeck"
        Me.rbMainDeck.Size = New System.Drawing.Size(90, 20)
        Me.rbMainDeck.Text = "Main Deck"
        Me.rbSideboard.Location = New System.Drawing.Point(480, 20)
        Me.rbSideboard.Name = "rbSideboard"
        Me.rbSideboard.Size = New System.Drawing.Size(90, 20)
        Me.rbSideboard.Text = "Sideboard"
        Me.btnAdd.Location = New System.Drawing.Point(640, 18)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.Text = "&Add"
        '
        'picLoading
        '
        Me.picLoading.Image = Global.DeckLister.My.Resources.Resources.ajax_loader
        Me.picLoading.Location = New System.Drawing.Point(760, 50)
        Me.picLoading.Name = "picLoading"
        Me.picLoading.Size = New System.Drawing.Size(16, 16)
        Me.picLoading.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.picCardImage)
        Me.Panel4.Location = New System.Drawing.Point(580, 90)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(223, 310)
        Me.picCardImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picCardImage.Name = "picCardImage"
        Me.picCardImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'grdMain
        '
        Me.colDataStatus.Name = "colDataStatus"
        Me.colDataStatus.HeaderText = ""
        Me.colDataStatus.Width = 24
        Me.colCardName.Name = "colCardName"
        Me.colCardName.HeaderText = "Name"
        Me.colCardName.Width = 170
        Me.colCardColor.Name = "colCardColor"
        Me.colCardColor.HeaderText = "Color"
        Me.colCardColor.Width = 70
        Me.colCardCost.Name = "colCardCost"
        Me.colCardCost.HeaderText = "Cost"
        Me.colCardCost.Width = 60
        Me.colCMC.Name = "colCMC"
        Me.colCMC.HeaderText = "CMC"
        Me.colCMC.Width = 40
        Me.colCardType.Name = "colCardType"
        Me.colCardType.HeaderText = "Type"
        Me.colCardType.Width = 130
        Me.colCardQuantity.Name = "colCardQuantity"
        Me.colCardQuantity.HeaderText = "Qty"
        Me.colCardQuantity.Width = 40
        Me.colDeckIndex.Name = "colDeckIndex"
        Me.colDeckIndex.Visible = False
        Me.grdMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDataStatus, Me.colCardName, Me.colCardColor, Me.colCardCost, Me.colCMC, Me.colCardType, Me.colCardQuantity, Me.colDeckIndex})
        Me.grdMain.ContextMenuStrip = Me.mnuMain
        Me.grdMain.Location = New System.Drawing.Point(12, 90)
        Me.grdMain.Name = "grdMain"
        Me.grdMain.Size = New System.Drawing.Size(560, 260)
        '
        'grdSideboard
        '
        Me.colSideboardDataStatus.Name = "colSideboardDataStatus"
        Me.colSideboardDataStatus.HeaderText = ""
        Me.colSideboardDataStatus.Width = 24
        Me.colSideboardCardName.Name = "colSideboardCardName"
        Me.colSideboardCardName.HeaderText = "Name"
        Me.colSideboardCardName.Width = 170
        Me.colSideboardCardColor.Name = "colSideboardCardColor"
        Me.colSideboardCardColor.HeaderText = "Color"
        Me.colSideboardCardColor.Width = 70
        Me.colSideboardCardCost.Name = "colSideboardCardCost"
        Me.colSideboardCardCost.HeaderText = "Cost"
        Me.colSideboardCardCost.Width = 60
        Me.colSideboardCMC.Name = "colSideboardCMC"
        Me.colSideboardCMC.HeaderText = "CMC"
        Me.colSideboardCMC.Width = 40
        Me.colSideboardCardType.Name = "colSideboardCardType"
        Me.colSideboardCardType.HeaderText = "Type"
        Me.colSideboardCardType.Width = 130
        Me.colSideboardCardQuantity.Name = "colSideboardCardQuantity"
        Me.colSideboardCardQuantity.HeaderText = "Qty"
        Me.colSideboardCardQuantity.Width = 40
        Me.colSideboardDeckIndex.Name = "colSideboardDeckIndex"
        Me.colSideboardDeckIndex.Visible = False
        Me.grdSideboard.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSideboardDataStatus, Me.colSideboardCardName, Me.colSideboardCardColor, Me.colSideboardCardCost, Me.colSideboardCMC, Me.colSideboardCardType, Me.colSideboardCardQuantity, Me.colSideboardDeckIndex})
        Me.grdSideboard.ContextMenuStrip = Me.mnuSideboard
        Me.grdSideboard.Location = New System.Drawing.Point(12, 390)
        Me.grdSideboard.Name = "grdSideboard"
        Me.grdSideboard.Size = New System.Drawing.Size(560, 140)
        For Each grd As System.Windows.Forms.DataGridView In New System.Windows.Forms.DataGridView() {Me.grdMain, Me.grdSideboard}
            grd.AllowUserToAddRows = False
            grd.AllowUserToDeleteRows = False
            grd.MultiSelect = False
            grd.ReadOnly = True
            grd.RowHeadersVisible = False
            grd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Next
        '
        'The move buttons
        '
        Me.btnMove1ToSide.Location = New System.Drawing.Point(12, 358)
        Me.btnMove1ToSide.Name = "btnMove1ToSide"
        Me.btnMove1ToSide.Size = New System.Drawing.Size(130, 25)
        Me.btnMove1ToSide.Text = "1 to Sideboard"
        Me.btnMoveAllToSide.Location = New System.Drawing.Point(150, 358)
        Me.btnMoveAllToSide.Name = "btnMoveAllToSide"
        Me.btnMoveAllToSide.Size = New System.Drawing.Size(130, 25)
        Me.btnMoveAllToSide.Text = "All to Sideboard"
        Me.btnMove1ToMain.Location = New System.Drawing.Point(300, 358)
        Me.btnMove1ToMain.Name = "btnMove1ToMain"
        Me.btnMove1ToMain.Size = New System.Drawing.Size(130, 25)
        Me.btnMove1ToMain.Text = "1 to Main Deck"
        Me.btnMoveAllToMain.Location = New System.Drawing.Point(438, 358)
        Me.btnMoveAllToMain.Name = "btnMoveAllToMain"
        Me.btnMoveAllToMain.Size = New System.Drawing.Size(134, 25)
        Me.btnMoveAllToMain.Text = "All to Main Deck"
        '
        'lblQuantity
        '
        Me.lblQuantity.Location = New System.Drawing.Point(12, 538)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.Size = New System.Drawing.Size(560, 18)
        '
        'Timers and dialogs
        '
        Me.tmrDisplayUpdate.Interval = 100
        Me.tmrPopupFade.Interval = 50
        Me.pfd.UseEXDialog = True
        '
        'fmMain
        '
        Me.AcceptButton = Me.btnAdd
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(815, 562)
        Me.Controls.Add(Me.gbAdd)
        Me.Controls.Add(Me.picLoading)
        Me.Controls.Add(Me.grdMain)
        Me.Controls.Add(Me.btnMove1ToSide)
        Me.Controls.Add(Me.btnMoveAllToSide)
        Me.Controls.Add(Me.btnMove1ToMain)
        Me.Controls.Add(Me.btnMoveAllToMain)
        Me.Controls.Add(Me.grdSideboard)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.lblQuantity)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "fmMain"
        Me.Text = "Deck Lister"
        CType(Me.numQTY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCardImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSideboard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbAdd.ResumeLayout(False)
        Me.gbAdd.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintByType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintByColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRenameDeck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportHTMLByType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportHTMLByTypeShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportHTMLByTypeSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportHTMLByColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportHTMLByColorShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportHTMLByColorSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTextByType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTextByTypeShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTextByTypeSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTextByColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTextByColorShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTextByColorSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAnalyze As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAnalizeOpeningHand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommunity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommunityLogin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommunityUpload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommunityDownload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCommunityLogout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLinks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ReloadImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteCard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQuantity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintProxies_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintProxies_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintProxies_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintProxies_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShuffleAndCutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SmedlockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MTGFanaticToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrollAndToadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gbAdd As System.Windows.Forms.GroupBox
    Friend WithEvents numQTY As System.Windows.Forms.NumericUpDown
    Friend WithEvents rbMainDeck As System.Windows.Forms.RadioButton
    Friend WithEvents rbSideboard As System.Windows.Forms.RadioButton
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lblQuantity As System.Windows.Forms.Label
    Friend WithEvents picLoading As System.Windows.Forms.PictureBox
    Friend WithEvents btnMove1ToSide As System.Windows.Forms.Button
    Friend WithEvents btnMoveAllToSide As System.Windows.Forms.Button
    Friend WithEvents btnMove1ToMain As System.Windows.Forms.Button
    Friend WithEvents btnMoveAllToMain As System.Windows.Forms.Button
    Friend WithEvents tmrDisplayUpdate As System.Windows.Forms.Timer
    Friend WithEvents tmrPopupFade As System.Windows.Forms.Timer
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCardImageOutsideFormToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picCardImage As System.Windows.Forms.PictureBox
    Friend WithEvents mnuSideboard As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuSideboardReloadCardData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSideboardRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSideboardDeleteCard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSideboardQuantity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSideboardPrintProxies As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSideboardPrintProxies_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSideboardPrintProxies_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSideboardPrintProxies_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSideboardPrintProxies_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSideboardPrice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSideboardShuffleAndCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSideboardSmedlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSideboardMTGFanatic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSideboardTrollAndToad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintEntireDeckAsProxiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuActivate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAboutDecklister As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colDataStatus As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colCardName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCardColor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCardCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCMC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCardType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCardQuantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDeckIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSideboardDataStatus As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colSideboardCardName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSideboardCardColor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSideboardCardCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSideboardCMC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSideboardCardType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSideboardCardQuantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSideboardDeckIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeckCompisitionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollectCardDataFromToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MagicCardsinfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GathererToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApprentaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MagicWorkstationDeckToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MagicTheGatheringOnlineDeckToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OCTGNDeckToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeckCompositionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeckCompositionToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeckAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApprenticeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MagicWorkStationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MagicTheGatheringOnlineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OCTGNToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
End Class
