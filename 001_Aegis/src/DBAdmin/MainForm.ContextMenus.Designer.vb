Namespace DBAdmin
Partial Class MainForm
    Inherits ChildFormSuperClass

    Friend WithEvents MainStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents RocksContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RocksAddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RocksExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RocksDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExplosivesContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExplosivesAddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExplosivesExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExplosivesDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SuppliersContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SuppliersAddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SuppliersExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SuppliersDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinesContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MinesAddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinesExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MinesDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrimersContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddPrimersMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportPrimerMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
