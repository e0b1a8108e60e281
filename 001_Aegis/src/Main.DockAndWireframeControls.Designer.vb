Imports DevComponents.DotNetBar.Layout
Imports DevComponents.DotNetBar.Rendering
Imports System.Drawing.Design
Imports System.ComponentModel
Imports DevComponents.Editors

Imports DevComponents.DotNetBar.ScrollBar
Imports UU_IO
Imports ProjectTree
Imports UU_CAD
Imports CalteNor
Imports calmeZo.UI.Controls
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports Microsoft.Win32
Imports IREDES

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm
    Implements IParentForm
    Implements INotifyPropertyChanged


#Region " Windows Form Designer generated code "

    Friend WithEvents DockSite7 As DevComponents.DotNetBar.DockSite
    Friend WithEvents DockSite8 As DevComponents.DotNetBar.DockSite
    Friend WithEvents SaveToDesktopMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SaveToMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SendtoMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DisplayBackupFolderMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents ProjectTreePanelDock As DevComponents.DotNetBar.PanelDockContainer
    Friend WithEvents ProjectDockableWindow As DevComponents.DotNetBar.DockContainerItem
    Friend WithEvents ProjectTreeControl As ProjectTree.ProjectTreeControl
    Friend WithEvents DockSite9 As DevComponents.DotNetBar.DockSite
    Friend WithEvents CadViewport As UU_CAD.CADViewportControl
    Friend WithEvents DockContainerItem1 As DevComponents.DotNetBar.DockContainerItem

    Friend WithEvents ToggleTransparencyButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExtrudeButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExtrudeAlongReferenceLineMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents VerticalPlaneExtrudeMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DeleteWireframesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents WireframeColorButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ApproximationButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents driftApproximationButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_voxelize As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MeshMergeButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MeshCloseButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MeshSplitButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MeshWeldButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ImportWireframesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ExportWireframesButton As DevComponents.DotNetBar.ButtonItem

#End Region

End Class
