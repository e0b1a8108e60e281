Imports System.ComponentModel
Imports System.Windows.Forms
Namespace DBAdmin
Partial Class MainForm
    Inherits ChildFormSuperClass

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.DrillRigsContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DrillRigsAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DrillRigsExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DrillRigsDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetonatorsContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DetonatorsAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetonatorsExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetonatorsCloneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DetonatorsDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrimersContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddPrimersMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportPrimerMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrimersCloneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeletePrimerMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RocksContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RocksAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RocksExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RocksCloneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.RocksDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExplosivesContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExplosivesAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExplosivesExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloneToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExplosivesDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuppliersContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SuppliersAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuppliersExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SuppliersDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MinesContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MinesAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MinesExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MinesDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportAllMinesMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportAllSuppliersMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportAllExplosivesMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportAllPrimersMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportAllDetonatorsMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportAllRocksMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportAllDrillRigsMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportAllRotationConventionsMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportAllDumpConventionsMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.btn_close_all = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_close_window = New DevComponents.DotNetBar.ButtonItem()
        Me.ImportButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportButton = New DevComponents.DotNetBar.ButtonItem()
        Me.SaveButton = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_help = New DevComponents.DotNetBar.ButtonItem()
        Me.PrintPreviewMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.CopyToClipboardMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.MinesNavigationPane = New DevComponents.DotNetBar.NavigationPanePanel()
        Me.MinesNPGridControl = New Stroma.Grid.GridControl()
        Me.MinesNavigationButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DockSite9 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite2 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite1 = New DevComponents.DotNetBar.DockSite()
        Me.SideBar1 = New DevComponents.DotNetBar.SideBar()
        Me.MainNavigationBar = New DevComponents.DotNetBar.NavigationPane()
        Me.ExplosivesNavigationPane = New DevComponents.DotNetBar.NavigationPanePanel()
        Me.ExplosivesNPGridControl = New Stroma.Grid.GridControl()
        Me.ExplosivesNavigationButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DrillRigsNavigationPane = New DevComponents.DotNetBar.NavigationPanePanel()
        Me.DrillRigsNPGridControl = New Stroma.Grid.GridControl()
        Me.DrillRigsNavigationButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RocksNavigationPane = New DevComponents.DotNetBar.NavigationPanePanel()
        Me.RocksNPGridControl = New Stroma.Grid.GridControl()
        Me.RocksNavigationButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DetonatorsNavigationPane = New DevComponents.DotNetBar.NavigationPanePanel()
        Me.DetonatorsNPGridControl = New Stroma.Grid.GridControl()
        Me.DetonatorsNavigationButton = New DevComponents.DotNetBar.ButtonItem()
        Me.PrimersNavigationPane = New DevComponents.DotNetBar.NavigationPanePanel()
        Me.PrimersNPGridControl = New Stroma.Grid.GridControl()
        Me.PrimersNavigationButton = New DevComponents.DotNetBar.ButtonItem()
        Me.MainStatusStrip = New System.Windows.Forms.StatusStrip()
        Me.RibbonClientPanel1 = New DevComponents.DotNetBar.Ribbon.RibbonClientPanel()
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel()
        Me.rb_close = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBar4 = New DevComponents.DotNetBar.RibbonBar()
        Me.PrintButton = New DevComponents.DotNetBar.ButtonItem()
        Me.DockSite3 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite4 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite5 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite6 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite7 = New DevComponents.DotNetBar.DockSite()
        Me.DockSite8 = New DevComponents.DotNetBar.DockSite()
        Me.DotNetBarManager1 = New CalteNor.DockingManager(Me.components)
        Me.DrillRigsContextMenuStrip.SuspendLayout()
        Me.DetonatorsContextMenuStrip.SuspendLayout()
        Me.PrimersContextMenuStrip.SuspendLayout()
        Me.RocksContextMenuStrip.SuspendLayout()
        Me.ExplosivesContextMenuStrip.SuspendLayout()
        Me.SuppliersContextMenuStrip.SuspendLayout()
        Me.MinesContextMenuStrip.SuspendLayout()
        Me.MinesNavigationPane.SuspendLayout()
        Me.SideBar1.SuspendLayout()
        Me.MainNavigationBar.SuspendLayout()
        Me.ExplosivesNavigationPane.SuspendLayout()
        Me.DrillRigsNavigationPane.SuspendLayout()
        Me.RocksNavigationPane.SuspendLayout()
        Me.DetonatorsNavigationPane.SuspendLayout()
        Me.PrimersNavigationPane.SuspendLayout()
        Me.RibbonClientPanel1.SuspendLayout()
        Me.RibbonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DrillRigsContextMenuStrip
        '
        Me.DrillRigsContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DrillRigsAddToolStripMenuItem, Me.DrillRigsExportToolStripMenuItem, Me.CloneToolStripMenuItem, Me.ToolStripMenuItem1, Me.DrillRigsDeleteToolStripMenuItem})
        Me.DrillRigsContextMenuStrip.Name = "DrillRigsContextMenuStrip"
        resources.ApplyResources(Me.DrillRigsContextMenuStrip, "DrillRigsContextMenuStrip")
        '
        'DrillRigsAddToolStripMenuItem
        '
        Me.DrillRigsAddToolStripMenuItem.Name = "DrillRigsAddToolStripMenuItem"
        resources.ApplyResources(Me.DrillRigsAddToolStripMenuItem, "DrillRigsAddToolStripMenuItem")
        '
        'DrillRigsExportToolStripMenuItem
        '
        Me.DrillRigsExportToolStripMenuItem.Name = "DrillRigsExportToolStripMenuItem"
        resources.ApplyResources(Me.DrillRigsExportToolStripMenuItem, "DrillRigsExportToolStripMenuItem")
        '
        'CloneToolStripMenuItem
        '
        Me.CloneToolStripMenuItem.Name = "CloneToolStripMenuItem"
        resources.ApplyResources(Me.CloneToolStripMenuItem, "CloneToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'DrillRigsDeleteToolStripMenuItem
        '
        Me.DrillRigsDeleteToolStripMenuItem.Name = "DrillRigsDeleteToolStripMenuItem"
        resources.ApplyResources(Me.DrillRigsDeleteToolStripMenuItem, "DrillRigsDeleteToolStripMenuItem")
        '
        'DetonatorsContextMenuStrip
        '
        Me.DetonatorsContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DetonatorsAddToolStripMenuItem, Me.DetonatorsExportToolStripMenuItem, Me.DetonatorsCloneToolStripMenuItem, Me.ToolStripSeparator2, Me.DetonatorsDeleteToolStripMenuItem})
        Me.DetonatorsContextMenuStrip.Name = "ExplosivesContextMenuStrip"
        resources.ApplyResources(Me.DetonatorsContextMenuStrip, "DetonatorsContextMenuStrip")
        '
        'DetonatorsAddToolStripMenuItem
        '
        Me.DetonatorsAddToolStripMenuItem.Name = "DetonatorsAddToolStripMenuItem"
        resources.ApplyResources(Me.DetonatorsAddToolStripMenuItem, "DetonatorsAddToolStripMenuItem")
        '
        'DetonatorsExportToolStripMenuItem
        '
        Me.DetonatorsExportToolStripMenuItem.Name = "DetonatorsExportToolStripMenuItem"
        resources.ApplyResources(Me.DetonatorsExportToolStripMenuItem, "DetonatorsExportToolStripMenuItem")
        '
        'DetonatorsCloneToolStripMenuItem
        '
        Me.DetonatorsCloneToolStripMenuItem.Name = "DetonatorsCloneToolStripMenuItem"
        resources.ApplyResources(Me.DetonatorsCloneToolStripMenuItem, "DetonatorsCloneToolStripMenuItem")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'DetonatorsDeleteToolStripMenuItem
        '
        Me.DetonatorsDeleteToolStripMenuItem.Name = "DetonatorsDeleteToolStripMenuItem"
        resources.ApplyResources(Me.DetonatorsDeleteToolStripMenuItem, "DetonatorsDeleteToolStripMenuItem")
        '
        'PrimersContextMenuStrip
        '
        Me.PrimersContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddPrimersMenuItem, Me.ExportPrimerMenuItem, Me.PrimersCloneToolStripMenuItem, Me.ToolStripSeparator1, Me.DeletePrimerMenuItem})
        Me.PrimersContextMenuStrip.Name = "ExplosivesContextMenuStrip"
        resources.ApplyResources(Me.PrimersContextMenuStrip, "PrimersContextMenuStrip")
        '
        'AddPrimersMenuItem
        '
        Me.AddPrimersMenuItem.Name = "AddPrimersMenuItem"
        resources.ApplyResources(Me.AddPrimersMenuItem, "AddPrimersMenuItem")
        '
        'ExportPrimerMenuItem
        '
        Me.ExportPrimerMenuItem.Name = "ExportPrimerMenuItem"
        resources.ApplyResources(Me.ExportPrimerMenuItem, "ExportPrimerMenuItem")
        '
        'PrimersCloneToolStripMenuItem
        '
        Me.PrimersCloneToolStripMenuItem.Name = "PrimersCloneToolStripMenuItem"
        resources.ApplyResources(Me.PrimersCloneToolStripMenuItem, "PrimersCloneToolStripMenuItem")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'DeletePrimerMenuItem
        '
        Me.DeletePrimerMenuItem.Name = "DeletePrimerMenuItem"
        resources.ApplyResources(Me.DeletePrimerMenuItem, "DeletePrimerMenuItem")
        '
        'RocksContextMenuStrip
        '
        Me.RocksContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RocksAddToolStripMenuItem, Me.RocksExportToolStripMenuItem, Me.RocksCloneToolStripMenuItem, Me.ToolStripMenuItem6, Me.RocksDeleteToolStripMenuItem})
        Me.RocksContextMenuStrip.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.RocksContextMenuStrip, "RocksContextMenuStrip")
        '
        'RocksAddToolStripMenuItem
        '
        Me.RocksAddToolStripMenuItem.Name = "RocksAddToolStripMenuItem"
        resources.ApplyResources(Me.RocksAddToolStripMenuItem, "RocksAddToolStripMenuItem")
        '
        'RocksExportToolStripMenuItem
        '
        Me.RocksExportToolStripMenuItem.Name = "RocksExportToolStripMenuItem"
        resources.ApplyResources(Me.RocksExportToolStripMenuItem, "RocksExportToolStripMenuItem")
        '
        'RocksCloneToolStripMenuItem
        '
        Me.RocksCloneToolStripMenuItem.Name = "RocksCloneToolStripMenuItem"
        resources.ApplyResources(Me.RocksCloneToolStripMenuItem, "RocksCloneToolStripMenuItem")
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        'RocksDeleteToolStripMenuItem
        '
        Me.RocksDeleteToolStripMenuItem.Name = "RocksDeleteToolStripMenuItem"
        resources.ApplyResources(Me.RocksDeleteToolStripMenuItem, "RocksDeleteToolStripMenuItem")
        '
        'ExplosivesContextMenuStrip
        '
        Me.ExplosivesContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExplosivesAddToolStripMenuItem, Me.ExplosivesExportToolStripMenuItem, Me.CloneToolStripMenuItem1, Me.ToolStripMenuItem5, Me.ExplosivesDeleteToolStripMenuItem})
        Me.ExplosivesContextMenuStrip.Name = "ExplosivesContextMenuStrip"
        resources.ApplyResources(Me.ExplosivesContextMenuStrip, "ExplosivesContextMenuStrip")
        '
        'ExplosivesAddToolStripMenuItem
        '
        Me.ExplosivesAddToolStripMenuItem.Name = "ExplosivesAddToolStripMenuItem"
        resources.ApplyResources(Me.ExplosivesAddToolStripMenuItem, "ExplosivesAddToolStripMenuItem")
        '
        'ExplosivesExportToolStripMenuItem
        '
        Me.ExplosivesExportToolStripMenuItem.Name = "ExplosivesExportToolStripMenuItem"
        resources.ApplyResources(Me.ExplosivesExportToolStripMenuItem, "ExplosivesExportToolStripMenuItem")
        '
        'CloneToolStripMenuItem1
        '
        Me.CloneToolStripMenuItem1.Name = "CloneToolStripMenuItem1"
        resources.ApplyResources(Me.CloneToolStripMenuItem1, "CloneToolStripMenuItem1")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'ExplosivesDeleteToolStripMenuItem
        '
        Me.ExplosivesDeleteToolStripMenuItem.Name = "ExplosivesDeleteToolStripMenuItem"
        resources.ApplyResources(Me.ExplosivesDeleteToolStripMenuItem, "ExplosivesDeleteToolStripMenuItem")
        '
        'SuppliersContextMenuStrip
        '
        Me.SuppliersContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SuppliersAddToolStripMenuItem, Me.SuppliersExportToolStripMenuItem, Me.ToolStripMenuItem4, Me.SuppliersDeleteToolStripMenuItem})
        Me.SuppliersContextMenuStrip.Name = "SuppliersContextMenuStrip"
        resources.ApplyResources(Me.SuppliersContextMenuStrip, "SuppliersContextMenuStrip")
        '
        'SuppliersAddToolStripMenuItem
        '
        Me.SuppliersAddToolStripMenuItem.Name = "SuppliersAddToolStripMenuItem"
        resources.ApplyResources(Me.SuppliersAddToolStripMenuItem, "SuppliersAddToolStripMenuItem")
        '
        'SuppliersExportToolStripMenuItem
        '
        Me.SuppliersExportToolStripMenuItem.Name = "SuppliersExportToolStripMenuItem"
        resources.ApplyResources(Me.SuppliersExportToolStripMenuItem, "SuppliersExportToolStripMenuItem")
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'SuppliersDeleteToolStripMenuItem
        '
        Me.SuppliersDeleteToolStripMenuItem.Name = "SuppliersDeleteToolStripMenuItem"
        resources.ApplyResources(Me.SuppliersDeleteToolStripMenuItem, "SuppliersDeleteToolStripMenuItem")
        '
        'MinesContextMenuStrip
        '
        Me.MinesContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MinesAddToolStripMenuItem, Me.MinesExportToolStripMenuItem, Me.ToolStripMenuItem3, Me.MinesDeleteToolStripMenuItem})
        Me.MinesContextMenuStrip.Name = "MinesContextMenuStrip"
        resources.ApplyResources(Me.MinesContextMenuStrip, "MinesContextMenuStrip")
        '
        'MinesAddToolStripMenuItem
        '
        Me.MinesAddToolStripMenuItem.Name = "MinesAddToolStripMenuItem"
        resources.ApplyResources(Me.MinesAddToolStripMenuItem, "MinesAddToolStripMenuItem")
        '
        'MinesExportToolStripMenuItem
        '
        Me.MinesExportToolStripMenuItem.Name = "MinesExportToolStripMenuItem"
        resources.ApplyResources(Me.MinesExportToolStripMenuItem, "MinesExportToolStripMenuItem")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'MinesDeleteToolStripMenuItem
        '
        Me.MinesDeleteToolStripMenuItem.Name = "MinesDeleteToolStripMenuItem"
        resources.ApplyResources(Me.MinesDeleteToolStripMenuItem, "MinesDeleteToolStripMenuItem")
        '
        'ButtonItem2
        '
        Me.ButtonItem2.Image = Global.Aegis.My.Resources.Resources.export_to_csv_32x32
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem2.SubItemsExpandWidth = 14
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Image = Global.Aegis.My.Resources.Resources.import_from_csv_32x32
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.SubItemsExpandWidth = 14
        '
        'ExportAllMinesMenuItem
        '
        Me.ExportAllMinesMenuItem.Name = "ExportAllMinesMenuItem"
        resources.ApplyResources(Me.ExportAllMinesMenuItem, "ExportAllMinesMenuItem")
        '
        'ExportAllSuppliersMenuItem
        '
        Me.ExportAllSuppliersMenuItem.Name = "ExportAllSuppliersMenuItem"
        resources.ApplyResources(Me.ExportAllSuppliersMenuItem, "ExportAllSuppliersMenuItem")
        '
        'ExportAllExplosivesMenuItem
        '
        Me.ExportAllExplosivesMenuItem.Name = "ExportAllExplosivesMenuItem"
        resources.ApplyResources(Me.ExportAllExplosivesMenuItem, "ExportAllExplosivesMenuItem")
        '
        'ExportAllPrimersMenuItem
        '
        Me.ExportAllPrimersMenuItem.Name = "ExportAllPrimersMenuItem"
        resources.ApplyResources(Me.ExportAllPrimersMenuItem, "ExportAllPrimersMenuItem")
        '
        'ExportAllDetonatorsMenuItem
        '
        Me.ExportAllDetonatorsMenuItem.Name = "ExportAllDetonatorsMenuItem"
        resources.ApplyResources(Me.ExportAllDetonatorsMenuItem, "ExportAllDetonatorsMenuItem")
        '
        'ExportAllRocksMenuItem
        '
        Me.ExportAllRocksMenuItem.Name = "ExportAllRocksMenuItem"
        resources.ApplyResources(Me.ExportAllRocksMenuItem, "ExportAllRocksMenuItem")
        '
        'ExportAllDrillRigsMenuItem
        '
        Me.ExportAllDrillRigsMenuItem.Name = "ExportAllDrillRigsMenuItem"
        resources.ApplyResources(Me.ExportAllDrillRigsMenuItem, "ExportAllDrillRigsMenuItem")
        '
        'ExportAllRotationConventionsMenuItem
        '
        Me.ExportAllRotationConventionsMenuItem.Name = "ExportAllRotationConventionsMenuItem"
        resources.ApplyResources(Me.ExportAllRotationConventionsMenuItem, "ExportAllRotationConventionsMenuItem")
        '
        'ExportAllDumpConventionsMenuItem
        '
        Me.ExportAllDumpConventionsMenuItem.Name = "ExportAllDumpConventionsMenuItem"
        resources.ApplyResources(Me.ExportAllDumpConventionsMenuItem, "ExportAllDumpConventionsMenuItem")
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'btn_close_all
        '
        Me.btn_close_all.BeginGroup = True
        Me.btn_close_all.Enabled = False
        Me.btn_close_all.Image = Global.Aegis.My.Resources.Resources.sheets_close_all_32x32
        Me.btn_close_all.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_close_all.Name = "btn_close_all"
        Me.btn_close_all.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.btn_close_all, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_close_all.Tooltip"), resources.GetString("btn_close_all.TooltipHeader"), resources.GetString("btn_close_all.TooltipBody"), Global.Aegis.My.Resources.Resources.sheets_close_all_32x32, CType(resources.GetObject("btn_close_all.TooltipImage"), System.Drawing.Image), CType(resources.GetObject("btn_close_all.TooltipColor"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_close_all, "btn_close_all")
        '
        'btn_close_window
        '
        Me.btn_close_window.Image = Global.Aegis.My.Resources.Resources.close_window_32x32
        Me.btn_close_window.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_close_window.Name = "btn_close_window"
        Me.btn_close_window.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.btn_close_window, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_close_window.Tooltip"), resources.GetString("btn_close_window.TooltipHeader"), resources.GetString("btn_close_window.TooltipBody"), Global.Aegis.My.Resources.Resources.close_window_32x32, CType(resources.GetObject("btn_close_window.TooltipImage"), System.Drawing.Image), CType(resources.GetObject("btn_close_window.TooltipColor"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_close_window, "btn_close_window")
        '
        'ImportButton
        '
        Me.ImportButton.Image = Global.Aegis.My.Resources.Resources.folder_open_import_32x32
        Me.ImportButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ImportButton.Name = "ImportButton"
        Me.ImportButton.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.ImportButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ImportButton.Tooltip"), resources.GetString("ImportButton.TooltipHeader"), resources.GetString("ImportButton.TooltipBody"), Global.Aegis.My.Resources.Resources.folder_open_import_32x32, CType(resources.GetObject("ImportButton.TooltipImage"), System.Drawing.Image), CType(resources.GetObject("ImportButton.TooltipColor"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.ImportButton, "ImportButton")
        '
        'ExportButton
        '
        Me.ExportButton.Enabled = False
        Me.ExportButton.Image = Global.Aegis.My.Resources.Resources.folder_open_export_32x32
        Me.ExportButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ExportAllMinesMenuItem, Me.ExportAllSuppliersMenuItem, Me.ExportAllExplosivesMenuItem, Me.ExportAllPrimersMenuItem, Me.ExportAllDetonatorsMenuItem, Me.ExportAllRocksMenuItem, Me.ExportAllDrillRigsMenuItem, Me.ExportAllRotationConventionsMenuItem, Me.ExportAllDumpConventionsMenuItem})
        Me.ExportButton.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.ExportButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ExportButton.Tooltip"), resources.GetString("ExportButton.TooltipHeader"), resources.GetString("ExportButton.TooltipBody"), Global.Aegis.My.Resources.Resources.folder_open_export_32x32, CType(resources.GetObject("ExportButton.TooltipImage"), System.Drawing.Image), CType(resources.GetObject("ExportButton.TooltipColor"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.ExportButton, "ExportButton")
        '
        'SaveButton
        '
        Me.SaveButton.BeginGroup = True
        Me.SaveButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.SaveButton.Image = Global.Aegis.My.Resources.Resources.save_32x32
        Me.SaveButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.SaveButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("SaveButton.Tooltip"), resources.GetString("SaveButton.TooltipHeader"), resources.GetString("SaveButton.TooltipBody"), Global.Aegis.My.Resources.Resources.save_32x32, CType(resources.GetObject("SaveButton.TooltipImage"), System.Drawing.Image), CType(resources.GetObject("SaveButton.TooltipColor"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.SaveButton, "SaveButton")
        '
        'btn_help
        '
        Me.btn_help.Image = Global.Aegis.My.Resources.Resources.help_32x32
        Me.btn_help.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_help.Name = "btn_help"
        Me.btn_help.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.btn_help, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_help.Tooltip"), resources.GetString("btn_help.TooltipHeader"), resources.GetString("btn_help.TooltipBody"), Global.Aegis.My.Resources.Resources.help_32x32, CType(resources.GetObject("btn_help.TooltipImage"), System.Drawing.Image), CType(resources.GetObject("btn_help.TooltipColor"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_help, "btn_help")
        '
        'PrintPreviewMenuItem
        '
        Me.PrintPreviewMenuItem.Name = "PrintPreviewMenuItem"
        resources.ApplyResources(Me.PrintPreviewMenuItem, "PrintPreviewMenuItem")
        '
        'CopyToClipboardMenuItem
        '
        Me.CopyToClipboardMenuItem.Name = "CopyToClipboardMenuItem"
        resources.ApplyResources(Me.CopyToClipboardMenuItem, "CopyToClipboardMenuItem")
        '
        'MinesNavigationPane
        '
        Me.MinesNavigationPane.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.MinesNavigationPane.Controls.Add(Me.MinesNPGridControl)
        Me.MinesNavigationPane.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.MinesNavigationPane, "MinesNavigationPane")
        Me.MinesNavigationPane.Name = "MinesNavigationPane"
        Me.MinesNavigationPane.ParentItem = Me.MinesNavigationButton
        Me.MinesNavigationPane.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.MinesNavigationPane.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.MinesNavigationPane.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.MinesNavigationPane.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.MinesNavigationPane.Style.GradientAngle = 90
        '
        'MinesNPGridControl
        '
        Me.MinesNPGridControl.AllowEdit = True
        Me.MinesNPGridControl.AllowMultipleSelection = True
        Me.MinesNPGridControl.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.SortAndReorder
        Me.MinesNPGridControl.ContextMenuStrip = Me.MinesContextMenuStrip
        Me.MinesNPGridControl.DataSource = Nothing
        Me.MinesNPGridControl.DefaultRowHeight = 0
        Me.MinesNPGridControl.DisplayBaseUnits = False
        resources.ApplyResources(Me.MinesNPGridControl, "MinesNPGridControl")
        Me.MinesNPGridControl.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.VerticalOnly
        Me.MinesNPGridControl.GridTitle = Nothing
        Me.MinesNPGridControl.HScrollOffset = 0
        Me.MinesNPGridControl.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.MinesNPGridControl.Name = "MinesNPGridControl"
        Me.MinesNPGridControl.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.MinesNPGridControl.ShowCheckBoxes = False
        Me.MinesNPGridControl.ShowColumnHeaders = True
        Me.MinesNPGridControl.ShowRowHeaders = False
        Me.MinesNPGridControl.VScrollOffset = 0
        '
        'MinesNavigationButton
        '
        Me.MinesNavigationButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.MinesNavigationButton.Image = Global.Aegis.My.Resources.Resources.mine_database_48x48
        Me.MinesNavigationButton.Name = "MinesNavigationButton"
        Me.MinesNavigationButton.OptionGroup = "navBar"
        resources.ApplyResources(Me.MinesNavigationButton, "MinesNavigationButton")
        '
        'DockSite9
        '
        Me.DockSite9.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        resources.ApplyResources(Me.DockSite9, "DockSite9")
        Me.DockSite9.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer()
        Me.DockSite9.Name = "DockSite9"
        Me.DockSite9.TabStop = False
        '
        'DockSite2
        '
        Me.DockSite2.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        resources.ApplyResources(Me.DockSite2, "DockSite2")
        Me.DockSite2.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer()
        Me.DockSite2.Name = "DockSite2"
        Me.DockSite2.TabStop = False
        '
        'DockSite1
        '
        Me.DockSite1.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        resources.ApplyResources(Me.DockSite1, "DockSite1")
        Me.DockSite1.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer()
        Me.DockSite1.Name = "DockSite1"
        Me.DockSite1.TabStop = False
        '
        'SideBar1
        '
        Me.SideBar1.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.SideBar1.BorderStyle = DevComponents.DotNetBar.eBorderType.None
        Me.SideBar1.Controls.Add(Me.MainNavigationBar)
        resources.ApplyResources(Me.SideBar1, "SideBar1")
        Me.SideBar1.ExpandedPanel = Nothing
        Me.SideBar1.Name = "SideBar1"
        Me.SideBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'MainNavigationBar
        '
        resources.ApplyResources(Me.MainNavigationBar, "MainNavigationBar")
        Me.MainNavigationBar.Controls.Add(Me.ExplosivesNavigationPane)
        Me.MainNavigationBar.Controls.Add(Me.MinesNavigationPane)
        Me.MainNavigationBar.Controls.Add(Me.DrillRigsNavigationPane)
        Me.MainNavigationBar.Controls.Add(Me.RocksNavigationPane)
        Me.MainNavigationBar.Controls.Add(Me.DetonatorsNavigationPane)
        Me.MainNavigationBar.Controls.Add(Me.PrimersNavigationPane)
        Me.MainNavigationBar.ItemPaddingBottom = 2
        Me.MainNavigationBar.ItemPaddingTop = 2
        Me.MainNavigationBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.MinesNavigationButton, Me.DrillRigsNavigationButton, Me.RocksNavigationButton, Me.ExplosivesNavigationButton, Me.PrimersNavigationButton, Me.DetonatorsNavigationButton})
        Me.MainNavigationBar.Name = "MainNavigationBar"
        Me.MainNavigationBar.NavigationBarHeight = 386
        Me.MainNavigationBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'MainNavigationBar.TitlePanel
        '
        Me.MainNavigationBar.TitlePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.MainNavigationBar.TitlePanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.MainNavigationBar.TitlePanel.Dock = CType(resources.GetObject("MainNavigationBar.TitlePanel.Dock"), System.Windows.Forms.DockStyle)
        Me.MainNavigationBar.TitlePanel.Font = CType(resources.GetObject("MainNavigationBar.TitlePanel.Font"), System.Drawing.Font)
        Me.MainNavigationBar.TitlePanel.Location = CType(resources.GetObject("MainNavigationBar.TitlePanel.Location"), System.Drawing.Point)
        Me.MainNavigationBar.TitlePanel.Name = "MainNavigationBar.TitlePanel"
        Me.MainNavigationBar.TitlePanel.Size = CType(resources.GetObject("MainNavigationBar.TitlePanel.Size"), System.Drawing.Size)
        Me.MainNavigationBar.TitlePanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.MainNavigationBar.TitlePanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.MainNavigationBar.TitlePanel.Style.Border = DevComponents.DotNetBar.eBorderType.RaisedInner
        Me.MainNavigationBar.TitlePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.MainNavigationBar.TitlePanel.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.MainNavigationBar.TitlePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.MainNavigationBar.TitlePanel.Style.GradientAngle = 90
        Me.MainNavigationBar.TitlePanel.Style.MarginLeft = 4
        Me.MainNavigationBar.TitlePanel.TabIndex = CType(resources.GetObject("MainNavigationBar.TitlePanel.TabIndex"), Integer)
        Me.MainNavigationBar.TitlePanel.Text = resources.GetString("MainNavigationBar.TitlePanel.Text")
        '
        'ExplosivesNavigationPane
        '
        Me.ExplosivesNavigationPane.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ExplosivesNavigationPane.Controls.Add(Me.ExplosivesNPGridControl)
        Me.ExplosivesNavigationPane.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.ExplosivesNavigationPane, "ExplosivesNavigationPane")
        Me.ExplosivesNavigationPane.Name = "ExplosivesNavigationPane"
        Me.ExplosivesNavigationPane.ParentItem = Me.ExplosivesNavigationButton
        Me.ExplosivesNavigationPane.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ExplosivesNavigationPane.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExplosivesNavigationPane.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExplosivesNavigationPane.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ExplosivesNavigationPane.Style.GradientAngle = 90
        '
        'ExplosivesNPGridControl
        '
        Me.ExplosivesNPGridControl.AllowEdit = True
        Me.ExplosivesNPGridControl.AllowMultipleSelection = True
        Me.ExplosivesNPGridControl.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.SortAndReorder
        Me.ExplosivesNPGridControl.ContextMenuStrip = Me.ExplosivesContextMenuStrip
        Me.ExplosivesNPGridControl.DataSource = Nothing
        Me.ExplosivesNPGridControl.DefaultRowHeight = 0
        Me.ExplosivesNPGridControl.DisplayBaseUnits = False
        resources.ApplyResources(Me.ExplosivesNPGridControl, "ExplosivesNPGridControl")
        Me.ExplosivesNPGridControl.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.VerticalOnly
        Me.ExplosivesNPGridControl.GridTitle = Nothing
        Me.ExplosivesNPGridControl.HScrollOffset = 0
        Me.ExplosivesNPGridControl.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.ExplosivesNPGridControl.Name = "ExplosivesNPGridControl"
        Me.ExplosivesNPGridControl.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.ExplosivesNPGridControl.ShowCheckBoxes = False
        Me.ExplosivesNPGridControl.ShowColumnHeaders = True
        Me.ExplosivesNPGridControl.ShowRowHeaders = False
        Me.ExplosivesNPGridControl.VScrollOffset = 0
        '
        'ExplosivesNavigationButton
        '
        Me.ExplosivesNavigationButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ExplosivesNavigationButton.Checked = True
        Me.ExplosivesNavigationButton.Image = Global.Aegis.My.Resources.Resources.explosive_database_48x48
        Me.ExplosivesNavigationButton.Name = "ExplosivesNavigationButton"
        Me.ExplosivesNavigationButton.OptionGroup = "navBar"
        resources.ApplyResources(Me.ExplosivesNavigationButton, "ExplosivesNavigationButton")
        '
        'DrillRigsNavigationPane
        '
        Me.DrillRigsNavigationPane.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.DrillRigsNavigationPane.Controls.Add(Me.DrillRigsNPGridControl)
        Me.DrillRigsNavigationPane.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.DrillRigsNavigationPane, "DrillRigsNavigationPane")
        Me.DrillRigsNavigationPane.Name = "DrillRigsNavigationPane"
        Me.DrillRigsNavigationPane.ParentItem = Me.DrillRigsNavigationButton
        Me.DrillRigsNavigationPane.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.DrillRigsNavigationPane.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.DrillRigsNavigationPane.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.DrillRigsNavigationPane.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.DrillRigsNavigationPane.Style.GradientAngle = 90
        '
        'DrillRigsNPGridControl
        '
        Me.DrillRigsNPGridControl.AllowEdit = True
        Me.DrillRigsNPGridControl.AllowMultipleSelection = True
        Me.DrillRigsNPGridControl.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.SortAndReorder
        Me.DrillRigsNPGridControl.ContextMenuStrip = Me.DrillRigsContextMenuStrip
        Me.DrillRigsNPGridControl.DataSource = Nothing
        Me.DrillRigsNPGridControl.DefaultRowHeight = 0
        Me.DrillRigsNPGridControl.DisplayBaseUnits = False
        resources.ApplyResources(Me.DrillRigsNPGridControl, "DrillRigsNPGridControl")
        Me.DrillRigsNPGridControl.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.VerticalOnly
        Me.DrillRigsNPGridControl.GridTitle = Nothing
        Me.DrillRigsNPGridControl.HScrollOffset = 0
        Me.DrillRigsNPGridControl.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.DrillRigsNPGridControl.Name = "DrillRigsNPGridControl"
        Me.DrillRigsNPGridControl.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.DrillRigsNPGridControl.ShowCheckBoxes = False
        Me.DrillRigsNPGridControl.ShowColumnHeaders = True
        Me.DrillRigsNPGridControl.ShowRowHeaders = False
        Me.DrillRigsNPGridControl.VScrollOffset = 0
        '
        'DrillRigsNavigationButton
        '
        Me.DrillRigsNavigationButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DrillRigsNavigationButton.Image = Global.Aegis.My.Resources.Resources.drill_database_48x48
        Me.DrillRigsNavigationButton.Name = "DrillRigsNavigationButton"
        Me.DrillRigsNavigationButton.OptionGroup = "navBar"
        resources.ApplyResources(Me.DrillRigsNavigationButton, "DrillRigsNavigationButton")
        '
        'RocksNavigationPane
        '
        Me.RocksNavigationPane.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RocksNavigationPane.Controls.Add(Me.RocksNPGridControl)
        Me.RocksNavigationPane.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.RocksNavigationPane, "RocksNavigationPane")
        Me.RocksNavigationPane.Name = "RocksNavigationPane"
        Me.RocksNavigationPane.ParentItem = Me.RocksNavigationButton
        Me.RocksNavigationPane.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.RocksNavigationPane.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.RocksNavigationPane.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.RocksNavigationPane.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.RocksNavigationPane.Style.GradientAngle = 90
        '
        'RocksNPGridControl
        '
        Me.RocksNPGridControl.AllowEdit = True
        Me.RocksNPGridControl.AllowMultipleSelection = True
        Me.RocksNPGridControl.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.SortAndReorder
        Me.RocksNPGridControl.ContextMenuStrip = Me.RocksContextMenuStrip
        Me.RocksNPGridControl.DataSource = Nothing
        Me.RocksNPGridControl.DefaultRowHeight = 0
        Me.RocksNPGridControl.DisplayBaseUnits = False
        resources.ApplyResources(Me.RocksNPGridControl, "RocksNPGridControl")
        Me.RocksNPGridControl.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.VerticalOnly
        Me.RocksNPGridControl.GridTitle = Nothing
        Me.RocksNPGridControl.HScrollOffset = 0
        Me.RocksNPGridControl.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.RocksNPGridControl.Name = "RocksNPGridControl"
        Me.RocksNPGridControl.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.RocksNPGridControl.ShowCheckBoxes = False
        Me.RocksNPGridControl.ShowColumnHeaders = True
        Me.RocksNPGridControl.ShowRowHeaders = False
        Me.RocksNPGridControl.VScrollOffset = 0
        '
        'RocksNavigationButton
        '
        Me.RocksNavigationButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.RocksNavigationButton.Image = Global.Aegis.My.Resources.Resources.rock_database_48x48
        Me.RocksNavigationButton.Name = "RocksNavigationButton"
        Me.RocksNavigationButton.OptionGroup = "navBar"
        resources.ApplyResources(Me.RocksNavigationButton, "RocksNavigationButton")
        '
        'DetonatorsNavigationPane
        '
        Me.DetonatorsNavigationPane.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.DetonatorsNavigationPane.Controls.Add(Me.DetonatorsNPGridControl)
        Me.DetonatorsNavigationPane.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.DetonatorsNavigationPane, "DetonatorsNavigationPane")
        Me.DetonatorsNavigationPane.Name = "DetonatorsNavigationPane"
        Me.DetonatorsNavigationPane.ParentItem = Me.DetonatorsNavigationButton
        Me.DetonatorsNavigationPane.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.DetonatorsNavigationPane.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.DetonatorsNavigationPane.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.DetonatorsNavigationPane.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.DetonatorsNavigationPane.Style.GradientAngle = 90
        '
        'DetonatorsNPGridControl
        '
        Me.DetonatorsNPGridControl.AllowEdit = True
        Me.DetonatorsNPGridControl.AllowMultipleSelection = True
        Me.DetonatorsNPGridControl.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.SortAndReorder
        Me.DetonatorsNPGridControl.ContextMenuStrip = Me.DetonatorsContextMenuStrip
        Me.DetonatorsNPGridControl.DataSource = Nothing
        Me.DetonatorsNPGridControl.DefaultRowHeight = 0
        Me.DetonatorsNPGridControl.DisplayBaseUnits = False
        resources.ApplyResources(Me.DetonatorsNPGridControl, "DetonatorsNPGridControl")
        Me.DetonatorsNPGridControl.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.VerticalOnly
        Me.DetonatorsNPGridControl.GridTitle = Nothing
        Me.DetonatorsNPGridControl.HScrollOffset = 0
        Me.DetonatorsNPGridControl.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.DetonatorsNPGridControl.Name = "DetonatorsNPGridControl"
        Me.DetonatorsNPGridControl.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.DetonatorsNPGridControl.ShowCheckBoxes = False
        Me.DetonatorsNPGridControl.ShowColumnHeaders = True
        Me.DetonatorsNPGridControl.ShowRowHeaders = False
        Me.DetonatorsNPGridControl.VScrollOffset = 0
        '
        'DetonatorsNavigationButton
        '
        Me.DetonatorsNavigationButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.DetonatorsNavigationButton.Image = Global.Aegis.My.Resources.Resources.detonator_database_48x48
        Me.DetonatorsNavigationButton.Name = "DetonatorsNavigationButton"
        Me.DetonatorsNavigationButton.OptionGroup = "navBar"
        resources.ApplyResources(Me.DetonatorsNavigationButton, "DetonatorsNavigationButton")
        '
        'PrimersNavigationPane
        '
        Me.PrimersNavigationPane.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PrimersNavigationPane.Controls.Add(Me.PrimersNPGridControl)
        Me.PrimersNavigationPane.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PrimersNavigationPane, "PrimersNavigationPane")
        Me.PrimersNavigationPane.Name = "PrimersNavigationPane"
        Me.PrimersNavigationPane.ParentItem = Me.PrimersNavigationButton
        Me.PrimersNavigationPane.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PrimersNavigationPane.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PrimersNavigationPane.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PrimersNavigationPane.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PrimersNavigationPane.Style.GradientAngle = 90
        '
        'PrimersNPGridControl
        '
        Me.PrimersNPGridControl.AllowEdit = True
        Me.PrimersNPGridControl.AllowMultipleSelection = True
        Me.PrimersNPGridControl.ColumnHeaderClickBehaviour = DevComponents.DotNetBar.SuperGrid.ColumnHeaderClickBehavior.SortAndReorder
        Me.PrimersNPGridControl.ContextMenuStrip = Me.PrimersContextMenuStrip
        Me.PrimersNPGridControl.DataSource = Nothing
        Me.PrimersNPGridControl.DefaultRowHeight = 0
        Me.PrimersNPGridControl.DisplayBaseUnits = False
        resources.ApplyResources(Me.PrimersNPGridControl, "PrimersNPGridControl")
        Me.PrimersNPGridControl.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.VerticalOnly
        Me.PrimersNPGridControl.GridTitle = Nothing
        Me.PrimersNPGridControl.HScrollOffset = 0
        Me.PrimersNPGridControl.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.PrimersNPGridControl.Name = "PrimersNPGridControl"
        Me.PrimersNPGridControl.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.PrimersNPGridControl.ShowCheckBoxes = False
        Me.PrimersNPGridControl.ShowColumnHeaders = True
        Me.PrimersNPGridControl.ShowRowHeaders = False
        Me.PrimersNPGridControl.VScrollOffset = 0
        '
        'PrimersNavigationButton
        '
        Me.PrimersNavigationButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.PrimersNavigationButton.Image = Global.Aegis.My.Resources.Resources.primers_48x48
        Me.PrimersNavigationButton.Name = "PrimersNavigationButton"
        Me.PrimersNavigationButton.OptionGroup = "navBar"
        resources.ApplyResources(Me.PrimersNavigationButton, "PrimersNavigationButton")
        '
        'MainStatusStrip
        '
        resources.ApplyResources(Me.MainStatusStrip, "MainStatusStrip")
        Me.MainStatusStrip.Name = "MainStatusStrip"
        '
        'RibbonClientPanel1
        '
        Me.RibbonClientPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.RibbonClientPanel1.Controls.Add(Me.RibbonPanel1)
        resources.ApplyResources(Me.RibbonClientPanel1, "RibbonClientPanel1")
        Me.RibbonClientPanel1.Name = "RibbonClientPanel1"
        Me.RibbonClientPanel1.Style.Class = ""
        Me.RibbonClientPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonClientPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonPanel1
        '
        Me.RibbonPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonPanel1.Controls.Add(Me.rb_close)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar4)
        resources.ApplyResources(Me.RibbonPanel1, "RibbonPanel1")
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'rb_close
        '
        Me.rb_close.AutoOverflowEnabled = True
        '
        '
        '
        Me.rb_close.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.rb_close.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rb_close.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rb_close, "rb_close")
        Me.rb_close.DragDropSupport = True
        Me.rb_close.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_help, Me.btn_close_all, Me.btn_close_window})
        Me.rb_close.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.rb_close.Name = "rb_close"
        Me.rb_close.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rb_close.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rb_close.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonBar4
        '
        Me.RibbonBar4.AutoOverflowEnabled = False
        '
        '
        '
        Me.RibbonBar4.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar4, "RibbonBar4")
        Me.RibbonBar4.DragDropSupport = True
        Me.RibbonBar4.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ImportButton, Me.ExportButton, Me.SaveButton, Me.PrintButton})
        Me.RibbonBar4.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.RibbonBar4.Name = "RibbonBar4"
        Me.RibbonBar4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar4.TabStop = False
        Me.RibbonBar4.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar4.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'PrintButton
        '
        Me.PrintButton.Image = Global.Aegis.My.Resources.Resources.print_32x32
        Me.PrintButton.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PrintPreviewMenuItem, Me.CopyToClipboardMenuItem})
        Me.PrintButton.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.PrintButton, "PrintButton")
        '
        'DockSite3
        '
        Me.DockSite3.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        resources.ApplyResources(Me.DockSite3, "DockSite3")
        Me.DockSite3.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer()
        Me.DockSite3.Name = "DockSite3"
        Me.DockSite3.TabStop = False
        '
        'DockSite4
        '
        Me.DockSite4.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        resources.ApplyResources(Me.DockSite4, "DockSite4")
        Me.DockSite4.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer()
        Me.DockSite4.Name = "DockSite4"
        Me.DockSite4.TabStop = False
        '
        'DockSite5
        '
        Me.DockSite5.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        resources.ApplyResources(Me.DockSite5, "DockSite5")
        Me.DockSite5.Name = "DockSite5"
        Me.DockSite5.TabStop = False
        '
        'DockSite6
        '
        Me.DockSite6.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        resources.ApplyResources(Me.DockSite6, "DockSite6")
        Me.DockSite6.Name = "DockSite6"
        Me.DockSite6.TabStop = False
        '
        'DockSite7
        '
        Me.DockSite7.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        resources.ApplyResources(Me.DockSite7, "DockSite7")
        Me.DockSite7.Name = "DockSite7"
        Me.DockSite7.TabStop = False
        '
        'DockSite8
        '
        Me.DockSite8.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        resources.ApplyResources(Me.DockSite8, "DockSite8")
        Me.DockSite8.Name = "DockSite8"
        Me.DockSite8.TabStop = False
        '
        'DotNetBarManager1
        '
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.F1)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlC)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlA)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlV)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlX)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlZ)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlY)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Del)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Ins)
        Me.DotNetBarManager1.BottomDockSite = Me.DockSite4
        Me.DotNetBarManager1.ColorScheme.DockSiteBackColor = System.Drawing.SystemColors.Control
        Me.DotNetBarManager1.ColorScheme.DockSiteBackColor2 = System.Drawing.SystemColors.Control
        Me.DotNetBarManager1.FillDockSite = Me.DockSite9
        Me.DotNetBarManager1.LeftDockSite = Nothing
        Me.DotNetBarManager1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.DotNetBarManager1.ParentForm = Me
        Me.DotNetBarManager1.RightDockSite = Me.DockSite2
        Me.DotNetBarManager1.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.DotNetBarManager1.ToolbarBottomDockSite = Me.DockSite8
        Me.DotNetBarManager1.ToolbarLeftDockSite = Me.DockSite5
        Me.DotNetBarManager1.ToolbarRightDockSite = Me.DockSite6
        Me.DotNetBarManager1.ToolbarTopDockSite = Me.DockSite7
        Me.DotNetBarManager1.TopDockSite = Me.DockSite3
        Me.DotNetBarManager1.UseGlobalColorScheme = True
        '
        'MainForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CausesValidation = False
        Me.Controls.Add(Me.DockSite9)
        Me.Controls.Add(Me.DockSite2)
        Me.Controls.Add(Me.DockSite1)
        Me.Controls.Add(Me.SideBar1)
        Me.Controls.Add(Me.MainStatusStrip)
        Me.Controls.Add(Me.RibbonClientPanel1)
        Me.Controls.Add(Me.DockSite3)
        Me.Controls.Add(Me.DockSite4)
        Me.Controls.Add(Me.DockSite5)
        Me.Controls.Add(Me.DockSite6)
        Me.Controls.Add(Me.DockSite7)
        Me.Controls.Add(Me.DockSite8)
        Me.IsMdiContainer = True
        Me.Name = "MainForm"
        Me.DrillRigsContextMenuStrip.ResumeLayout(False)
        Me.DetonatorsContextMenuStrip.ResumeLayout(False)
        Me.PrimersContextMenuStrip.ResumeLayout(False)
        Me.RocksContextMenuStrip.ResumeLayout(False)
        Me.ExplosivesContextMenuStrip.ResumeLayout(False)
        Me.SuppliersContextMenuStrip.ResumeLayout(False)
        Me.MinesContextMenuStrip.ResumeLayout(False)
        Me.MinesNavigationPane.ResumeLayout(False)
        Me.SideBar1.ResumeLayout(False)
        Me.SideBar1.PerformLayout()
        Me.MainNavigationBar.ResumeLayout(False)
        Me.ExplosivesNavigationPane.ResumeLayout(False)
        Me.DrillRigsNavigationPane.ResumeLayout(False)
        Me.RocksNavigationPane.ResumeLayout(False)
        Me.DetonatorsNavigationPane.ResumeLayout(False)
        Me.PrimersNavigationPane.ResumeLayout(False)
        Me.RibbonClientPanel1.ResumeLayout(False)
        Me.RibbonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Private WithEvents SideBar1 As DevComponents.DotNetBar.SideBar
    Private WithEvents DotNetBarManager1 As CalteNor.DockingManager
End Class
End Namespace
