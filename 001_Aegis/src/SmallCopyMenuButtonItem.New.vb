Imports DevComponents.DotNetBar

Partial Public Class SmallCopyMenuButtonItem

    ''' <summary>The Copy menu with its Excel and CSV items and its rich tooltip (the properties and handlers read them).</summary>
    Public Sub New()
        MyBase.New()
        ' The two sub-items are created and given their images before being added, so SubItems
        ' holds both once the constructor ends.
        btn_copy_excel = New ButtonItem("btn_copy_excel", My.Resources.UI_Strings.str_Copy_to_Clipboard_Excel)
        btn_copy_excel.Image = My.Resources.clipboard_copy_tsv_16x16
        btn_copy_csv = New ButtonItem("btn_copy_csv", My.Resources.UI_Strings.str_Copy_to_Clipboard_CSV)
        btn_copy_csv.Image = My.Resources.clipboard_copy_csv_16x16
        SubItems.AddRange(New BaseItem() {btn_copy_excel, btn_copy_csv})
        Name = "btn_copy"
        Text = My.Resources.UI_Strings.str_Copy
        Image = My.Resources.clipboard_copy
        SuperTooltip = New SuperTooltip
        ' Sets the backing field directly, after the tooltip object exists.
        _UseSuperTooltip = True
        ' Registers this item with its own tooltip: header and body text, the 32-pixel image, no
        ' footer text or footer image, grey colour.
        SuperTooltip.SetSuperTooltip(Me, New SuperTooltipInfo(My.Resources.UI_Strings.str_Copy, "", My.Resources.UI_Strings.str_Allows_the_user_to_copy_all_of_the_input, My.Resources.clipboard_copy_32x32, Nothing, eTooltipColor.Gray))
    End Sub

End Class
