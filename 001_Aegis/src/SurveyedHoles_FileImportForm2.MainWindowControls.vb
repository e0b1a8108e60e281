' Declares the WithEvents fields for the ribbon items, buttons, panels, splitters, tabs and check
' boxes of this form's main window, as part of a partial class. The class derives from
' ChildFormSuperClass and implements IParentForm and the property-change notification interface.
' Because every field is declared WithEvents, any part of the class can handle its events through
' Handles clauses.
Imports System.ComponentModel
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.SuperGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports calmeZo.Aegis.Base.RibbonForms
Imports calmeZo.Aegis.Base.RibbonForms.Commands
#Region "Main Window"
Partial Public Class SurveyedHoles_FileImportForm2
    Inherits ChildFormSuperClass
    Implements IParentForm, UUBase.Common.BindingList.INotifyPropertyChangedNotification
    Private WithEvents LabelItem6 As DevComponents.DotNetBar.LabelItem
    ''' <summary>
    ''' ControlContainerItem hosts an ordinary Windows Forms control inside a DotNetBar item layout.
    ''' Whatever control is assigned to it appears within the bar.
    ''' </summary>
    Private WithEvents ControlContainerToeError As DevComponents.DotNetBar.ControlContainerItem
    Private WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Private WithEvents LabelItem7 As DevComponents.DotNetBar.LabelItem
    Private WithEvents ControlContainerLengthError As DevComponents.DotNetBar.ControlContainerItem
    Private WithEvents RibbonBar2 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents ButtonPrint As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonSendToPrinter As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonCopyClipboard As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' The ButtonItem fields are bar items rather than standalone controls. They show only once
    ''' they are added to a bar or menu.
    ''' </summary>
    Private WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar
    Private WithEvents ButtonItem3 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItem21 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItem22 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItem23 As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ButtonItem24 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' Both are ButtonX controls. Because they are declared WithEvents, their Click events can be
    ''' wired declaratively.
    ''' </summary>
    Private WithEvents abortButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents okButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents OutterPanel As DevComponents.DotNetBar.PanelEx
    ''' <summary>
    ''' ExpandableSplitter lets the user collapse or expand the panel it is attached to.
    ''' </summary>
    Private WithEvents ExpandableSplitterMain As DevComponents.DotNetBar.ExpandableSplitter
    Private WithEvents LeftPanel As DevComponents.DotNetBar.PanelEx
    Private WithEvents ExpandableSplitter2 As DevComponents.DotNetBar.ExpandableSplitter
    ''' <summary>
    ''' Each SuperTabItem is normally paired with one SuperTabControlPanel, which holds that tab's
    ''' content.
    ''' </summary>
    Private WithEvents SuperTabControl1 As DevComponents.DotNetBar.SuperTabControl
    Private WithEvents SuperTabControlPanel2 As DevComponents.DotNetBar.SuperTabControlPanel
    Private WithEvents HoleLayout As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Private WithEvents CadView As DevComponents.DotNetBar.SuperTabItem
    Private WithEvents IredesControls As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents BtnResetDrillPivotHeight As DevComponents.DotNetBar.ButtonX
    ''' <summary>
    ''' Despite the Rdo prefix, these fields are declared as CheckBoxX rather than as radio buttons.
    ''' </summary>
    Private WithEvents Rdo_ReferenceLine As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents Rdo_DrillPivotHeight As DevComponents.DotNetBar.Controls.CheckBoxX
    Private WithEvents Btn_LockCoordinateType As DevComponents.DotNetBar.ButtonX
    Private WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
End Class
#End Region
