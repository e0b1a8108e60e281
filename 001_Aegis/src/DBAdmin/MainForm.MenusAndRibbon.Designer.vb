Namespace DBAdmin
Partial Class MainForm
    Inherits ChildFormSuperClass

    Friend WithEvents DeletePrimerMenuItem As ToolStripMenuItem
    Friend WithEvents DetonatorsContextMenuStrip As ContextMenuStrip
    Friend WithEvents DetonatorsAddToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DetonatorsExportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents DetonatorsDeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DrillRigsContextMenuStrip As ContextMenuStrip
    Friend WithEvents DrillRigsAddToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DrillRigsExportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents DrillRigsDeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CloneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CloneToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents DetonatorsCloneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrimersCloneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RocksCloneToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ButtonItem2 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents RibbonClientPanel1 As DevComponents.DotNetBar.Ribbon.RibbonClientPanel
    Private WithEvents RibbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonBar4 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ImportButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SaveButton As DevComponents.DotNetBar.ButtonItem
End Class
End Namespace
