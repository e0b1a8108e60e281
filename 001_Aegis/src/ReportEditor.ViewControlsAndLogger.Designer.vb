Imports System.ComponentModel

Imports Aegis.SQLite

Imports CircularProgressBar

Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Charts
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.SuperGrid

Imports calmeZo.Aegis.UI
Imports calmeZo.UI.Controls
Imports calmeZo.Utilities
Imports calmeZo.GlobalResources
Imports calmeZo.IO

Partial Public Class ReportEditor
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

#Region "Windows フォーム デザーナーで必要です。"

    Friend WithEvents mi_help_editor As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_help_items As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_close As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents lbl_cad_view_scale As DevComponents.DotNetBar.LabelItem
    Friend WithEvents chb_cad_view_automatic As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents ItemContainer8 As DevComponents.DotNetBar.ItemContainer

    Friend WithEvents slider_cad_view As DevComponents.DotNetBar.SliderItem
    Friend WithEvents ItemContainer9 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents slider_slot_view As DevComponents.DotNetBar.SliderItem

    Friend WithEvents lbl_ring_browser_index As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_next_page As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents slider_page_zoom As DevComponents.DotNetBar.SliderItem
    Friend WithEvents label_lines As DevComponents.DotNetBar.LabelItem

    Friend WithEvents mi_line_arrow As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents mi_line_double_arrow As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents btn_save_as As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
#End Region

#Region "ロガー"
    Private Shared s_log As Serilog.ILogger
    Private Shared ReadOnly Property Log As Serilog.ILogger
        Get
            If s_log Is Nothing Then
                s_log = calmeZo.Utilities.Logging.LogManager.GetLogger(Of ReportEditor)()
            End If
            Return s_log
        End Get
    End Property
#End Region

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

End Class
