<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangeDrillsAngularConvention
    Inherits Aegis.ChildFormSuperClass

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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChangeDrillsAngularConvention))
        Dim DoubleKeyPressEventHandler1 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler1 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler1 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler2 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler2 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler2 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler3 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer3 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler3 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler3 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler4 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer4 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler4 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler4 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler5 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer5 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler5 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler5 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler6 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer6 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler6 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler6 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler7 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer7 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler7 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler7 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler8 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer8 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler8 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler8 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler9 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer9 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler9 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler9 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler10 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer10 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler10 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler10 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler11 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer11 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler11 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler11 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler12 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer12 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler12 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler12 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler13 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer13 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler13 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler13 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler14 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer14 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler14 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler14 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler15 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer15 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler15 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler15 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler16 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer16 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler16 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler16 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler17 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer17 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler17 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler17 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler18 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer18 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler18 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler18 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler19 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer19 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler19 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler19 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler20 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer20 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler20 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler20 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler21 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer21 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler21 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler21 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler22 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer22 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler22 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler22 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler23 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer23 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler23 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler23 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler24 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer24 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler24 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler24 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler25 As CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer25 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler25 As CalteNor.Common.BindingComponents.DoublePasteEventHandler = New CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler25 As CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.abortButton = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.cbo_rotation_conventions = New Aegis.AngularConventionComboBox()
        Me.NotificationLabel1 = New Aegis.NotificationLabel()
        Me.GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.NorthEastAngleBox = New CalteNor.Common.Components.AngleEntryBoxes()
        Me.ValueTextBox = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.PrefixTextBox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.SuffixTextBox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox1 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox1 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox2 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox16 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox31 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox32 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox33 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox17 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox34 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NorthWestAngleBox = New CalteNor.Common.Components.AngleEntryBoxes()
        Me.object_6a9f8ac8_1b28_41fa_95e3_b739b8de0cd0 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.object_5522cc81_7526_45db_a605_23b15a263541 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.object_568346c1_030f_4aa3_a0ba_303920223e31 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox14 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox27 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox28 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox29 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox15 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox30 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.WestAngleBox = New CalteNor.Common.Components.AngleEntryBoxes()
        Me.object_391a4198_ebb6_46ad_a7d6_d6ee8efa6ede = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.object_c41c8f58_2ada_42d2_bc67_60fab0e7788e = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.object_3ca25632_4477_48de_9037_667a34c76932 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox12 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox23 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox24 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox25 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox13 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox26 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.SouthAngleBox = New CalteNor.Common.Components.AngleEntryBoxes()
        Me.object_164d88eb_16a7_4c1b_ad7f_e096bdc53008 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.object_11f8a5a9_0c6f_4bf8_b722_cf0fe99e6762 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.object_13334cbc_7203_4a9c_8ca2_fff58a5420e3 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox7 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox14 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox15 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox21 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox11 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox22 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.EastAngleBox = New CalteNor.Common.Components.AngleEntryBoxes()
        Me.object_9f66dfe1_3d59_4726_911e_c158ea816f22 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.object_20185fa6_9d01_4981_86f2_2557128b44ea = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox5 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox10 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox11 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox12 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox6 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox13 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.SouthEastAngleBox = New CalteNor.Common.Components.AngleEntryBoxes()
        Me.object_f090b887_4c13_4b6b_a257_4082d236a80f = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.object_f189969d_d330_414a_ba94_03f663a434aa = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.object_18e6cc43_4005_4fbe_a565_c325daa90213 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox3 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox6 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox7 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox8 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox4 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox9 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.SouthWestAngleBox = New CalteNor.Common.Components.AngleEntryBoxes()
        Me.object_9fe60b33_4dca_4ef8_9189_30b248cfe490 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.object_2a4b8440_a3f0_4d36_8975_f35937839584 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.object_0f60b7f0_5320_43e1_a0d0_b2cdaefb198d = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox2 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox3 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox4 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox5 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox8 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox16 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NorthAngleBox = New CalteNor.Common.Components.AngleEntryBoxes()
        Me.object_765891aa_fc16_4e78_83e1_323d94233017 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.object_00b78e56_30c5_43f2_8944_252ddbfbd753 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.object_24c6a721_5dfc_4788_ac5f_934ab11fb779 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.NumericTextBox9 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox17 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox18 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox19 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox10 = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox20 = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.DrillRigDumpPictureBox = New System.Windows.Forms.PictureBox()
        Me.DrillRigRotationPictureBox = New System.Windows.Forms.PictureBox()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel4.SuspendLayout()
        Me.NorthEastAngleBox.SuspendLayout()
        Me.NorthWestAngleBox.SuspendLayout()
        Me.WestAngleBox.SuspendLayout()
        Me.SouthAngleBox.SuspendLayout()
        Me.EastAngleBox.SuspendLayout()
        Me.SouthEastAngleBox.SuspendLayout()
        Me.SouthWestAngleBox.SuspendLayout()
        Me.NorthAngleBox.SuspendLayout()
        CType(Me.DrillRigDumpPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DrillRigRotationPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'okButton
        '
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.MagentaWithBackground
        Me.okButton.Name = "okButton"
        Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'abortButton
        '
        Me.abortButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.ColorTable = DevComponents.DotNetBar.eButtonColor.MagentaWithBackground
        Me.abortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abortButton.Name = "abortButton"
        Me.abortButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx1.Controls.Add(Me.cbo_rotation_conventions)
        Me.PanelEx1.Controls.Add(Me.NotificationLabel1)
        Me.PanelEx1.Controls.Add(Me.abortButton)
        Me.PanelEx1.Controls.Add(Me.okButton)
        Me.PanelEx1.Controls.Add(Me.GroupPanel4)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'cbo_rotation_conventions
        '
        Me.cbo_rotation_conventions.DisplayMember = "Text"
        Me.cbo_rotation_conventions.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_rotation_conventions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_rotation_conventions.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_rotation_conventions, "cbo_rotation_conventions")
        Me.cbo_rotation_conventions.Name = "cbo_rotation_conventions"
        Me.cbo_rotation_conventions.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'NotificationLabel1
        '
        Me.NotificationLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NotificationLabel1.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.NotificationLabel1.Image = Aegis.NotificationLabel.ImageType.Information
        Me.NotificationLabel1.ImageSizing = Aegis.NotificationLabel.ImageSize.Small
        Me.NotificationLabel1.ImageTextSpacing = 15
        resources.ApplyResources(Me.NotificationLabel1, "NotificationLabel1")
        Me.NotificationLabel1.Name = "NotificationLabel1"
        '
        'GroupPanel4
        '
        Me.GroupPanel4.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel4.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.GroupPanel4.Controls.Add(Me.NorthEastAngleBox)
        Me.GroupPanel4.Controls.Add(Me.NorthWestAngleBox)
        Me.GroupPanel4.Controls.Add(Me.WestAngleBox)
        Me.GroupPanel4.Controls.Add(Me.SouthAngleBox)
        Me.GroupPanel4.Controls.Add(Me.EastAngleBox)
        Me.GroupPanel4.Controls.Add(Me.SouthEastAngleBox)
        Me.GroupPanel4.Controls.Add(Me.SouthWestAngleBox)
        Me.GroupPanel4.Controls.Add(Me.NorthAngleBox)
        Me.GroupPanel4.Controls.Add(Me.DrillRigDumpPictureBox)
        Me.GroupPanel4.Controls.Add(Me.DrillRigRotationPictureBox)
        Me.GroupPanel4.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel4.DrawTitleBox = False
        resources.ApplyResources(Me.GroupPanel4, "GroupPanel4")
        Me.GroupPanel4.Name = "GroupPanel4"
        Me.GroupPanel4.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel4.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel4.Style.BackColorGradientAngle = 90
        Me.GroupPanel4.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderBottomWidth = 1
        Me.GroupPanel4.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel4.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderLeftWidth = 1
        Me.GroupPanel4.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderRightWidth = 1
        Me.GroupPanel4.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderTopWidth = 1
        Me.GroupPanel4.Style.CornerDiameter = 1
        Me.GroupPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel4.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel4.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel4.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel4.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'NorthEastAngleBox
        '
        Me.NorthEastAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.NorthEastAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NorthEastAngleBox.CausesValidation = False
        Me.NorthEastAngleBox.Controls.Add(Me.ValueTextBox)
        Me.NorthEastAngleBox.Controls.Add(Me.PrefixTextBox)
        Me.NorthEastAngleBox.Controls.Add(Me.SuffixTextBox)
        Me.NorthEastAngleBox.Controls.Add(Me.StromaTextbox1)
        Me.NorthEastAngleBox.Controls.Add(Me.NumericTextBox1)
        Me.NorthEastAngleBox.Controls.Add(Me.StromaTextbox2)
        Me.NorthEastAngleBox.Controls.Add(Me.NumericTextBox16)
        Me.NorthEastAngleBox.Controls.Add(Me.StromaTextbox31)
        Me.NorthEastAngleBox.Controls.Add(Me.StromaTextbox32)
        Me.NorthEastAngleBox.Controls.Add(Me.StromaTextbox33)
        Me.NorthEastAngleBox.Controls.Add(Me.NumericTextBox17)
        Me.NorthEastAngleBox.Controls.Add(Me.StromaTextbox34)
        Me.NorthEastAngleBox.IsEditable = False
        Me.NorthEastAngleBox.IsUserEditable = False
        resources.ApplyResources(Me.NorthEastAngleBox, "NorthEastAngleBox")
        Me.NorthEastAngleBox.Name = "NorthEastAngleBox"
        Me.NorthEastAngleBox.Prefix = ""
        Me.NorthEastAngleBox.Suffix = ""
        Me.NorthEastAngleBox.TabStop = False
        Me.NorthEastAngleBox.Value = 0.0R
        Me.NorthEastAngleBox.ValueReadOnly = True
        '
        'ValueTextBox
        '
        resources.ApplyResources(Me.ValueTextBox, "ValueTextBox")
        Me.ValueTextBox.KeyPressEventHandler = DoubleKeyPressEventHandler1
        DoubleMinMaxComparer1.MaximumValue = 360.0R
        DoubleMinMaxComparer1.MinimumValue = 0.0R
        Me.ValueTextBox.MinMaxCompare = DoubleMinMaxComparer1
        Me.ValueTextBox.Name = "ValueTextBox"
        Me.ValueTextBox.PasteEventHandler = DoublePasteEventHandler1
        Me.ValueTextBox.RoundingProvider = Nothing
        Me.ValueTextBox.ValidatingEventHandler = DoubleValidatingEventHandler1
        Me.ValueTextBox.Value = 0.0R
        '
        'PrefixTextBox
        '
        resources.ApplyResources(Me.PrefixTextBox, "PrefixTextBox")
        Me.PrefixTextBox.KeyPressEventHandler = Nothing
        Me.PrefixTextBox.Name = "PrefixTextBox"
        Me.PrefixTextBox.PasteEventHandler = Nothing
        Me.PrefixTextBox.ValidatingEventHandler = Nothing
        '
        'SuffixTextBox
        '
        resources.ApplyResources(Me.SuffixTextBox, "SuffixTextBox")
        Me.SuffixTextBox.KeyPressEventHandler = Nothing
        Me.SuffixTextBox.Name = "SuffixTextBox"
        Me.SuffixTextBox.PasteEventHandler = Nothing
        Me.SuffixTextBox.ValidatingEventHandler = Nothing
        '
        'StromaTextbox1
        '
        resources.ApplyResources(Me.StromaTextbox1, "StromaTextbox1")
        Me.StromaTextbox1.KeyPressEventHandler = Nothing
        Me.StromaTextbox1.Name = "StromaTextbox1"
        Me.StromaTextbox1.PasteEventHandler = Nothing
        Me.StromaTextbox1.ValidatingEventHandler = Nothing
        '
        'NumericTextBox1
        '
        resources.ApplyResources(Me.NumericTextBox1, "NumericTextBox1")
        Me.NumericTextBox1.KeyPressEventHandler = DoubleKeyPressEventHandler2
        DoubleMinMaxComparer2.MaximumValue = 360.0R
        DoubleMinMaxComparer2.MinimumValue = 0.0R
        Me.NumericTextBox1.MinMaxCompare = DoubleMinMaxComparer2
        Me.NumericTextBox1.Name = "NumericTextBox1"
        Me.NumericTextBox1.PasteEventHandler = DoublePasteEventHandler2
        Me.NumericTextBox1.RoundingProvider = Nothing
        Me.NumericTextBox1.ValidatingEventHandler = DoubleValidatingEventHandler2
        Me.NumericTextBox1.Value = 0.0R
        '
        'StromaTextbox2
        '
        resources.ApplyResources(Me.StromaTextbox2, "StromaTextbox2")
        Me.StromaTextbox2.KeyPressEventHandler = Nothing
        Me.StromaTextbox2.Name = "StromaTextbox2"
        Me.StromaTextbox2.PasteEventHandler = Nothing
        Me.StromaTextbox2.ValidatingEventHandler = Nothing
        '
        'NumericTextBox16
        '
        resources.ApplyResources(Me.NumericTextBox16, "NumericTextBox16")
        Me.NumericTextBox16.KeyPressEventHandler = DoubleKeyPressEventHandler3
        DoubleMinMaxComparer3.MaximumValue = 360.0R
        DoubleMinMaxComparer3.MinimumValue = 0.0R
        Me.NumericTextBox16.MinMaxCompare = DoubleMinMaxComparer3
        Me.NumericTextBox16.Name = "NumericTextBox16"
        Me.NumericTextBox16.PasteEventHandler = DoublePasteEventHandler3
        Me.NumericTextBox16.RoundingProvider = Nothing
        Me.NumericTextBox16.ValidatingEventHandler = DoubleValidatingEventHandler3
        Me.NumericTextBox16.Value = 0.0R
        '
        'StromaTextbox31
        '
        resources.ApplyResources(Me.StromaTextbox31, "StromaTextbox31")
        Me.StromaTextbox31.KeyPressEventHandler = Nothing
        Me.StromaTextbox31.Name = "StromaTextbox31"
        Me.StromaTextbox31.PasteEventHandler = Nothing
        Me.StromaTextbox31.ValidatingEventHandler = Nothing
        '
        'StromaTextbox32
        '
        resources.ApplyResources(Me.StromaTextbox32, "StromaTextbox32")
        Me.StromaTextbox32.KeyPressEventHandler = Nothing
        Me.StromaTextbox32.Name = "StromaTextbox32"
        Me.StromaTextbox32.PasteEventHandler = Nothing
        Me.StromaTextbox32.ValidatingEventHandler = Nothing
        '
        'StromaTextbox33
        '
        resources.ApplyResources(Me.StromaTextbox33, "StromaTextbox33")
        Me.StromaTextbox33.KeyPressEventHandler = Nothing
        Me.StromaTextbox33.Name = "StromaTextbox33"
        Me.StromaTextbox33.PasteEventHandler = Nothing
        Me.StromaTextbox33.ValidatingEventHandler = Nothing
        '
        'NumericTextBox17
        '
        resources.ApplyResources(Me.NumericTextBox17, "NumericTextBox17")
        Me.NumericTextBox17.KeyPressEventHandler = DoubleKeyPressEventHandler4
        DoubleMinMaxComparer4.MaximumValue = 360.0R
        DoubleMinMaxComparer4.MinimumValue = 0.0R
        Me.NumericTextBox17.MinMaxCompare = DoubleMinMaxComparer4
        Me.NumericTextBox17.Name = "NumericTextBox17"
        Me.NumericTextBox17.PasteEventHandler = DoublePasteEventHandler4
        Me.NumericTextBox17.RoundingProvider = Nothing
        Me.NumericTextBox17.ValidatingEventHandler = DoubleValidatingEventHandler4
        Me.NumericTextBox17.Value = 0.0R
        '
        'StromaTextbox34
        '
        resources.ApplyResources(Me.StromaTextbox34, "StromaTextbox34")
        Me.StromaTextbox34.KeyPressEventHandler = Nothing
        Me.StromaTextbox34.Name = "StromaTextbox34"
        Me.StromaTextbox34.PasteEventHandler = Nothing
        Me.StromaTextbox34.ValidatingEventHandler = Nothing
        '
        'NorthWestAngleBox
        '
        Me.NorthWestAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.NorthWestAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NorthWestAngleBox.CausesValidation = False
        Me.NorthWestAngleBox.Controls.Add(Me.object_6a9f8ac8_1b28_41fa_95e3_b739b8de0cd0)
        Me.NorthWestAngleBox.Controls.Add(Me.object_5522cc81_7526_45db_a605_23b15a263541)
        Me.NorthWestAngleBox.Controls.Add(Me.object_568346c1_030f_4aa3_a0ba_303920223e31)
        Me.NorthWestAngleBox.Controls.Add(Me.NumericTextBox14)
        Me.NorthWestAngleBox.Controls.Add(Me.StromaTextbox27)
        Me.NorthWestAngleBox.Controls.Add(Me.StromaTextbox28)
        Me.NorthWestAngleBox.Controls.Add(Me.StromaTextbox29)
        Me.NorthWestAngleBox.Controls.Add(Me.NumericTextBox15)
        Me.NorthWestAngleBox.Controls.Add(Me.StromaTextbox30)
        Me.NorthWestAngleBox.IsEditable = False
        Me.NorthWestAngleBox.IsUserEditable = False
        resources.ApplyResources(Me.NorthWestAngleBox, "NorthWestAngleBox")
        Me.NorthWestAngleBox.Name = "NorthWestAngleBox"
        Me.NorthWestAngleBox.Prefix = ""
        Me.NorthWestAngleBox.Suffix = ""
        Me.NorthWestAngleBox.TabStop = False
        Me.NorthWestAngleBox.Value = 0.0R
        Me.NorthWestAngleBox.ValueReadOnly = True
        '
        'object_6a9f8ac8_1b28_41fa_95e3_b739b8de0cd0
        '
        resources.ApplyResources(Me.object_6a9f8ac8_1b28_41fa_95e3_b739b8de0cd0, "object_6a9f8ac8_1b28_41fa_95e3_b739b8de0cd0")
        Me.object_6a9f8ac8_1b28_41fa_95e3_b739b8de0cd0.KeyPressEventHandler = Nothing
        Me.object_6a9f8ac8_1b28_41fa_95e3_b739b8de0cd0.Name = "object_6a9f8ac8_1b28_41fa_95e3_b739b8de0cd0"
        Me.object_6a9f8ac8_1b28_41fa_95e3_b739b8de0cd0.PasteEventHandler = Nothing
        Me.object_6a9f8ac8_1b28_41fa_95e3_b739b8de0cd0.ValidatingEventHandler = Nothing
        '
        'object_5522cc81_7526_45db_a605_23b15a263541
        '
        resources.ApplyResources(Me.object_5522cc81_7526_45db_a605_23b15a263541, "object_5522cc81_7526_45db_a605_23b15a263541")
        Me.object_5522cc81_7526_45db_a605_23b15a263541.KeyPressEventHandler = DoubleKeyPressEventHandler5
        DoubleMinMaxComparer5.MaximumValue = 360.0R
        DoubleMinMaxComparer5.MinimumValue = 0.0R
        Me.object_5522cc81_7526_45db_a605_23b15a263541.MinMaxCompare = DoubleMinMaxComparer5
        Me.object_5522cc81_7526_45db_a605_23b15a263541.Name = "object_5522cc81_7526_45db_a605_23b15a263541"
        Me.object_5522cc81_7526_45db_a605_23b15a263541.PasteEventHandler = DoublePasteEventHandler5
        Me.object_5522cc81_7526_45db_a605_23b15a263541.RoundingProvider = Nothing
        Me.object_5522cc81_7526_45db_a605_23b15a263541.ValidatingEventHandler = DoubleValidatingEventHandler5
        Me.object_5522cc81_7526_45db_a605_23b15a263541.Value = 0.0R
        '
        'object_568346c1_030f_4aa3_a0ba_303920223e31
        '
        resources.ApplyResources(Me.object_568346c1_030f_4aa3_a0ba_303920223e31, "object_568346c1_030f_4aa3_a0ba_303920223e31")
        Me.object_568346c1_030f_4aa3_a0ba_303920223e31.KeyPressEventHandler = Nothing
        Me.object_568346c1_030f_4aa3_a0ba_303920223e31.Name = "object_568346c1_030f_4aa3_a0ba_303920223e31"
        Me.object_568346c1_030f_4aa3_a0ba_303920223e31.PasteEventHandler = Nothing
        Me.object_568346c1_030f_4aa3_a0ba_303920223e31.ValidatingEventHandler = Nothing
        '
        'NumericTextBox14
        '
        resources.ApplyResources(Me.NumericTextBox14, "NumericTextBox14")
        Me.NumericTextBox14.KeyPressEventHandler = DoubleKeyPressEventHandler6
        DoubleMinMaxComparer6.MaximumValue = 360.0R
        DoubleMinMaxComparer6.MinimumValue = 0.0R
        Me.NumericTextBox14.MinMaxCompare = DoubleMinMaxComparer6
        Me.NumericTextBox14.Name = "NumericTextBox14"
        Me.NumericTextBox14.PasteEventHandler = DoublePasteEventHandler6
        Me.NumericTextBox14.RoundingProvider = Nothing
        Me.NumericTextBox14.ValidatingEventHandler = DoubleValidatingEventHandler6
        Me.NumericTextBox14.Value = 0.0R
        '
        'StromaTextbox27
        '
        resources.ApplyResources(Me.StromaTextbox27, "StromaTextbox27")
        Me.StromaTextbox27.KeyPressEventHandler = Nothing
        Me.StromaTextbox27.Name = "StromaTextbox27"
        Me.StromaTextbox27.PasteEventHandler = Nothing
        Me.StromaTextbox27.ValidatingEventHandler = Nothing
        '
        'StromaTextbox28
        '
        resources.ApplyResources(Me.StromaTextbox28, "StromaTextbox28")
        Me.StromaTextbox28.KeyPressEventHandler = Nothing
        Me.StromaTextbox28.Name = "StromaTextbox28"
        Me.StromaTextbox28.PasteEventHandler = Nothing
        Me.StromaTextbox28.ValidatingEventHandler = Nothing
        '
        'StromaTextbox29
        '
        resources.ApplyResources(Me.StromaTextbox29, "StromaTextbox29")
        Me.StromaTextbox29.KeyPressEventHandler = Nothing
        Me.StromaTextbox29.Name = "StromaTextbox29"
        Me.StromaTextbox29.PasteEventHandler = Nothing
        Me.StromaTextbox29.ValidatingEventHandler = Nothing
        '
        'NumericTextBox15
        '
        resources.ApplyResources(Me.NumericTextBox15, "NumericTextBox15")
        Me.NumericTextBox15.KeyPressEventHandler = DoubleKeyPressEventHandler7
        DoubleMinMaxComparer7.MaximumValue = 360.0R
        DoubleMinMaxComparer7.MinimumValue = 0.0R
        Me.NumericTextBox15.MinMaxCompare = DoubleMinMaxComparer7
        Me.NumericTextBox15.Name = "NumericTextBox15"
        Me.NumericTextBox15.PasteEventHandler = DoublePasteEventHandler7
        Me.NumericTextBox15.RoundingProvider = Nothing
        Me.NumericTextBox15.ValidatingEventHandler = DoubleValidatingEventHandler7
        Me.NumericTextBox15.Value = 0.0R
        '
        'StromaTextbox30
        '
        resources.ApplyResources(Me.StromaTextbox30, "StromaTextbox30")
        Me.StromaTextbox30.KeyPressEventHandler = Nothing
        Me.StromaTextbox30.Name = "StromaTextbox30"
        Me.StromaTextbox30.PasteEventHandler = Nothing
        Me.StromaTextbox30.ValidatingEventHandler = Nothing
        '
        'WestAngleBox
        '
        Me.WestAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.WestAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WestAngleBox.CausesValidation = False
        Me.WestAngleBox.Controls.Add(Me.object_391a4198_ebb6_46ad_a7d6_d6ee8efa6ede)
        Me.WestAngleBox.Controls.Add(Me.object_c41c8f58_2ada_42d2_bc67_60fab0e7788e)
        Me.WestAngleBox.Controls.Add(Me.object_3ca25632_4477_48de_9037_667a34c76932)
        Me.WestAngleBox.Controls.Add(Me.NumericTextBox12)
        Me.WestAngleBox.Controls.Add(Me.StromaTextbox23)
        Me.WestAngleBox.Controls.Add(Me.StromaTextbox24)
        Me.WestAngleBox.Controls.Add(Me.StromaTextbox25)
        Me.WestAngleBox.Controls.Add(Me.NumericTextBox13)
        Me.WestAngleBox.Controls.Add(Me.StromaTextbox26)
        Me.WestAngleBox.IsEditable = False
        Me.WestAngleBox.IsUserEditable = False
        resources.ApplyResources(Me.WestAngleBox, "WestAngleBox")
        Me.WestAngleBox.Name = "WestAngleBox"
        Me.WestAngleBox.Prefix = ""
        Me.WestAngleBox.Suffix = ""
        Me.WestAngleBox.TabStop = False
        Me.WestAngleBox.Value = 0.0R
        Me.WestAngleBox.ValueReadOnly = True
        '
        'object_391a4198_ebb6_46ad_a7d6_d6ee8efa6ede
        '
        resources.ApplyResources(Me.object_391a4198_ebb6_46ad_a7d6_d6ee8efa6ede, "object_391a4198_ebb6_46ad_a7d6_d6ee8efa6ede")
        Me.object_391a4198_ebb6_46ad_a7d6_d6ee8efa6ede.KeyPressEventHandler = Nothing
        Me.object_391a4198_ebb6_46ad_a7d6_d6ee8efa6ede.Name = "object_391a4198_ebb6_46ad_a7d6_d6ee8efa6ede"
        Me.object_391a4198_ebb6_46ad_a7d6_d6ee8efa6ede.PasteEventHandler = Nothing
        Me.object_391a4198_ebb6_46ad_a7d6_d6ee8efa6ede.ValidatingEventHandler = Nothing
        '
        'object_c41c8f58_2ada_42d2_bc67_60fab0e7788e
        '
        resources.ApplyResources(Me.object_c41c8f58_2ada_42d2_bc67_60fab0e7788e, "object_c41c8f58_2ada_42d2_bc67_60fab0e7788e")
        Me.object_c41c8f58_2ada_42d2_bc67_60fab0e7788e.KeyPressEventHandler = DoubleKeyPressEventHandler8
        DoubleMinMaxComparer8.MaximumValue = 360.0R
        DoubleMinMaxComparer8.MinimumValue = 0.0R
        Me.object_c41c8f58_2ada_42d2_bc67_60fab0e7788e.MinMaxCompare = DoubleMinMaxComparer8
        Me.object_c41c8f58_2ada_42d2_bc67_60fab0e7788e.Name = "object_c41c8f58_2ada_42d2_bc67_60fab0e7788e"
        Me.object_c41c8f58_2ada_42d2_bc67_60fab0e7788e.PasteEventHandler = DoublePasteEventHandler8
        Me.object_c41c8f58_2ada_42d2_bc67_60fab0e7788e.RoundingProvider = Nothing
        Me.object_c41c8f58_2ada_42d2_bc67_60fab0e7788e.ValidatingEventHandler = DoubleValidatingEventHandler8
        Me.object_c41c8f58_2ada_42d2_bc67_60fab0e7788e.Value = 0.0R
        '
        'object_3ca25632_4477_48de_9037_667a34c76932
        '
        resources.ApplyResources(Me.object_3ca25632_4477_48de_9037_667a34c76932, "object_3ca25632_4477_48de_9037_667a34c76932")
        Me.object_3ca25632_4477_48de_9037_667a34c76932.KeyPressEventHandler = Nothing
        Me.object_3ca25632_4477_48de_9037_667a34c76932.Name = "object_3ca25632_4477_48de_9037_667a34c76932"
        Me.object_3ca25632_4477_48de_9037_667a34c76932.PasteEventHandler = Nothing
        Me.object_3ca25632_4477_48de_9037_667a34c76932.ValidatingEventHandler = Nothing
        '
        'NumericTextBox12
        '
        resources.ApplyResources(Me.NumericTextBox12, "NumericTextBox12")
        Me.NumericTextBox12.KeyPressEventHandler = DoubleKeyPressEventHandler9
        DoubleMinMaxComparer9.MaximumValue = 360.0R
        DoubleMinMaxComparer9.MinimumValue = 0.0R
        Me.NumericTextBox12.MinMaxCompare = DoubleMinMaxComparer9
        Me.NumericTextBox12.Name = "NumericTextBox12"
        Me.NumericTextBox12.PasteEventHandler = DoublePasteEventHandler9
        Me.NumericTextBox12.RoundingProvider = Nothing
        Me.NumericTextBox12.ValidatingEventHandler = DoubleValidatingEventHandler9
        Me.NumericTextBox12.Value = 0.0R
        '
        'StromaTextbox23
        '
        resources.ApplyResources(Me.StromaTextbox23, "StromaTextbox23")
        Me.StromaTextbox23.KeyPressEventHandler = Nothing
        Me.StromaTextbox23.Name = "StromaTextbox23"
        Me.StromaTextbox23.PasteEventHandler = Nothing
        Me.StromaTextbox23.ValidatingEventHandler = Nothing
        '
        'StromaTextbox24
        '
        resources.ApplyResources(Me.StromaTextbox24, "StromaTextbox24")
        Me.StromaTextbox24.KeyPressEventHandler = Nothing
        Me.StromaTextbox24.Name = "StromaTextbox24"
        Me.StromaTextbox24.PasteEventHandler = Nothing
        Me.StromaTextbox24.ValidatingEventHandler = Nothing
        '
        'StromaTextbox25
        '
        resources.ApplyResources(Me.StromaTextbox25, "StromaTextbox25")
        Me.StromaTextbox25.KeyPressEventHandler = Nothing
        Me.StromaTextbox25.Name = "StromaTextbox25"
        Me.StromaTextbox25.PasteEventHandler = Nothing
        Me.StromaTextbox25.ValidatingEventHandler = Nothing
        '
        'NumericTextBox13
        '
        resources.ApplyResources(Me.NumericTextBox13, "NumericTextBox13")
        Me.NumericTextBox13.KeyPressEventHandler = DoubleKeyPressEventHandler10
        DoubleMinMaxComparer10.MaximumValue = 360.0R
        DoubleMinMaxComparer10.MinimumValue = 0.0R
        Me.NumericTextBox13.MinMaxCompare = DoubleMinMaxComparer10
        Me.NumericTextBox13.Name = "NumericTextBox13"
        Me.NumericTextBox13.PasteEventHandler = DoublePasteEventHandler10
        Me.NumericTextBox13.RoundingProvider = Nothing
        Me.NumericTextBox13.ValidatingEventHandler = DoubleValidatingEventHandler10
        Me.NumericTextBox13.Value = 0.0R
        '
        'StromaTextbox26
        '
        resources.ApplyResources(Me.StromaTextbox26, "StromaTextbox26")
        Me.StromaTextbox26.KeyPressEventHandler = Nothing
        Me.StromaTextbox26.Name = "StromaTextbox26"
        Me.StromaTextbox26.PasteEventHandler = Nothing
        Me.StromaTextbox26.ValidatingEventHandler = Nothing
        '
        'SouthAngleBox
        '
        Me.SouthAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.SouthAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SouthAngleBox.CausesValidation = False
        Me.SouthAngleBox.Controls.Add(Me.object_164d88eb_16a7_4c1b_ad7f_e096bdc53008)
        Me.SouthAngleBox.Controls.Add(Me.object_11f8a5a9_0c6f_4bf8_b722_cf0fe99e6762)
        Me.SouthAngleBox.Controls.Add(Me.object_13334cbc_7203_4a9c_8ca2_fff58a5420e3)
        Me.SouthAngleBox.Controls.Add(Me.NumericTextBox7)
        Me.SouthAngleBox.Controls.Add(Me.StromaTextbox14)
        Me.SouthAngleBox.Controls.Add(Me.StromaTextbox15)
        Me.SouthAngleBox.Controls.Add(Me.StromaTextbox21)
        Me.SouthAngleBox.Controls.Add(Me.NumericTextBox11)
        Me.SouthAngleBox.Controls.Add(Me.StromaTextbox22)
        Me.SouthAngleBox.IsEditable = False
        Me.SouthAngleBox.IsUserEditable = False
        resources.ApplyResources(Me.SouthAngleBox, "SouthAngleBox")
        Me.SouthAngleBox.Name = "SouthAngleBox"
        Me.SouthAngleBox.Prefix = ""
        Me.SouthAngleBox.Suffix = ""
        Me.SouthAngleBox.TabStop = False
        Me.SouthAngleBox.Value = 0.0R
        Me.SouthAngleBox.ValueReadOnly = True
        '
        'object_164d88eb_16a7_4c1b_ad7f_e096bdc53008
        '
        resources.ApplyResources(Me.object_164d88eb_16a7_4c1b_ad7f_e096bdc53008, "object_164d88eb_16a7_4c1b_ad7f_e096bdc53008")
        Me.object_164d88eb_16a7_4c1b_ad7f_e096bdc53008.KeyPressEventHandler = DoubleKeyPressEventHandler11
        DoubleMinMaxComparer11.MaximumValue = 360.0R
        DoubleMinMaxComparer11.MinimumValue = 0.0R
        Me.object_164d88eb_16a7_4c1b_ad7f_e096bdc53008.MinMaxCompare = DoubleMinMaxComparer11
        Me.object_164d88eb_16a7_4c1b_ad7f_e096bdc53008.Name = "object_164d88eb_16a7_4c1b_ad7f_e096bdc53008"
        Me.object_164d88eb_16a7_4c1b_ad7f_e096bdc53008.PasteEventHandler = DoublePasteEventHandler11
        Me.object_164d88eb_16a7_4c1b_ad7f_e096bdc53008.RoundingProvider = Nothing
        Me.object_164d88eb_16a7_4c1b_ad7f_e096bdc53008.ValidatingEventHandler = DoubleValidatingEventHandler11
        Me.object_164d88eb_16a7_4c1b_ad7f_e096bdc53008.Value = 0.0R
        '
        'object_11f8a5a9_0c6f_4bf8_b722_cf0fe99e6762
        '
        resources.ApplyResources(Me.object_11f8a5a9_0c6f_4bf8_b722_cf0fe99e6762, "object_11f8a5a9_0c6f_4bf8_b722_cf0fe99e6762")
        Me.object_11f8a5a9_0c6f_4bf8_b722_cf0fe99e6762.KeyPressEventHandler = Nothing
        Me.object_11f8a5a9_0c6f_4bf8_b722_cf0fe99e6762.Name = "object_11f8a5a9_0c6f_4bf8_b722_cf0fe99e6762"
        Me.object_11f8a5a9_0c6f_4bf8_b722_cf0fe99e6762.PasteEventHandler = Nothing
        Me.object_11f8a5a9_0c6f_4bf8_b722_cf0fe99e6762.ValidatingEventHandler = Nothing
        '
        'object_13334cbc_7203_4a9c_8ca2_fff58a5420e3
        '
        resources.ApplyResources(Me.object_13334cbc_7203_4a9c_8ca2_fff58a5420e3, "object_13334cbc_7203_4a9c_8ca2_fff58a5420e3")
        Me.object_13334cbc_7203_4a9c_8ca2_fff58a5420e3.KeyPressEventHandler = Nothing
        Me.object_13334cbc_7203_4a9c_8ca2_fff58a5420e3.Name = "object_13334cbc_7203_4a9c_8ca2_fff58a5420e3"
        Me.object_13334cbc_7203_4a9c_8ca2_fff58a5420e3.PasteEventHandler = Nothing
        Me.object_13334cbc_7203_4a9c_8ca2_fff58a5420e3.ValidatingEventHandler = Nothing
        '
        'NumericTextBox7
        '
        resources.ApplyResources(Me.NumericTextBox7, "NumericTextBox7")
        Me.NumericTextBox7.KeyPressEventHandler = DoubleKeyPressEventHandler12
        DoubleMinMaxComparer12.MaximumValue = 360.0R
        DoubleMinMaxComparer12.MinimumValue = 0.0R
        Me.NumericTextBox7.MinMaxCompare = DoubleMinMaxComparer12
        Me.NumericTextBox7.Name = "NumericTextBox7"
        Me.NumericTextBox7.PasteEventHandler = DoublePasteEventHandler12
        Me.NumericTextBox7.RoundingProvider = Nothing
        Me.NumericTextBox7.ValidatingEventHandler = DoubleValidatingEventHandler12
        Me.NumericTextBox7.Value = 0.0R
        '
        'StromaTextbox14
        '
        resources.ApplyResources(Me.StromaTextbox14, "StromaTextbox14")
        Me.StromaTextbox14.KeyPressEventHandler = Nothing
        Me.StromaTextbox14.Name = "StromaTextbox14"
        Me.StromaTextbox14.PasteEventHandler = Nothing
        Me.StromaTextbox14.ValidatingEventHandler = Nothing
        '
        'StromaTextbox15
        '
        resources.ApplyResources(Me.StromaTextbox15, "StromaTextbox15")
        Me.StromaTextbox15.KeyPressEventHandler = Nothing
        Me.StromaTextbox15.Name = "StromaTextbox15"
        Me.StromaTextbox15.PasteEventHandler = Nothing
        Me.StromaTextbox15.ValidatingEventHandler = Nothing
        '
        'StromaTextbox21
        '
        resources.ApplyResources(Me.StromaTextbox21, "StromaTextbox21")
        Me.StromaTextbox21.KeyPressEventHandler = Nothing
        Me.StromaTextbox21.Name = "StromaTextbox21"
        Me.StromaTextbox21.PasteEventHandler = Nothing
        Me.StromaTextbox21.ValidatingEventHandler = Nothing
        '
        'NumericTextBox11
        '
        resources.ApplyResources(Me.NumericTextBox11, "NumericTextBox11")
        Me.NumericTextBox11.KeyPressEventHandler = DoubleKeyPressEventHandler13
        DoubleMinMaxComparer13.MaximumValue = 360.0R
        DoubleMinMaxComparer13.MinimumValue = 0.0R
        Me.NumericTextBox11.MinMaxCompare = DoubleMinMaxComparer13
        Me.NumericTextBox11.Name = "NumericTextBox11"
        Me.NumericTextBox11.PasteEventHandler = DoublePasteEventHandler13
        Me.NumericTextBox11.RoundingProvider = Nothing
        Me.NumericTextBox11.ValidatingEventHandler = DoubleValidatingEventHandler13
        Me.NumericTextBox11.Value = 0.0R
        '
        'StromaTextbox22
        '
        resources.ApplyResources(Me.StromaTextbox22, "StromaTextbox22")
        Me.StromaTextbox22.KeyPressEventHandler = Nothing
        Me.StromaTextbox22.Name = "StromaTextbox22"
        Me.StromaTextbox22.PasteEventHandler = Nothing
        Me.StromaTextbox22.ValidatingEventHandler = Nothing
        '
        'EastAngleBox
        '
        Me.EastAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.EastAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EastAngleBox.CausesValidation = False
        Me.EastAngleBox.Controls.Add(Me.object_9f66dfe1_3d59_4726_911e_c158ea816f22)
        Me.EastAngleBox.Controls.Add(Me.object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f)
        Me.EastAngleBox.Controls.Add(Me.object_20185fa6_9d01_4981_86f2_2557128b44ea)
        Me.EastAngleBox.Controls.Add(Me.NumericTextBox5)
        Me.EastAngleBox.Controls.Add(Me.StromaTextbox10)
        Me.EastAngleBox.Controls.Add(Me.StromaTextbox11)
        Me.EastAngleBox.Controls.Add(Me.StromaTextbox12)
        Me.EastAngleBox.Controls.Add(Me.NumericTextBox6)
        Me.EastAngleBox.Controls.Add(Me.StromaTextbox13)
        Me.EastAngleBox.IsEditable = False
        Me.EastAngleBox.IsUserEditable = False
        resources.ApplyResources(Me.EastAngleBox, "EastAngleBox")
        Me.EastAngleBox.Name = "EastAngleBox"
        Me.EastAngleBox.Prefix = ""
        Me.EastAngleBox.Suffix = ""
        Me.EastAngleBox.TabStop = False
        Me.EastAngleBox.Value = 0.0R
        Me.EastAngleBox.ValueReadOnly = True
        '
        'object_9f66dfe1_3d59_4726_911e_c158ea816f22
        '
        resources.ApplyResources(Me.object_9f66dfe1_3d59_4726_911e_c158ea816f22, "object_9f66dfe1_3d59_4726_911e_c158ea816f22")
        Me.object_9f66dfe1_3d59_4726_911e_c158ea816f22.KeyPressEventHandler = Nothing
        Me.object_9f66dfe1_3d59_4726_911e_c158ea816f22.Name = "object_9f66dfe1_3d59_4726_911e_c158ea816f22"
        Me.object_9f66dfe1_3d59_4726_911e_c158ea816f22.PasteEventHandler = Nothing
        Me.object_9f66dfe1_3d59_4726_911e_c158ea816f22.ValidatingEventHandler = Nothing
        '
        'object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f
        '
        resources.ApplyResources(Me.object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f, "object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f")
        Me.object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f.KeyPressEventHandler = DoubleKeyPressEventHandler14
        DoubleMinMaxComparer14.MaximumValue = 360.0R
        DoubleMinMaxComparer14.MinimumValue = 0.0R
        Me.object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f.MinMaxCompare = DoubleMinMaxComparer14
        Me.object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f.Name = "object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f"
        Me.object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f.PasteEventHandler = DoublePasteEventHandler14
        Me.object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f.RoundingProvider = Nothing
        Me.object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f.ValidatingEventHandler = DoubleValidatingEventHandler14
        Me.object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f.Value = 0.0R
        '
        'object_20185fa6_9d01_4981_86f2_2557128b44ea
        '
        resources.ApplyResources(Me.object_20185fa6_9d01_4981_86f2_2557128b44ea, "object_20185fa6_9d01_4981_86f2_2557128b44ea")
        Me.object_20185fa6_9d01_4981_86f2_2557128b44ea.KeyPressEventHandler = Nothing
        Me.object_20185fa6_9d01_4981_86f2_2557128b44ea.Name = "object_20185fa6_9d01_4981_86f2_2557128b44ea"
        Me.object_20185fa6_9d01_4981_86f2_2557128b44ea.PasteEventHandler = Nothing
        Me.object_20185fa6_9d01_4981_86f2_2557128b44ea.ValidatingEventHandler = Nothing
        '
        'NumericTextBox5
        '
        resources.ApplyResources(Me.NumericTextBox5, "NumericTextBox5")
        Me.NumericTextBox5.KeyPressEventHandler = DoubleKeyPressEventHandler15
        DoubleMinMaxComparer15.MaximumValue = 360.0R
        DoubleMinMaxComparer15.MinimumValue = 0.0R
        Me.NumericTextBox5.MinMaxCompare = DoubleMinMaxComparer15
        Me.NumericTextBox5.Name = "NumericTextBox5"
        Me.NumericTextBox5.PasteEventHandler = DoublePasteEventHandler15
        Me.NumericTextBox5.RoundingProvider = Nothing
        Me.NumericTextBox5.ValidatingEventHandler = DoubleValidatingEventHandler15
        Me.NumericTextBox5.Value = 0.0R
        '
        'StromaTextbox10
        '
        resources.ApplyResources(Me.StromaTextbox10, "StromaTextbox10")
        Me.StromaTextbox10.KeyPressEventHandler = Nothing
        Me.StromaTextbox10.Name = "StromaTextbox10"
        Me.StromaTextbox10.PasteEventHandler = Nothing
        Me.StromaTextbox10.ValidatingEventHandler = Nothing
        '
        'StromaTextbox11
        '
        resources.ApplyResources(Me.StromaTextbox11, "StromaTextbox11")
        Me.StromaTextbox11.KeyPressEventHandler = Nothing
        Me.StromaTextbox11.Name = "StromaTextbox11"
        Me.StromaTextbox11.PasteEventHandler = Nothing
        Me.StromaTextbox11.ValidatingEventHandler = Nothing
        '
        'StromaTextbox12
        '
        resources.ApplyResources(Me.StromaTextbox12, "StromaTextbox12")
        Me.StromaTextbox12.KeyPressEventHandler = Nothing
        Me.StromaTextbox12.Name = "StromaTextbox12"
        Me.StromaTextbox12.PasteEventHandler = Nothing
        Me.StromaTextbox12.ValidatingEventHandler = Nothing
        '
        'NumericTextBox6
        '
        resources.ApplyResources(Me.NumericTextBox6, "NumericTextBox6")
        Me.NumericTextBox6.KeyPressEventHandler = DoubleKeyPressEventHandler16
        DoubleMinMaxComparer16.MaximumValue = 360.0R
        DoubleMinMaxComparer16.MinimumValue = 0.0R
        Me.NumericTextBox6.MinMaxCompare = DoubleMinMaxComparer16
        Me.NumericTextBox6.Name = "NumericTextBox6"
        Me.NumericTextBox6.PasteEventHandler = DoublePasteEventHandler16
        Me.NumericTextBox6.RoundingProvider = Nothing
        Me.NumericTextBox6.ValidatingEventHandler = DoubleValidatingEventHandler16
        Me.NumericTextBox6.Value = 0.0R
        '
        'StromaTextbox13
        '
        resources.ApplyResources(Me.StromaTextbox13, "StromaTextbox13")
        Me.StromaTextbox13.KeyPressEventHandler = Nothing
        Me.StromaTextbox13.Name = "StromaTextbox13"
        Me.StromaTextbox13.PasteEventHandler = Nothing
        Me.StromaTextbox13.ValidatingEventHandler = Nothing
        '
        'SouthEastAngleBox
        '
        Me.SouthEastAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.SouthEastAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SouthEastAngleBox.CausesValidation = False
        Me.SouthEastAngleBox.Controls.Add(Me.object_f090b887_4c13_4b6b_a257_4082d236a80f)
        Me.SouthEastAngleBox.Controls.Add(Me.object_f189969d_d330_414a_ba94_03f663a434aa)
        Me.SouthEastAngleBox.Controls.Add(Me.object_18e6cc43_4005_4fbe_a565_c325daa90213)
        Me.SouthEastAngleBox.Controls.Add(Me.NumericTextBox3)
        Me.SouthEastAngleBox.Controls.Add(Me.StromaTextbox6)
        Me.SouthEastAngleBox.Controls.Add(Me.StromaTextbox7)
        Me.SouthEastAngleBox.Controls.Add(Me.StromaTextbox8)
        Me.SouthEastAngleBox.Controls.Add(Me.NumericTextBox4)
        Me.SouthEastAngleBox.Controls.Add(Me.StromaTextbox9)
        Me.SouthEastAngleBox.IsEditable = False
        Me.SouthEastAngleBox.IsUserEditable = False
        resources.ApplyResources(Me.SouthEastAngleBox, "SouthEastAngleBox")
        Me.SouthEastAngleBox.Name = "SouthEastAngleBox"
        Me.SouthEastAngleBox.Prefix = ""
        Me.SouthEastAngleBox.Suffix = ""
        Me.SouthEastAngleBox.TabStop = False
        Me.SouthEastAngleBox.Value = 0.0R
        Me.SouthEastAngleBox.ValueReadOnly = True
        '
        'object_f090b887_4c13_4b6b_a257_4082d236a80f
        '
        resources.ApplyResources(Me.object_f090b887_4c13_4b6b_a257_4082d236a80f, "object_f090b887_4c13_4b6b_a257_4082d236a80f")
        Me.object_f090b887_4c13_4b6b_a257_4082d236a80f.KeyPressEventHandler = DoubleKeyPressEventHandler17
        DoubleMinMaxComparer17.MaximumValue = 360.0R
        DoubleMinMaxComparer17.MinimumValue = 0.0R
        Me.object_f090b887_4c13_4b6b_a257_4082d236a80f.MinMaxCompare = DoubleMinMaxComparer17
        Me.object_f090b887_4c13_4b6b_a257_4082d236a80f.Name = "object_f090b887_4c13_4b6b_a257_4082d236a80f"
        Me.object_f090b887_4c13_4b6b_a257_4082d236a80f.PasteEventHandler = DoublePasteEventHandler17
        Me.object_f090b887_4c13_4b6b_a257_4082d236a80f.RoundingProvider = Nothing
        Me.object_f090b887_4c13_4b6b_a257_4082d236a80f.ValidatingEventHandler = DoubleValidatingEventHandler17
        Me.object_f090b887_4c13_4b6b_a257_4082d236a80f.Value = 0.0R
        '
        'object_f189969d_d330_414a_ba94_03f663a434aa
        '
        resources.ApplyResources(Me.object_f189969d_d330_414a_ba94_03f663a434aa, "object_f189969d_d330_414a_ba94_03f663a434aa")
        Me.object_f189969d_d330_414a_ba94_03f663a434aa.KeyPressEventHandler = Nothing
        Me.object_f189969d_d330_414a_ba94_03f663a434aa.Name = "object_f189969d_d330_414a_ba94_03f663a434aa"
        Me.object_f189969d_d330_414a_ba94_03f663a434aa.PasteEventHandler = Nothing
        Me.object_f189969d_d330_414a_ba94_03f663a434aa.ValidatingEventHandler = Nothing
        '
        'object_18e6cc43_4005_4fbe_a565_c325daa90213
        '
        resources.ApplyResources(Me.object_18e6cc43_4005_4fbe_a565_c325daa90213, "object_18e6cc43_4005_4fbe_a565_c325daa90213")
        Me.object_18e6cc43_4005_4fbe_a565_c325daa90213.KeyPressEventHandler = Nothing
        Me.object_18e6cc43_4005_4fbe_a565_c325daa90213.Name = "object_18e6cc43_4005_4fbe_a565_c325daa90213"
        Me.object_18e6cc43_4005_4fbe_a565_c325daa90213.PasteEventHandler = Nothing
        Me.object_18e6cc43_4005_4fbe_a565_c325daa90213.ValidatingEventHandler = Nothing
        '
        'NumericTextBox3
        '
        resources.ApplyResources(Me.NumericTextBox3, "NumericTextBox3")
        Me.NumericTextBox3.KeyPressEventHandler = DoubleKeyPressEventHandler18
        DoubleMinMaxComparer18.MaximumValue = 360.0R
        DoubleMinMaxComparer18.MinimumValue = 0.0R
        Me.NumericTextBox3.MinMaxCompare = DoubleMinMaxComparer18
        Me.NumericTextBox3.Name = "NumericTextBox3"
        Me.NumericTextBox3.PasteEventHandler = DoublePasteEventHandler18
        Me.NumericTextBox3.RoundingProvider = Nothing
        Me.NumericTextBox3.ValidatingEventHandler = DoubleValidatingEventHandler18
        Me.NumericTextBox3.Value = 0.0R
        '
        'StromaTextbox6
        '
        resources.ApplyResources(Me.StromaTextbox6, "StromaTextbox6")
        Me.StromaTextbox6.KeyPressEventHandler = Nothing
        Me.StromaTextbox6.Name = "StromaTextbox6"
        Me.StromaTextbox6.PasteEventHandler = Nothing
        Me.StromaTextbox6.ValidatingEventHandler = Nothing
        '
        'StromaTextbox7
        '
        resources.ApplyResources(Me.StromaTextbox7, "StromaTextbox7")
        Me.StromaTextbox7.KeyPressEventHandler = Nothing
        Me.StromaTextbox7.Name = "StromaTextbox7"
        Me.StromaTextbox7.PasteEventHandler = Nothing
        Me.StromaTextbox7.ValidatingEventHandler = Nothing
        '
        'StromaTextbox8
        '
        resources.ApplyResources(Me.StromaTextbox8, "StromaTextbox8")
        Me.StromaTextbox8.KeyPressEventHandler = Nothing
        Me.StromaTextbox8.Name = "StromaTextbox8"
        Me.StromaTextbox8.PasteEventHandler = Nothing
        Me.StromaTextbox8.ValidatingEventHandler = Nothing
        '
        'NumericTextBox4
        '
        resources.ApplyResources(Me.NumericTextBox4, "NumericTextBox4")
        Me.NumericTextBox4.KeyPressEventHandler = DoubleKeyPressEventHandler19
        DoubleMinMaxComparer19.MaximumValue = 360.0R
        DoubleMinMaxComparer19.MinimumValue = 0.0R
        Me.NumericTextBox4.MinMaxCompare = DoubleMinMaxComparer19
        Me.NumericTextBox4.Name = "NumericTextBox4"
        Me.NumericTextBox4.PasteEventHandler = DoublePasteEventHandler19
        Me.NumericTextBox4.RoundingProvider = Nothing
        Me.NumericTextBox4.ValidatingEventHandler = DoubleValidatingEventHandler19
        Me.NumericTextBox4.Value = 0.0R
        '
        'StromaTextbox9
        '
        resources.ApplyResources(Me.StromaTextbox9, "StromaTextbox9")
        Me.StromaTextbox9.KeyPressEventHandler = Nothing
        Me.StromaTextbox9.Name = "StromaTextbox9"
        Me.StromaTextbox9.PasteEventHandler = Nothing
        Me.StromaTextbox9.ValidatingEventHandler = Nothing
        '
        'SouthWestAngleBox
        '
        Me.SouthWestAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.SouthWestAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SouthWestAngleBox.CausesValidation = False
        Me.SouthWestAngleBox.Controls.Add(Me.object_9fe60b33_4dca_4ef8_9189_30b248cfe490)
        Me.SouthWestAngleBox.Controls.Add(Me.object_2a4b8440_a3f0_4d36_8975_f35937839584)
        Me.SouthWestAngleBox.Controls.Add(Me.object_0f60b7f0_5320_43e1_a0d0_b2cdaefb198d)
        Me.SouthWestAngleBox.Controls.Add(Me.NumericTextBox2)
        Me.SouthWestAngleBox.Controls.Add(Me.StromaTextbox3)
        Me.SouthWestAngleBox.Controls.Add(Me.StromaTextbox4)
        Me.SouthWestAngleBox.Controls.Add(Me.StromaTextbox5)
        Me.SouthWestAngleBox.Controls.Add(Me.NumericTextBox8)
        Me.SouthWestAngleBox.Controls.Add(Me.StromaTextbox16)
        Me.SouthWestAngleBox.IsEditable = False
        Me.SouthWestAngleBox.IsUserEditable = False
        resources.ApplyResources(Me.SouthWestAngleBox, "SouthWestAngleBox")
        Me.SouthWestAngleBox.Name = "SouthWestAngleBox"
        Me.SouthWestAngleBox.Prefix = ""
        Me.SouthWestAngleBox.Suffix = ""
        Me.SouthWestAngleBox.TabStop = False
        Me.SouthWestAngleBox.Value = 0.0R
        Me.SouthWestAngleBox.ValueReadOnly = True
        '
        'object_9fe60b33_4dca_4ef8_9189_30b248cfe490
        '
        resources.ApplyResources(Me.object_9fe60b33_4dca_4ef8_9189_30b248cfe490, "object_9fe60b33_4dca_4ef8_9189_30b248cfe490")
        Me.object_9fe60b33_4dca_4ef8_9189_30b248cfe490.KeyPressEventHandler = Nothing
        Me.object_9fe60b33_4dca_4ef8_9189_30b248cfe490.Name = "object_9fe60b33_4dca_4ef8_9189_30b248cfe490"
        Me.object_9fe60b33_4dca_4ef8_9189_30b248cfe490.PasteEventHandler = Nothing
        Me.object_9fe60b33_4dca_4ef8_9189_30b248cfe490.ValidatingEventHandler = Nothing
        '
        'object_2a4b8440_a3f0_4d36_8975_f35937839584
        '
        resources.ApplyResources(Me.object_2a4b8440_a3f0_4d36_8975_f35937839584, "object_2a4b8440_a3f0_4d36_8975_f35937839584")
        Me.object_2a4b8440_a3f0_4d36_8975_f35937839584.KeyPressEventHandler = DoubleKeyPressEventHandler20
        DoubleMinMaxComparer20.MaximumValue = 360.0R
        DoubleMinMaxComparer20.MinimumValue = 0.0R
        Me.object_2a4b8440_a3f0_4d36_8975_f35937839584.MinMaxCompare = DoubleMinMaxComparer20
        Me.object_2a4b8440_a3f0_4d36_8975_f35937839584.Name = "object_2a4b8440_a3f0_4d36_8975_f35937839584"
        Me.object_2a4b8440_a3f0_4d36_8975_f35937839584.PasteEventHandler = DoublePasteEventHandler20
        Me.object_2a4b8440_a3f0_4d36_8975_f35937839584.RoundingProvider = Nothing
        Me.object_2a4b8440_a3f0_4d36_8975_f35937839584.ValidatingEventHandler = DoubleValidatingEventHandler20
        Me.object_2a4b8440_a3f0_4d36_8975_f35937839584.Value = 0.0R
        '
        'object_0f60b7f0_5320_43e1_a0d0_b2cdaefb198d
        '
        resources.ApplyResources(Me.object_0f60b7f0_5320_43e1_a0d0_b2cdaefb198d, "object_0f60b7f0_5320_43e1_a0d0_b2cdaefb198d")
        Me.object_0f60b7f0_5320_43e1_a0d0_b2cdaefb198d.KeyPressEventHandler = Nothing
        Me.object_0f60b7f0_5320_43e1_a0d0_b2cdaefb198d.Name = "object_0f60b7f0_5320_43e1_a0d0_b2cdaefb198d"
        Me.object_0f60b7f0_5320_43e1_a0d0_b2cdaefb198d.PasteEventHandler = Nothing
        Me.object_0f60b7f0_5320_43e1_a0d0_b2cdaefb198d.ValidatingEventHandler = Nothing
        '
        'NumericTextBox2
        '
        resources.ApplyResources(Me.NumericTextBox2, "NumericTextBox2")
        Me.NumericTextBox2.KeyPressEventHandler = DoubleKeyPressEventHandler21
        DoubleMinMaxComparer21.MaximumValue = 360.0R
        DoubleMinMaxComparer21.MinimumValue = 0.0R
        Me.NumericTextBox2.MinMaxCompare = DoubleMinMaxComparer21
        Me.NumericTextBox2.Name = "NumericTextBox2"
        Me.NumericTextBox2.PasteEventHandler = DoublePasteEventHandler21
        Me.NumericTextBox2.RoundingProvider = Nothing
        Me.NumericTextBox2.ValidatingEventHandler = DoubleValidatingEventHandler21
        Me.NumericTextBox2.Value = 0.0R
        '
        'StromaTextbox3
        '
        resources.ApplyResources(Me.StromaTextbox3, "StromaTextbox3")
        Me.StromaTextbox3.KeyPressEventHandler = Nothing
        Me.StromaTextbox3.Name = "StromaTextbox3"
        Me.StromaTextbox3.PasteEventHandler = Nothing
        Me.StromaTextbox3.ValidatingEventHandler = Nothing
        '
        'StromaTextbox4
        '
        resources.ApplyResources(Me.StromaTextbox4, "StromaTextbox4")
        Me.StromaTextbox4.KeyPressEventHandler = Nothing
        Me.StromaTextbox4.Name = "StromaTextbox4"
        Me.StromaTextbox4.PasteEventHandler = Nothing
        Me.StromaTextbox4.ValidatingEventHandler = Nothing
        '
        'StromaTextbox5
        '
        resources.ApplyResources(Me.StromaTextbox5, "StromaTextbox5")
        Me.StromaTextbox5.KeyPressEventHandler = Nothing
        Me.StromaTextbox5.Name = "StromaTextbox5"
        Me.StromaTextbox5.PasteEventHandler = Nothing
        Me.StromaTextbox5.ValidatingEventHandler = Nothing
        '
        'NumericTextBox8
        '
        resources.ApplyResources(Me.NumericTextBox8, "NumericTextBox8")
        Me.NumericTextBox8.KeyPressEventHandler = DoubleKeyPressEventHandler22
        DoubleMinMaxComparer22.MaximumValue = 360.0R
        DoubleMinMaxComparer22.MinimumValue = 0.0R
        Me.NumericTextBox8.MinMaxCompare = DoubleMinMaxComparer22
        Me.NumericTextBox8.Name = "NumericTextBox8"
        Me.NumericTextBox8.PasteEventHandler = DoublePasteEventHandler22
        Me.NumericTextBox8.RoundingProvider = Nothing
        Me.NumericTextBox8.ValidatingEventHandler = DoubleValidatingEventHandler22
        Me.NumericTextBox8.Value = 0.0R
        '
        'StromaTextbox16
        '
        resources.ApplyResources(Me.StromaTextbox16, "StromaTextbox16")
        Me.StromaTextbox16.KeyPressEventHandler = Nothing
        Me.StromaTextbox16.Name = "StromaTextbox16"
        Me.StromaTextbox16.PasteEventHandler = Nothing
        Me.StromaTextbox16.ValidatingEventHandler = Nothing
        '
        'NorthAngleBox
        '
        Me.NorthAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.NorthAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NorthAngleBox.CausesValidation = False
        Me.NorthAngleBox.Controls.Add(Me.object_765891aa_fc16_4e78_83e1_323d94233017)
        Me.NorthAngleBox.Controls.Add(Me.object_00b78e56_30c5_43f2_8944_252ddbfbd753)
        Me.NorthAngleBox.Controls.Add(Me.object_24c6a721_5dfc_4788_ac5f_934ab11fb779)
        Me.NorthAngleBox.Controls.Add(Me.NumericTextBox9)
        Me.NorthAngleBox.Controls.Add(Me.StromaTextbox17)
        Me.NorthAngleBox.Controls.Add(Me.StromaTextbox18)
        Me.NorthAngleBox.Controls.Add(Me.StromaTextbox19)
        Me.NorthAngleBox.Controls.Add(Me.NumericTextBox10)
        Me.NorthAngleBox.Controls.Add(Me.StromaTextbox20)
        Me.NorthAngleBox.IsEditable = False
        Me.NorthAngleBox.IsUserEditable = False
        resources.ApplyResources(Me.NorthAngleBox, "NorthAngleBox")
        Me.NorthAngleBox.Name = "NorthAngleBox"
        Me.NorthAngleBox.Prefix = ""
        Me.NorthAngleBox.Suffix = ""
        Me.NorthAngleBox.TabStop = False
        Me.NorthAngleBox.Value = 0.0R
        Me.NorthAngleBox.ValueReadOnly = True
        '
        'object_765891aa_fc16_4e78_83e1_323d94233017
        '
        resources.ApplyResources(Me.object_765891aa_fc16_4e78_83e1_323d94233017, "object_765891aa_fc16_4e78_83e1_323d94233017")
        Me.object_765891aa_fc16_4e78_83e1_323d94233017.KeyPressEventHandler = Nothing
        Me.object_765891aa_fc16_4e78_83e1_323d94233017.Name = "object_765891aa_fc16_4e78_83e1_323d94233017"
        Me.object_765891aa_fc16_4e78_83e1_323d94233017.PasteEventHandler = Nothing
        Me.object_765891aa_fc16_4e78_83e1_323d94233017.ValidatingEventHandler = Nothing
        '
        'object_00b78e56_30c5_43f2_8944_252ddbfbd753
        '
        resources.ApplyResources(Me.object_00b78e56_30c5_43f2_8944_252ddbfbd753, "object_00b78e56_30c5_43f2_8944_252ddbfbd753")
        Me.object_00b78e56_30c5_43f2_8944_252ddbfbd753.KeyPressEventHandler = Nothing
        Me.object_00b78e56_30c5_43f2_8944_252ddbfbd753.Name = "object_00b78e56_30c5_43f2_8944_252ddbfbd753"
        Me.object_00b78e56_30c5_43f2_8944_252ddbfbd753.PasteEventHandler = Nothing
        Me.object_00b78e56_30c5_43f2_8944_252ddbfbd753.ValidatingEventHandler = Nothing
        '
        'object_24c6a721_5dfc_4788_ac5f_934ab11fb779
        '
        resources.ApplyResources(Me.object_24c6a721_5dfc_4788_ac5f_934ab11fb779, "object_24c6a721_5dfc_4788_ac5f_934ab11fb779")
        Me.object_24c6a721_5dfc_4788_ac5f_934ab11fb779.KeyPressEventHandler = DoubleKeyPressEventHandler23
        DoubleMinMaxComparer23.MaximumValue = 360.0R
        DoubleMinMaxComparer23.MinimumValue = 0.0R
        Me.object_24c6a721_5dfc_4788_ac5f_934ab11fb779.MinMaxCompare = DoubleMinMaxComparer23
        Me.object_24c6a721_5dfc_4788_ac5f_934ab11fb779.Name = "object_24c6a721_5dfc_4788_ac5f_934ab11fb779"
        Me.object_24c6a721_5dfc_4788_ac5f_934ab11fb779.PasteEventHandler = DoublePasteEventHandler23
        Me.object_24c6a721_5dfc_4788_ac5f_934ab11fb779.RoundingProvider = Nothing
        Me.object_24c6a721_5dfc_4788_ac5f_934ab11fb779.ValidatingEventHandler = DoubleValidatingEventHandler23
        Me.object_24c6a721_5dfc_4788_ac5f_934ab11fb779.Value = 0.0R
        '
        'NumericTextBox9
        '
        resources.ApplyResources(Me.NumericTextBox9, "NumericTextBox9")
        Me.NumericTextBox9.KeyPressEventHandler = DoubleKeyPressEventHandler24
        DoubleMinMaxComparer24.MaximumValue = 360.0R
        DoubleMinMaxComparer24.MinimumValue = 0.0R
        Me.NumericTextBox9.MinMaxCompare = DoubleMinMaxComparer24
        Me.NumericTextBox9.Name = "NumericTextBox9"
        Me.NumericTextBox9.PasteEventHandler = DoublePasteEventHandler24
        Me.NumericTextBox9.RoundingProvider = Nothing
        Me.NumericTextBox9.ValidatingEventHandler = DoubleValidatingEventHandler24
        Me.NumericTextBox9.Value = 0.0R
        '
        'StromaTextbox17
        '
        resources.ApplyResources(Me.StromaTextbox17, "StromaTextbox17")
        Me.StromaTextbox17.KeyPressEventHandler = Nothing
        Me.StromaTextbox17.Name = "StromaTextbox17"
        Me.StromaTextbox17.PasteEventHandler = Nothing
        Me.StromaTextbox17.ValidatingEventHandler = Nothing
        '
        'StromaTextbox18
        '
        resources.ApplyResources(Me.StromaTextbox18, "StromaTextbox18")
        Me.StromaTextbox18.KeyPressEventHandler = Nothing
        Me.StromaTextbox18.Name = "StromaTextbox18"
        Me.StromaTextbox18.PasteEventHandler = Nothing
        Me.StromaTextbox18.ValidatingEventHandler = Nothing
        '
        'StromaTextbox19
        '
        resources.ApplyResources(Me.StromaTextbox19, "StromaTextbox19")
        Me.StromaTextbox19.KeyPressEventHandler = Nothing
        Me.StromaTextbox19.Name = "StromaTextbox19"
        Me.StromaTextbox19.PasteEventHandler = Nothing
        Me.StromaTextbox19.ValidatingEventHandler = Nothing
        '
        'NumericTextBox10
        '
        resources.ApplyResources(Me.NumericTextBox10, "NumericTextBox10")
        Me.NumericTextBox10.KeyPressEventHandler = DoubleKeyPressEventHandler25
        DoubleMinMaxComparer25.MaximumValue = 360.0R
        DoubleMinMaxComparer25.MinimumValue = 0.0R
        Me.NumericTextBox10.MinMaxCompare = DoubleMinMaxComparer25
        Me.NumericTextBox10.Name = "NumericTextBox10"
        Me.NumericTextBox10.PasteEventHandler = DoublePasteEventHandler25
        Me.NumericTextBox10.RoundingProvider = Nothing
        Me.NumericTextBox10.ValidatingEventHandler = DoubleValidatingEventHandler25
        Me.NumericTextBox10.Value = 0.0R
        '
        'StromaTextbox20
        '
        resources.ApplyResources(Me.StromaTextbox20, "StromaTextbox20")
        Me.StromaTextbox20.KeyPressEventHandler = Nothing
        Me.StromaTextbox20.Name = "StromaTextbox20"
        Me.StromaTextbox20.PasteEventHandler = Nothing
        Me.StromaTextbox20.ValidatingEventHandler = Nothing
        '
        'DrillRigDumpPictureBox
        '
        Me.DrillRigDumpPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.DrillRigDumpPictureBox.BackgroundImage = My.Resources.Resources.dump_convention2
        resources.ApplyResources(Me.DrillRigDumpPictureBox, "DrillRigDumpPictureBox")
        Me.DrillRigDumpPictureBox.Name = "DrillRigDumpPictureBox"
        Me.DrillRigDumpPictureBox.TabStop = False
        '
        'DrillRigRotationPictureBox
        '
        Me.DrillRigRotationPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.DrillRigRotationPictureBox.BackgroundImage = My.Resources.Resources.rotation_convention2
        resources.ApplyResources(Me.DrillRigRotationPictureBox, "DrillRigRotationPictureBox")
        Me.DrillRigRotationPictureBox.Name = "DrillRigRotationPictureBox"
        Me.DrillRigRotationPictureBox.TabStop = False
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'ChangeDrillsAngularConvention
        '
        Me.AcceptButton = Me.okButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abortButton
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChangeDrillsAngularConvention"
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanel4.ResumeLayout(False)
        Me.NorthEastAngleBox.ResumeLayout(False)
        Me.NorthEastAngleBox.PerformLayout()
        Me.NorthWestAngleBox.ResumeLayout(False)
        Me.NorthWestAngleBox.PerformLayout()
        Me.WestAngleBox.ResumeLayout(False)
        Me.WestAngleBox.PerformLayout()
        Me.SouthAngleBox.ResumeLayout(False)
        Me.SouthAngleBox.PerformLayout()
        Me.EastAngleBox.ResumeLayout(False)
        Me.EastAngleBox.PerformLayout()
        Me.SouthEastAngleBox.ResumeLayout(False)
        Me.SouthEastAngleBox.PerformLayout()
        Me.SouthWestAngleBox.ResumeLayout(False)
        Me.SouthWestAngleBox.PerformLayout()
        Me.NorthAngleBox.ResumeLayout(False)
        Me.NorthAngleBox.PerformLayout()
        CType(Me.DrillRigDumpPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DrillRigRotationPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_rotation_conventions As Aegis.AngularConventionComboBox
    Friend WithEvents GroupPanel4 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents NorthEastAngleBox As CalteNor.Common.Components.AngleEntryBoxes
    Friend WithEvents ValueTextBox As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents PrefixTextBox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents SuffixTextBox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox1 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox1 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox2 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox16 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox31 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox32 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox33 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox17 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox34 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NorthWestAngleBox As CalteNor.Common.Components.AngleEntryBoxes
    Friend WithEvents object_6a9f8ac8_1b28_41fa_95e3_b739b8de0cd0 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents object_5522cc81_7526_45db_a605_23b15a263541 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents object_568346c1_030f_4aa3_a0ba_303920223e31 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox14 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox27 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox28 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox29 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox15 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox30 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents WestAngleBox As CalteNor.Common.Components.AngleEntryBoxes
    Friend WithEvents object_391a4198_ebb6_46ad_a7d6_d6ee8efa6ede As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents object_c41c8f58_2ada_42d2_bc67_60fab0e7788e As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents object_3ca25632_4477_48de_9037_667a34c76932 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox12 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox23 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox24 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox25 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox13 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox26 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents SouthAngleBox As CalteNor.Common.Components.AngleEntryBoxes
    Friend WithEvents object_164d88eb_16a7_4c1b_ad7f_e096bdc53008 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents object_11f8a5a9_0c6f_4bf8_b722_cf0fe99e6762 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents object_13334cbc_7203_4a9c_8ca2_fff58a5420e3 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox7 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox14 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox15 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox21 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox11 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox22 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents EastAngleBox As CalteNor.Common.Components.AngleEntryBoxes
    Friend WithEvents object_9f66dfe1_3d59_4726_911e_c158ea816f22 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents object_24b3434e_8874_43ed_8ebc_a7a1f7b3e62f As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents object_20185fa6_9d01_4981_86f2_2557128b44ea As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox5 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox10 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox11 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox12 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox6 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox13 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents SouthEastAngleBox As CalteNor.Common.Components.AngleEntryBoxes
    Friend WithEvents object_f090b887_4c13_4b6b_a257_4082d236a80f As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents object_f189969d_d330_414a_ba94_03f663a434aa As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents object_18e6cc43_4005_4fbe_a565_c325daa90213 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox3 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox6 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox7 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox8 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox4 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox9 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents SouthWestAngleBox As CalteNor.Common.Components.AngleEntryBoxes
    Friend WithEvents object_9fe60b33_4dca_4ef8_9189_30b248cfe490 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents object_2a4b8440_a3f0_4d36_8975_f35937839584 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents object_0f60b7f0_5320_43e1_a0d0_b2cdaefb198d As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox2 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox3 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox4 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox5 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox8 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox16 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NorthAngleBox As CalteNor.Common.Components.AngleEntryBoxes
    Friend WithEvents object_765891aa_fc16_4e78_83e1_323d94233017 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents object_00b78e56_30c5_43f2_8944_252ddbfbd753 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents object_24c6a721_5dfc_4788_ac5f_934ab11fb779 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents NumericTextBox9 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox17 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox18 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents StromaTextbox19 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents NumericTextBox10 As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents StromaTextbox20 As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents DrillRigDumpPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents DrillRigRotationPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents NotificationLabel1 As Aegis.NotificationLabel
    Friend WithEvents abortButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX

End Class
