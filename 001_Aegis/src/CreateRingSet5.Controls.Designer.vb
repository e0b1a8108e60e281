Partial Class CreateRingSet5
    Inherits ChildFormSuperClass
    Implements System.ComponentModel.INotifyPropertyChanged

    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents CurrentRotationConventionButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CurrentDumpConventionButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ViewButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DefaultView1Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DefaultView2Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DefaultView3Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DefaultView4Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents DefaultView5Button As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LaunchBuildLinesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents OffsetModeButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents BurdenTypeButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RestoreParametersButtonDotNetBar As Forms.Create_New_RingSet.RestoreRingSetParametersButton2
    Friend WithEvents mainTabControl As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents ringSetTabPanel As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents ringSetTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents addRingTabPanel As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents addRingTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents holesTabPanel As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents holesTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents chargesTabPanel As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents chargesTab As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents primersAndDetonatorsTabPanel As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents primersAndDetonatorsTab As DevComponents.DotNetBar.SuperTabItem

    Friend WithEvents RingSetParametersControl As Views.Controls.RingSetParametersControl
    Friend WithEvents HolesParametersControl As Views.Controls.HolesParametersControl
    Friend WithEvents ChargesParametersControl As Views.Controls.ChargesParametersControl
    Friend WithEvents PrimersAndDetonatorsControl As Views.Controls.PrimersAndDetonatorsControl
    Friend WithEvents backgroundPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents AddRingParametersControl As Views.Controls.AddRingParametersControl
    Friend WithEvents cancelCreateRingSetButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
End Class
