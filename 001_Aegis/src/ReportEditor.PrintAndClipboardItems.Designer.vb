Partial Class ReportEditor
    Inherits ChildFormSuperClass

    Friend WithEvents btn_page_down As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_page_delete As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rc_printing As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_print_preview As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_print As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_print_orientation As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_print_orientation_portrait As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_print_orientation_landscape As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer4 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents cbo_print_select_printer As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents cbo_print_select_paper As DevComponents.DotNetBar.ComboBoxItem
    Friend WithEvents chb_print_interleave_pages As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents rc_clipboard As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_clipboard_paste As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_clipboard_paste_multiple As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer7 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_clipboard_cut As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_clipboard_copy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents rc_save As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_save As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_report_info As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_help As DevComponents.DotNetBar.ButtonItem
End Class
