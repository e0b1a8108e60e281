Namespace DBAdmin.Helper
Partial Public Class AngularConvention
    Inherits ChildFormSuperClass

    '''<summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AngularConvention))
        Dim DoubleKeyPressEventHandler1 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer1 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler1 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler1 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler2 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer2 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler2 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler2 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler3 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer3 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler3 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler3 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler4 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer4 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler4 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler4 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler5 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer5 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler5 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler5 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler6 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer6 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler6 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler6 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler7 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer7 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler7 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler7 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler8 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer8 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler8 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler8 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler9 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer9 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler9 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler9 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler10 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer10 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler10 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler10 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler11 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer11 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler11 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler11 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler12 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer12 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler12 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler12 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler13 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer13 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler13 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler13 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler14 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer14 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler14 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler14 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler15 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer15 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler15 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler15 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler16 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer16 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler16 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler16 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler17 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer17 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler17 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler17 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler18 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer18 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler18 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler18 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Dim DoubleKeyPressEventHandler19 As Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleKeyPressEventHandler()
        Dim DoubleMinMaxComparer19 As Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New Global.CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoublePasteEventHandler19 As Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler = New Global.CalteNor.Common.BindingComponents.DoublePasteEventHandler()
        Dim DoubleValidatingEventHandler19 As Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler = New Global.CalteNor.Common.BindingComponents.DoubleValidatingEventHandler()
        Me.NumericTextBox18 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox17 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox35 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox16 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox8 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PrintButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonSendToPrinter = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonCopyClipboard = New DevComponents.DotNetBar.ButtonItem()
        Me.ImportButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ExportButton = New DevComponents.DotNetBar.ButtonItem()
        Me.GradientPanel1 = New DevComponents.DotNetBar.PanelEx()
        Me.GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.NorthEastAngleBox = New Global.CalteNor.Common.Components.AngleEntryBoxes()
        Me.SuffixTextBox = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.ValueTextBox = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.PrefixTextBox = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox16 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox31 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox32 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox33 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox17 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox34 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NorthWestAngleBox = New Global.CalteNor.Common.Components.AngleEntryBoxes()
        Me.NumericTextBox14 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox27 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox28 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox29 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox15 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox30 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.WestAngleBox = New Global.CalteNor.Common.Components.AngleEntryBoxes()
        Me.NumericTextBox12 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox23 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox24 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox25 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox13 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox26 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.SouthAngleBox = New Global.CalteNor.Common.Components.AngleEntryBoxes()
        Me.NumericTextBox7 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox14 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox15 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox21 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox11 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox22 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.EastAngleBox = New Global.CalteNor.Common.Components.AngleEntryBoxes()
        Me.NumericTextBox5 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox10 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox11 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox12 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox6 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox13 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.SouthEastAngleBox = New Global.CalteNor.Common.Components.AngleEntryBoxes()
        Me.NumericTextBox3 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox6 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox7 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox8 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox4 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox9 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.SouthWestAngleBox = New Global.CalteNor.Common.Components.AngleEntryBoxes()
        Me.NumericTextBox1 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox2 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox3 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox4 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox2 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox5 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NorthAngleBox = New Global.CalteNor.Common.Components.AngleEntryBoxes()
        Me.NumericTextBox9 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox1 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox18 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.StromaTextbox19 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.NumericTextBox10 = New Global.CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.StromaTextbox20 = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.DrillRigDumpPictureBox = New System.Windows.Forms.PictureBox()
        Me.DrillRigRotationPictureBox = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NameTextbox = New Global.CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.abortButton = New DevComponents.DotNetBar.ButtonX()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar()
        Me.GradientPanel1.SuspendLayout()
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
        'NumericTextBox18
        '
        resources.ApplyResources(Me.NumericTextBox18, "NumericTextBox18")
        Me.NumericTextBox18.KeyPressEventHandler = DoubleKeyPressEventHandler1
        DoubleMinMaxComparer1.MaximumValue = 360
        DoubleMinMaxComparer1.MinimumValue = 0
        Me.NumericTextBox18.MinMaxCompare = DoubleMinMaxComparer1
        Me.NumericTextBox18.Name = "NumericTextBox18"
        Me.NumericTextBox18.PasteEventHandler = DoublePasteEventHandler1
        Me.NumericTextBox18.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox18, resources.GetObject("NumericTextBox18.SuperTooltip"))
        Me.NumericTextBox18.ValidatingEventHandler = DoubleValidatingEventHandler1
        Me.NumericTextBox18.Value = 0
        '
        'StromaTextbox17
        '
        resources.ApplyResources(Me.StromaTextbox17, "StromaTextbox17")
        Me.StromaTextbox17.KeyPressEventHandler = Nothing
        Me.StromaTextbox17.Name = "StromaTextbox17"
        Me.StromaTextbox17.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox17, resources.GetObject("StromaTextbox17.SuperTooltip"))
        Me.StromaTextbox17.ValidatingEventHandler = Nothing
        '
        'StromaTextbox35
        '
        resources.ApplyResources(Me.StromaTextbox35, "StromaTextbox35")
        Me.StromaTextbox35.KeyPressEventHandler = Nothing
        Me.StromaTextbox35.Name = "StromaTextbox35"
        Me.StromaTextbox35.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox35, resources.GetObject("StromaTextbox35.SuperTooltip"))
        Me.StromaTextbox35.ValidatingEventHandler = Nothing
        '
        'StromaTextbox16
        '
        resources.ApplyResources(Me.StromaTextbox16, "StromaTextbox16")
        Me.StromaTextbox16.KeyPressEventHandler = Nothing
        Me.StromaTextbox16.Name = "StromaTextbox16"
        Me.StromaTextbox16.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox16, resources.GetObject("StromaTextbox16.SuperTooltip"))
        Me.StromaTextbox16.ValidatingEventHandler = Nothing
        '
        'NumericTextBox8
        '
        resources.ApplyResources(Me.NumericTextBox8, "NumericTextBox8")
        Me.NumericTextBox8.KeyPressEventHandler = DoubleKeyPressEventHandler2
        DoubleMinMaxComparer2.MaximumValue = 360
        DoubleMinMaxComparer2.MinimumValue = 0
        Me.NumericTextBox8.MinMaxCompare = DoubleMinMaxComparer2
        Me.NumericTextBox8.Name = "NumericTextBox8"
        Me.NumericTextBox8.PasteEventHandler = DoublePasteEventHandler2
        Me.NumericTextBox8.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox8, resources.GetObject("NumericTextBox8.SuperTooltip"))
        Me.NumericTextBox8.ValidatingEventHandler = DoubleValidatingEventHandler2
        Me.NumericTextBox8.Value = 0
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'PrintButton
        '
        resources.ApplyResources(Me.PrintButton, "PrintButton")
        Me.PrintButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.PrintButton.Image = Global.Aegis.My.Resources.print_32x32
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonSendToPrinter, Me.ButtonCopyClipboard})
        Me.PrintButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.PrintButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("PrintButton.SuperTooltip"), resources.GetString("PrintButton.SuperTooltip1"), resources.GetString("PrintButton.SuperTooltip2"), Global.Aegis.My.Resources.print_32x32, CType(resources.GetObject("PrintButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("PrintButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'ButtonSendToPrinter
        '
        resources.ApplyResources(Me.ButtonSendToPrinter, "ButtonSendToPrinter")
        Me.ButtonSendToPrinter.Name = "ButtonSendToPrinter"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonSendToPrinter, resources.GetObject("ButtonSendToPrinter.SuperTooltip"))
        '
        'ButtonCopyClipboard
        '
        resources.ApplyResources(Me.ButtonCopyClipboard, "ButtonCopyClipboard")
        Me.ButtonCopyClipboard.Name = "ButtonCopyClipboard"
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonCopyClipboard, resources.GetObject("ButtonCopyClipboard.SuperTooltip"))
        '
        'ImportButton
        '
        resources.ApplyResources(Me.ImportButton, "ImportButton")
        Me.ImportButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ImportButton.Image = Global.Aegis.My.Resources.import_table_from_file_32x32
        Me.ImportButton.Name = "ImportButton"
        Me.ImportButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ImportButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ImportButton.SuperTooltip"), resources.GetString("ImportButton.SuperTooltip1"), resources.GetString("ImportButton.SuperTooltip2"), Global.Aegis.My.Resources.import_table_from_file_32x32, CType(resources.GetObject("ImportButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ImportButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'ExportButton
        '
        resources.ApplyResources(Me.ExportButton, "ExportButton")
        Me.ExportButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ExportButton.Image = Global.Aegis.My.Resources.export_table_to_file_32x32
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ExportButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ExportButton.SuperTooltip"), resources.GetString("ExportButton.SuperTooltip1"), resources.GetString("ExportButton.SuperTooltip2"), Global.Aegis.My.Resources.export_table_to_file_32x32, CType(resources.GetObject("ExportButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ExportButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'GradientPanel1
        '
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GradientPanel1.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.GradientPanel1.Controls.Add(Me.GroupPanel4)
        Me.GradientPanel1.Controls.Add(Me.Label2)
        Me.GradientPanel1.Controls.Add(Me.NameTextbox)
        Me.GradientPanel1.Controls.Add(Me.abortButton)
        Me.GradientPanel1.Controls.Add(Me.okButton)
        Me.GradientPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.GradientPanel1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GradientPanel1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GradientPanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.GradientPanel1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GradientPanel1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GradientPanel1.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.GradientPanel1, resources.GetObject("GradientPanel1.SuperTooltip"))
        '
        'GroupPanel4
        '
        resources.ApplyResources(Me.GroupPanel4, "GroupPanel4")
        Me.GroupPanel4.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel4.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel4.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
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
        Me.GroupPanel4.Name = "GroupPanel4"
        Me.GroupPanel4.Style.BackColor = System.Drawing.Color.FromArgb(150, 255, 255, 255)
        Me.GroupPanel4.Style.BackColor2 = System.Drawing.Color.FromArgb(150, 255, 255, 255)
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
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel4, resources.GetObject("GroupPanel4.SuperTooltip"))
        '
        'NorthEastAngleBox
        '
        resources.ApplyResources(Me.NorthEastAngleBox, "NorthEastAngleBox")
        Me.NorthEastAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.NorthEastAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NorthEastAngleBox.CausesValidation = False
        Me.NorthEastAngleBox.Controls.Add(Me.SuffixTextBox)
        Me.NorthEastAngleBox.Controls.Add(Me.ValueTextBox)
        Me.NorthEastAngleBox.Controls.Add(Me.PrefixTextBox)
        Me.NorthEastAngleBox.Controls.Add(Me.NumericTextBox16)
        Me.NorthEastAngleBox.Controls.Add(Me.StromaTextbox31)
        Me.NorthEastAngleBox.Controls.Add(Me.StromaTextbox32)
        Me.NorthEastAngleBox.Controls.Add(Me.StromaTextbox33)
        Me.NorthEastAngleBox.Controls.Add(Me.NumericTextBox17)
        Me.NorthEastAngleBox.Controls.Add(Me.StromaTextbox34)
        Me.NorthEastAngleBox.IsEditable = False
        Me.NorthEastAngleBox.IsUserEditable = True
        Me.NorthEastAngleBox.Name = "NorthEastAngleBox"
        Me.NorthEastAngleBox.Prefix = ""
        Me.NorthEastAngleBox.Suffix = ""
        Me.SuperTooltip1.SetSuperTooltip(Me.NorthEastAngleBox, resources.GetObject("NorthEastAngleBox.SuperTooltip"))
        Me.NorthEastAngleBox.TabStop = False
        Me.NorthEastAngleBox.Value = 0
        Me.NorthEastAngleBox.ValueReadOnly = False
        '
        'SuffixTextBox
        '
        resources.ApplyResources(Me.SuffixTextBox, "SuffixTextBox")
        Me.SuffixTextBox.KeyPressEventHandler = Nothing
        Me.SuffixTextBox.Name = "SuffixTextBox"
        Me.SuffixTextBox.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.SuffixTextBox, resources.GetObject("SuffixTextBox.SuperTooltip"))
        Me.SuffixTextBox.ValidatingEventHandler = Nothing
        '
        'ValueTextBox
        '
        resources.ApplyResources(Me.ValueTextBox, "ValueTextBox")
        Me.ValueTextBox.KeyPressEventHandler = DoubleKeyPressEventHandler3
        DoubleMinMaxComparer3.MaximumValue = 360
        DoubleMinMaxComparer3.MinimumValue = 0
        Me.ValueTextBox.MinMaxCompare = DoubleMinMaxComparer3
        Me.ValueTextBox.Name = "ValueTextBox"
        Me.ValueTextBox.PasteEventHandler = DoublePasteEventHandler3
        Me.ValueTextBox.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.ValueTextBox, resources.GetObject("ValueTextBox.SuperTooltip"))
        Me.ValueTextBox.ValidatingEventHandler = DoubleValidatingEventHandler3
        Me.ValueTextBox.Value = 0
        '
        'PrefixTextBox
        '
        resources.ApplyResources(Me.PrefixTextBox, "PrefixTextBox")
        Me.PrefixTextBox.KeyPressEventHandler = Nothing
        Me.PrefixTextBox.Name = "PrefixTextBox"
        Me.PrefixTextBox.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.PrefixTextBox, resources.GetObject("PrefixTextBox.SuperTooltip"))
        Me.PrefixTextBox.ValidatingEventHandler = Nothing
        '
        'NumericTextBox16
        '
        resources.ApplyResources(Me.NumericTextBox16, "NumericTextBox16")
        Me.NumericTextBox16.KeyPressEventHandler = DoubleKeyPressEventHandler4
        DoubleMinMaxComparer4.MaximumValue = 360
        DoubleMinMaxComparer4.MinimumValue = 0
        Me.NumericTextBox16.MinMaxCompare = DoubleMinMaxComparer4
        Me.NumericTextBox16.Name = "NumericTextBox16"
        Me.NumericTextBox16.PasteEventHandler = DoublePasteEventHandler4
        Me.NumericTextBox16.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox16, resources.GetObject("NumericTextBox16.SuperTooltip"))
        Me.NumericTextBox16.ValidatingEventHandler = DoubleValidatingEventHandler4
        Me.NumericTextBox16.Value = 0
        '
        'StromaTextbox31
        '
        resources.ApplyResources(Me.StromaTextbox31, "StromaTextbox31")
        Me.StromaTextbox31.KeyPressEventHandler = Nothing
        Me.StromaTextbox31.Name = "StromaTextbox31"
        Me.StromaTextbox31.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox31, resources.GetObject("StromaTextbox31.SuperTooltip"))
        Me.StromaTextbox31.ValidatingEventHandler = Nothing
        '
        'StromaTextbox32
        '
        resources.ApplyResources(Me.StromaTextbox32, "StromaTextbox32")
        Me.StromaTextbox32.KeyPressEventHandler = Nothing
        Me.StromaTextbox32.Name = "StromaTextbox32"
        Me.StromaTextbox32.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox32, resources.GetObject("StromaTextbox32.SuperTooltip"))
        Me.StromaTextbox32.ValidatingEventHandler = Nothing
        '
        'StromaTextbox33
        '
        resources.ApplyResources(Me.StromaTextbox33, "StromaTextbox33")
        Me.StromaTextbox33.KeyPressEventHandler = Nothing
        Me.StromaTextbox33.Name = "StromaTextbox33"
        Me.StromaTextbox33.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox33, resources.GetObject("StromaTextbox33.SuperTooltip"))
        Me.StromaTextbox33.ValidatingEventHandler = Nothing
        '
        'NumericTextBox17
        '
        resources.ApplyResources(Me.NumericTextBox17, "NumericTextBox17")
        Me.NumericTextBox17.KeyPressEventHandler = DoubleKeyPressEventHandler5
        DoubleMinMaxComparer5.MaximumValue = 360
        DoubleMinMaxComparer5.MinimumValue = 0
        Me.NumericTextBox17.MinMaxCompare = DoubleMinMaxComparer5
        Me.NumericTextBox17.Name = "NumericTextBox17"
        Me.NumericTextBox17.PasteEventHandler = DoublePasteEventHandler5
        Me.NumericTextBox17.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox17, resources.GetObject("NumericTextBox17.SuperTooltip"))
        Me.NumericTextBox17.ValidatingEventHandler = DoubleValidatingEventHandler5
        Me.NumericTextBox17.Value = 0
        '
        'StromaTextbox34
        '
        resources.ApplyResources(Me.StromaTextbox34, "StromaTextbox34")
        Me.StromaTextbox34.KeyPressEventHandler = Nothing
        Me.StromaTextbox34.Name = "StromaTextbox34"
        Me.StromaTextbox34.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox34, resources.GetObject("StromaTextbox34.SuperTooltip"))
        Me.StromaTextbox34.ValidatingEventHandler = Nothing
        '
        'NorthWestAngleBox
        '
        resources.ApplyResources(Me.NorthWestAngleBox, "NorthWestAngleBox")
        Me.NorthWestAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.NorthWestAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NorthWestAngleBox.CausesValidation = False
        Me.NorthWestAngleBox.Controls.Add(Me.NumericTextBox14)
        Me.NorthWestAngleBox.Controls.Add(Me.StromaTextbox27)
        Me.NorthWestAngleBox.Controls.Add(Me.StromaTextbox28)
        Me.NorthWestAngleBox.Controls.Add(Me.StromaTextbox29)
        Me.NorthWestAngleBox.Controls.Add(Me.NumericTextBox15)
        Me.NorthWestAngleBox.Controls.Add(Me.StromaTextbox30)
        Me.NorthWestAngleBox.IsEditable = False
        Me.NorthWestAngleBox.IsUserEditable = True
        Me.NorthWestAngleBox.Name = "NorthWestAngleBox"
        Me.NorthWestAngleBox.Prefix = ""
        Me.NorthWestAngleBox.Suffix = ""
        Me.SuperTooltip1.SetSuperTooltip(Me.NorthWestAngleBox, resources.GetObject("NorthWestAngleBox.SuperTooltip"))
        Me.NorthWestAngleBox.TabStop = False
        Me.NorthWestAngleBox.Value = 0
        Me.NorthWestAngleBox.ValueReadOnly = False
        '
        'NumericTextBox14
        '
        resources.ApplyResources(Me.NumericTextBox14, "NumericTextBox14")
        Me.NumericTextBox14.KeyPressEventHandler = DoubleKeyPressEventHandler6
        DoubleMinMaxComparer6.MaximumValue = 360
        DoubleMinMaxComparer6.MinimumValue = 0
        Me.NumericTextBox14.MinMaxCompare = DoubleMinMaxComparer6
        Me.NumericTextBox14.Name = "NumericTextBox14"
        Me.NumericTextBox14.PasteEventHandler = DoublePasteEventHandler6
        Me.NumericTextBox14.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox14, resources.GetObject("NumericTextBox14.SuperTooltip"))
        Me.NumericTextBox14.ValidatingEventHandler = DoubleValidatingEventHandler6
        Me.NumericTextBox14.Value = 0
        '
        'StromaTextbox27
        '
        resources.ApplyResources(Me.StromaTextbox27, "StromaTextbox27")
        Me.StromaTextbox27.KeyPressEventHandler = Nothing
        Me.StromaTextbox27.Name = "StromaTextbox27"
        Me.StromaTextbox27.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox27, resources.GetObject("StromaTextbox27.SuperTooltip"))
        Me.StromaTextbox27.ValidatingEventHandler = Nothing
        '
        'StromaTextbox28
        '
        resources.ApplyResources(Me.StromaTextbox28, "StromaTextbox28")
        Me.StromaTextbox28.KeyPressEventHandler = Nothing
        Me.StromaTextbox28.Name = "StromaTextbox28"
        Me.StromaTextbox28.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox28, resources.GetObject("StromaTextbox28.SuperTooltip"))
        Me.StromaTextbox28.ValidatingEventHandler = Nothing
        '
        'StromaTextbox29
        '
        resources.ApplyResources(Me.StromaTextbox29, "StromaTextbox29")
        Me.StromaTextbox29.KeyPressEventHandler = Nothing
        Me.StromaTextbox29.Name = "StromaTextbox29"
        Me.StromaTextbox29.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox29, resources.GetObject("StromaTextbox29.SuperTooltip"))
        Me.StromaTextbox29.ValidatingEventHandler = Nothing
        '
        'NumericTextBox15
        '
        resources.ApplyResources(Me.NumericTextBox15, "NumericTextBox15")
        Me.NumericTextBox15.KeyPressEventHandler = DoubleKeyPressEventHandler7
        DoubleMinMaxComparer7.MaximumValue = 360
        DoubleMinMaxComparer7.MinimumValue = 0
        Me.NumericTextBox15.MinMaxCompare = DoubleMinMaxComparer7
        Me.NumericTextBox15.Name = "NumericTextBox15"
        Me.NumericTextBox15.PasteEventHandler = DoublePasteEventHandler7
        Me.NumericTextBox15.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox15, resources.GetObject("NumericTextBox15.SuperTooltip"))
        Me.NumericTextBox15.ValidatingEventHandler = DoubleValidatingEventHandler7
        Me.NumericTextBox15.Value = 0
        '
        'StromaTextbox30
        '
        resources.ApplyResources(Me.StromaTextbox30, "StromaTextbox30")
        Me.StromaTextbox30.KeyPressEventHandler = Nothing
        Me.StromaTextbox30.Name = "StromaTextbox30"
        Me.StromaTextbox30.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox30, resources.GetObject("StromaTextbox30.SuperTooltip"))
        Me.StromaTextbox30.ValidatingEventHandler = Nothing
        '
        'WestAngleBox
        '
        resources.ApplyResources(Me.WestAngleBox, "WestAngleBox")
        Me.WestAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.WestAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.WestAngleBox.CausesValidation = False
        Me.WestAngleBox.Controls.Add(Me.NumericTextBox12)
        Me.WestAngleBox.Controls.Add(Me.StromaTextbox23)
        Me.WestAngleBox.Controls.Add(Me.StromaTextbox24)
        Me.WestAngleBox.Controls.Add(Me.StromaTextbox25)
        Me.WestAngleBox.Controls.Add(Me.NumericTextBox13)
        Me.WestAngleBox.Controls.Add(Me.StromaTextbox26)
        Me.WestAngleBox.IsEditable = False
        Me.WestAngleBox.IsUserEditable = True
        Me.WestAngleBox.Name = "WestAngleBox"
        Me.WestAngleBox.Prefix = ""
        Me.WestAngleBox.Suffix = ""
        Me.SuperTooltip1.SetSuperTooltip(Me.WestAngleBox, resources.GetObject("WestAngleBox.SuperTooltip"))
        Me.WestAngleBox.TabStop = False
        Me.WestAngleBox.Value = 0
        Me.WestAngleBox.ValueReadOnly = False
        '
        'NumericTextBox12
        '
        resources.ApplyResources(Me.NumericTextBox12, "NumericTextBox12")
        Me.NumericTextBox12.KeyPressEventHandler = DoubleKeyPressEventHandler8
        DoubleMinMaxComparer8.MaximumValue = 360
        DoubleMinMaxComparer8.MinimumValue = 0
        Me.NumericTextBox12.MinMaxCompare = DoubleMinMaxComparer8
        Me.NumericTextBox12.Name = "NumericTextBox12"
        Me.NumericTextBox12.PasteEventHandler = DoublePasteEventHandler8
        Me.NumericTextBox12.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox12, resources.GetObject("NumericTextBox12.SuperTooltip"))
        Me.NumericTextBox12.ValidatingEventHandler = DoubleValidatingEventHandler8
        Me.NumericTextBox12.Value = 0
        '
        'StromaTextbox23
        '
        resources.ApplyResources(Me.StromaTextbox23, "StromaTextbox23")
        Me.StromaTextbox23.KeyPressEventHandler = Nothing
        Me.StromaTextbox23.Name = "StromaTextbox23"
        Me.StromaTextbox23.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox23, resources.GetObject("StromaTextbox23.SuperTooltip"))
        Me.StromaTextbox23.ValidatingEventHandler = Nothing
        '
        'StromaTextbox24
        '
        resources.ApplyResources(Me.StromaTextbox24, "StromaTextbox24")
        Me.StromaTextbox24.KeyPressEventHandler = Nothing
        Me.StromaTextbox24.Name = "StromaTextbox24"
        Me.StromaTextbox24.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox24, resources.GetObject("StromaTextbox24.SuperTooltip"))
        Me.StromaTextbox24.ValidatingEventHandler = Nothing
        '
        'StromaTextbox25
        '
        resources.ApplyResources(Me.StromaTextbox25, "StromaTextbox25")
        Me.StromaTextbox25.KeyPressEventHandler = Nothing
        Me.StromaTextbox25.Name = "StromaTextbox25"
        Me.StromaTextbox25.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox25, resources.GetObject("StromaTextbox25.SuperTooltip"))
        Me.StromaTextbox25.ValidatingEventHandler = Nothing
        '
        'NumericTextBox13
        '
        resources.ApplyResources(Me.NumericTextBox13, "NumericTextBox13")
        Me.NumericTextBox13.KeyPressEventHandler = DoubleKeyPressEventHandler9
        DoubleMinMaxComparer9.MaximumValue = 360
        DoubleMinMaxComparer9.MinimumValue = 0
        Me.NumericTextBox13.MinMaxCompare = DoubleMinMaxComparer9
        Me.NumericTextBox13.Name = "NumericTextBox13"
        Me.NumericTextBox13.PasteEventHandler = DoublePasteEventHandler9
        Me.NumericTextBox13.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox13, resources.GetObject("NumericTextBox13.SuperTooltip"))
        Me.NumericTextBox13.ValidatingEventHandler = DoubleValidatingEventHandler9
        Me.NumericTextBox13.Value = 0
        '
        'StromaTextbox26
        '
        resources.ApplyResources(Me.StromaTextbox26, "StromaTextbox26")
        Me.StromaTextbox26.KeyPressEventHandler = Nothing
        Me.StromaTextbox26.Name = "StromaTextbox26"
        Me.StromaTextbox26.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox26, resources.GetObject("StromaTextbox26.SuperTooltip"))
        Me.StromaTextbox26.ValidatingEventHandler = Nothing
        '
        'SouthAngleBox
        '
        resources.ApplyResources(Me.SouthAngleBox, "SouthAngleBox")
        Me.SouthAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.SouthAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SouthAngleBox.CausesValidation = False
        Me.SouthAngleBox.Controls.Add(Me.NumericTextBox7)
        Me.SouthAngleBox.Controls.Add(Me.StromaTextbox14)
        Me.SouthAngleBox.Controls.Add(Me.StromaTextbox15)
        Me.SouthAngleBox.Controls.Add(Me.StromaTextbox21)
        Me.SouthAngleBox.Controls.Add(Me.NumericTextBox11)
        Me.SouthAngleBox.Controls.Add(Me.StromaTextbox22)
        Me.SouthAngleBox.IsEditable = False
        Me.SouthAngleBox.IsUserEditable = True
        Me.SouthAngleBox.Name = "SouthAngleBox"
        Me.SouthAngleBox.Prefix = ""
        Me.SouthAngleBox.Suffix = ""
        Me.SuperTooltip1.SetSuperTooltip(Me.SouthAngleBox, resources.GetObject("SouthAngleBox.SuperTooltip"))
        Me.SouthAngleBox.TabStop = False
        Me.SouthAngleBox.Value = 0
        Me.SouthAngleBox.ValueReadOnly = False
        '
        'NumericTextBox7
        '
        resources.ApplyResources(Me.NumericTextBox7, "NumericTextBox7")
        Me.NumericTextBox7.KeyPressEventHandler = DoubleKeyPressEventHandler10
        DoubleMinMaxComparer10.MaximumValue = 360
        DoubleMinMaxComparer10.MinimumValue = 0
        Me.NumericTextBox7.MinMaxCompare = DoubleMinMaxComparer10
        Me.NumericTextBox7.Name = "NumericTextBox7"
        Me.NumericTextBox7.PasteEventHandler = DoublePasteEventHandler10
        Me.NumericTextBox7.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox7, resources.GetObject("NumericTextBox7.SuperTooltip"))
        Me.NumericTextBox7.ValidatingEventHandler = DoubleValidatingEventHandler10
        Me.NumericTextBox7.Value = 0
        '
        'StromaTextbox14
        '
        resources.ApplyResources(Me.StromaTextbox14, "StromaTextbox14")
        Me.StromaTextbox14.KeyPressEventHandler = Nothing
        Me.StromaTextbox14.Name = "StromaTextbox14"
        Me.StromaTextbox14.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox14, resources.GetObject("StromaTextbox14.SuperTooltip"))
        Me.StromaTextbox14.ValidatingEventHandler = Nothing
        '
        'StromaTextbox15
        '
        resources.ApplyResources(Me.StromaTextbox15, "StromaTextbox15")
        Me.StromaTextbox15.KeyPressEventHandler = Nothing
        Me.StromaTextbox15.Name = "StromaTextbox15"
        Me.StromaTextbox15.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox15, resources.GetObject("StromaTextbox15.SuperTooltip"))
        Me.StromaTextbox15.ValidatingEventHandler = Nothing
        '
        'StromaTextbox21
        '
        resources.ApplyResources(Me.StromaTextbox21, "StromaTextbox21")
        Me.StromaTextbox21.KeyPressEventHandler = Nothing
        Me.StromaTextbox21.Name = "StromaTextbox21"
        Me.StromaTextbox21.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox21, resources.GetObject("StromaTextbox21.SuperTooltip"))
        Me.StromaTextbox21.ValidatingEventHandler = Nothing
        '
        'NumericTextBox11
        '
        resources.ApplyResources(Me.NumericTextBox11, "NumericTextBox11")
        Me.NumericTextBox11.KeyPressEventHandler = DoubleKeyPressEventHandler11
        DoubleMinMaxComparer11.MaximumValue = 360
        DoubleMinMaxComparer11.MinimumValue = 0
        Me.NumericTextBox11.MinMaxCompare = DoubleMinMaxComparer11
        Me.NumericTextBox11.Name = "NumericTextBox11"
        Me.NumericTextBox11.PasteEventHandler = DoublePasteEventHandler11
        Me.NumericTextBox11.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox11, resources.GetObject("NumericTextBox11.SuperTooltip"))
        Me.NumericTextBox11.ValidatingEventHandler = DoubleValidatingEventHandler11
        Me.NumericTextBox11.Value = 0
        '
        'StromaTextbox22
        '
        resources.ApplyResources(Me.StromaTextbox22, "StromaTextbox22")
        Me.StromaTextbox22.KeyPressEventHandler = Nothing
        Me.StromaTextbox22.Name = "StromaTextbox22"
        Me.StromaTextbox22.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox22, resources.GetObject("StromaTextbox22.SuperTooltip"))
        Me.StromaTextbox22.ValidatingEventHandler = Nothing
        '
        'EastAngleBox
        '
        resources.ApplyResources(Me.EastAngleBox, "EastAngleBox")
        Me.EastAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.EastAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.EastAngleBox.CausesValidation = False
        Me.EastAngleBox.Controls.Add(Me.NumericTextBox5)
        Me.EastAngleBox.Controls.Add(Me.StromaTextbox10)
        Me.EastAngleBox.Controls.Add(Me.StromaTextbox11)
        Me.EastAngleBox.Controls.Add(Me.StromaTextbox12)
        Me.EastAngleBox.Controls.Add(Me.NumericTextBox6)
        Me.EastAngleBox.Controls.Add(Me.StromaTextbox13)
        Me.EastAngleBox.IsEditable = False
        Me.EastAngleBox.IsUserEditable = True
        Me.EastAngleBox.Name = "EastAngleBox"
        Me.EastAngleBox.Prefix = ""
        Me.EastAngleBox.Suffix = ""
        Me.SuperTooltip1.SetSuperTooltip(Me.EastAngleBox, resources.GetObject("EastAngleBox.SuperTooltip"))
        Me.EastAngleBox.TabStop = False
        Me.EastAngleBox.Value = 0
        Me.EastAngleBox.ValueReadOnly = False
        '
        'NumericTextBox5
        '
        resources.ApplyResources(Me.NumericTextBox5, "NumericTextBox5")
        Me.NumericTextBox5.KeyPressEventHandler = DoubleKeyPressEventHandler12
        DoubleMinMaxComparer12.MaximumValue = 360
        DoubleMinMaxComparer12.MinimumValue = 0
        Me.NumericTextBox5.MinMaxCompare = DoubleMinMaxComparer12
        Me.NumericTextBox5.Name = "NumericTextBox5"
        Me.NumericTextBox5.PasteEventHandler = DoublePasteEventHandler12
        Me.NumericTextBox5.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox5, resources.GetObject("NumericTextBox5.SuperTooltip"))
        Me.NumericTextBox5.ValidatingEventHandler = DoubleValidatingEventHandler12
        Me.NumericTextBox5.Value = 0
        '
        'StromaTextbox10
        '
        resources.ApplyResources(Me.StromaTextbox10, "StromaTextbox10")
        Me.StromaTextbox10.KeyPressEventHandler = Nothing
        Me.StromaTextbox10.Name = "StromaTextbox10"
        Me.StromaTextbox10.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox10, resources.GetObject("StromaTextbox10.SuperTooltip"))
        Me.StromaTextbox10.ValidatingEventHandler = Nothing
        '
        'StromaTextbox11
        '
        resources.ApplyResources(Me.StromaTextbox11, "StromaTextbox11")
        Me.StromaTextbox11.KeyPressEventHandler = Nothing
        Me.StromaTextbox11.Name = "StromaTextbox11"
        Me.StromaTextbox11.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox11, resources.GetObject("StromaTextbox11.SuperTooltip"))
        Me.StromaTextbox11.ValidatingEventHandler = Nothing
        '
        'StromaTextbox12
        '
        resources.ApplyResources(Me.StromaTextbox12, "StromaTextbox12")
        Me.StromaTextbox12.KeyPressEventHandler = Nothing
        Me.StromaTextbox12.Name = "StromaTextbox12"
        Me.StromaTextbox12.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox12, resources.GetObject("StromaTextbox12.SuperTooltip"))
        Me.StromaTextbox12.ValidatingEventHandler = Nothing
        '
        'NumericTextBox6
        '
        resources.ApplyResources(Me.NumericTextBox6, "NumericTextBox6")
        Me.NumericTextBox6.KeyPressEventHandler = DoubleKeyPressEventHandler13
        DoubleMinMaxComparer13.MaximumValue = 360
        DoubleMinMaxComparer13.MinimumValue = 0
        Me.NumericTextBox6.MinMaxCompare = DoubleMinMaxComparer13
        Me.NumericTextBox6.Name = "NumericTextBox6"
        Me.NumericTextBox6.PasteEventHandler = DoublePasteEventHandler13
        Me.NumericTextBox6.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox6, resources.GetObject("NumericTextBox6.SuperTooltip"))
        Me.NumericTextBox6.ValidatingEventHandler = DoubleValidatingEventHandler13
        Me.NumericTextBox6.Value = 0
        '
        'StromaTextbox13
        '
        resources.ApplyResources(Me.StromaTextbox13, "StromaTextbox13")
        Me.StromaTextbox13.KeyPressEventHandler = Nothing
        Me.StromaTextbox13.Name = "StromaTextbox13"
        Me.StromaTextbox13.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox13, resources.GetObject("StromaTextbox13.SuperTooltip"))
        Me.StromaTextbox13.ValidatingEventHandler = Nothing
        '
        'SouthEastAngleBox
        '
        resources.ApplyResources(Me.SouthEastAngleBox, "SouthEastAngleBox")
        Me.SouthEastAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.SouthEastAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SouthEastAngleBox.CausesValidation = False
        Me.SouthEastAngleBox.Controls.Add(Me.NumericTextBox3)
        Me.SouthEastAngleBox.Controls.Add(Me.StromaTextbox6)
        Me.SouthEastAngleBox.Controls.Add(Me.StromaTextbox7)
        Me.SouthEastAngleBox.Controls.Add(Me.StromaTextbox8)
        Me.SouthEastAngleBox.Controls.Add(Me.NumericTextBox4)
        Me.SouthEastAngleBox.Controls.Add(Me.StromaTextbox9)
        Me.SouthEastAngleBox.IsEditable = False
        Me.SouthEastAngleBox.IsUserEditable = True
        Me.SouthEastAngleBox.Name = "SouthEastAngleBox"
        Me.SouthEastAngleBox.Prefix = ""
        Me.SouthEastAngleBox.Suffix = ""
        Me.SuperTooltip1.SetSuperTooltip(Me.SouthEastAngleBox, resources.GetObject("SouthEastAngleBox.SuperTooltip"))
        Me.SouthEastAngleBox.TabStop = False
        Me.SouthEastAngleBox.Value = 0
        Me.SouthEastAngleBox.ValueReadOnly = False
        '
        'NumericTextBox3
        '
        resources.ApplyResources(Me.NumericTextBox3, "NumericTextBox3")
        Me.NumericTextBox3.KeyPressEventHandler = DoubleKeyPressEventHandler14
        DoubleMinMaxComparer14.MaximumValue = 360
        DoubleMinMaxComparer14.MinimumValue = 0
        Me.NumericTextBox3.MinMaxCompare = DoubleMinMaxComparer14
        Me.NumericTextBox3.Name = "NumericTextBox3"
        Me.NumericTextBox3.PasteEventHandler = DoublePasteEventHandler14
        Me.NumericTextBox3.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox3, resources.GetObject("NumericTextBox3.SuperTooltip"))
        Me.NumericTextBox3.ValidatingEventHandler = DoubleValidatingEventHandler14
        Me.NumericTextBox3.Value = 0
        '
        'StromaTextbox6
        '
        resources.ApplyResources(Me.StromaTextbox6, "StromaTextbox6")
        Me.StromaTextbox6.KeyPressEventHandler = Nothing
        Me.StromaTextbox6.Name = "StromaTextbox6"
        Me.StromaTextbox6.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox6, resources.GetObject("StromaTextbox6.SuperTooltip"))
        Me.StromaTextbox6.ValidatingEventHandler = Nothing
        '
        'StromaTextbox7
        '
        resources.ApplyResources(Me.StromaTextbox7, "StromaTextbox7")
        Me.StromaTextbox7.KeyPressEventHandler = Nothing
        Me.StromaTextbox7.Name = "StromaTextbox7"
        Me.StromaTextbox7.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox7, resources.GetObject("StromaTextbox7.SuperTooltip"))
        Me.StromaTextbox7.ValidatingEventHandler = Nothing
        '
        'StromaTextbox8
        '
        resources.ApplyResources(Me.StromaTextbox8, "StromaTextbox8")
        Me.StromaTextbox8.KeyPressEventHandler = Nothing
        Me.StromaTextbox8.Name = "StromaTextbox8"
        Me.StromaTextbox8.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox8, resources.GetObject("StromaTextbox8.SuperTooltip"))
        Me.StromaTextbox8.ValidatingEventHandler = Nothing
        '
        'NumericTextBox4
        '
        resources.ApplyResources(Me.NumericTextBox4, "NumericTextBox4")
        Me.NumericTextBox4.KeyPressEventHandler = DoubleKeyPressEventHandler15
        DoubleMinMaxComparer15.MaximumValue = 360
        DoubleMinMaxComparer15.MinimumValue = 0
        Me.NumericTextBox4.MinMaxCompare = DoubleMinMaxComparer15
        Me.NumericTextBox4.Name = "NumericTextBox4"
        Me.NumericTextBox4.PasteEventHandler = DoublePasteEventHandler15
        Me.NumericTextBox4.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox4, resources.GetObject("NumericTextBox4.SuperTooltip"))
        Me.NumericTextBox4.ValidatingEventHandler = DoubleValidatingEventHandler15
        Me.NumericTextBox4.Value = 0
        '
        'StromaTextbox9
        '
        resources.ApplyResources(Me.StromaTextbox9, "StromaTextbox9")
        Me.StromaTextbox9.KeyPressEventHandler = Nothing
        Me.StromaTextbox9.Name = "StromaTextbox9"
        Me.StromaTextbox9.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox9, resources.GetObject("StromaTextbox9.SuperTooltip"))
        Me.StromaTextbox9.ValidatingEventHandler = Nothing
        '
        'SouthWestAngleBox
        '
        resources.ApplyResources(Me.SouthWestAngleBox, "SouthWestAngleBox")
        Me.SouthWestAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.SouthWestAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SouthWestAngleBox.CausesValidation = False
        Me.SouthWestAngleBox.Controls.Add(Me.NumericTextBox1)
        Me.SouthWestAngleBox.Controls.Add(Me.StromaTextbox2)
        Me.SouthWestAngleBox.Controls.Add(Me.StromaTextbox3)
        Me.SouthWestAngleBox.Controls.Add(Me.StromaTextbox4)
        Me.SouthWestAngleBox.Controls.Add(Me.NumericTextBox2)
        Me.SouthWestAngleBox.Controls.Add(Me.StromaTextbox5)
        Me.SouthWestAngleBox.IsEditable = False
        Me.SouthWestAngleBox.IsUserEditable = True
        Me.SouthWestAngleBox.Name = "SouthWestAngleBox"
        Me.SouthWestAngleBox.Prefix = ""
        Me.SouthWestAngleBox.Suffix = ""
        Me.SuperTooltip1.SetSuperTooltip(Me.SouthWestAngleBox, resources.GetObject("SouthWestAngleBox.SuperTooltip"))
        Me.SouthWestAngleBox.TabStop = False
        Me.SouthWestAngleBox.Value = 0
        Me.SouthWestAngleBox.ValueReadOnly = False
        '
        'NumericTextBox1
        '
        resources.ApplyResources(Me.NumericTextBox1, "NumericTextBox1")
        Me.NumericTextBox1.KeyPressEventHandler = DoubleKeyPressEventHandler16
        DoubleMinMaxComparer16.MaximumValue = 360
        DoubleMinMaxComparer16.MinimumValue = 0
        Me.NumericTextBox1.MinMaxCompare = DoubleMinMaxComparer16
        Me.NumericTextBox1.Name = "NumericTextBox1"
        Me.NumericTextBox1.PasteEventHandler = DoublePasteEventHandler16
        Me.NumericTextBox1.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox1, resources.GetObject("NumericTextBox1.SuperTooltip"))
        Me.NumericTextBox1.ValidatingEventHandler = DoubleValidatingEventHandler16
        Me.NumericTextBox1.Value = 0
        '
        'StromaTextbox2
        '
        resources.ApplyResources(Me.StromaTextbox2, "StromaTextbox2")
        Me.StromaTextbox2.KeyPressEventHandler = Nothing
        Me.StromaTextbox2.Name = "StromaTextbox2"
        Me.StromaTextbox2.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox2, resources.GetObject("StromaTextbox2.SuperTooltip"))
        Me.StromaTextbox2.ValidatingEventHandler = Nothing
        '
        'StromaTextbox3
        '
        resources.ApplyResources(Me.StromaTextbox3, "StromaTextbox3")
        Me.StromaTextbox3.KeyPressEventHandler = Nothing
        Me.StromaTextbox3.Name = "StromaTextbox3"
        Me.StromaTextbox3.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox3, resources.GetObject("StromaTextbox3.SuperTooltip"))
        Me.StromaTextbox3.ValidatingEventHandler = Nothing
        '
        'StromaTextbox4
        '
        resources.ApplyResources(Me.StromaTextbox4, "StromaTextbox4")
        Me.StromaTextbox4.KeyPressEventHandler = Nothing
        Me.StromaTextbox4.Name = "StromaTextbox4"
        Me.StromaTextbox4.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox4, resources.GetObject("StromaTextbox4.SuperTooltip"))
        Me.StromaTextbox4.ValidatingEventHandler = Nothing
        '
        'NumericTextBox2
        '
        resources.ApplyResources(Me.NumericTextBox2, "NumericTextBox2")
        Me.NumericTextBox2.KeyPressEventHandler = DoubleKeyPressEventHandler17
        DoubleMinMaxComparer17.MaximumValue = 360
        DoubleMinMaxComparer17.MinimumValue = 0
        Me.NumericTextBox2.MinMaxCompare = DoubleMinMaxComparer17
        Me.NumericTextBox2.Name = "NumericTextBox2"
        Me.NumericTextBox2.PasteEventHandler = DoublePasteEventHandler17
        Me.NumericTextBox2.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox2, resources.GetObject("NumericTextBox2.SuperTooltip"))
        Me.NumericTextBox2.ValidatingEventHandler = DoubleValidatingEventHandler17
        Me.NumericTextBox2.Value = 0
        '
        'StromaTextbox5
        '
        resources.ApplyResources(Me.StromaTextbox5, "StromaTextbox5")
        Me.StromaTextbox5.KeyPressEventHandler = Nothing
        Me.StromaTextbox5.Name = "StromaTextbox5"
        Me.StromaTextbox5.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox5, resources.GetObject("StromaTextbox5.SuperTooltip"))
        Me.StromaTextbox5.ValidatingEventHandler = Nothing
        '
        'NorthAngleBox
        '
        resources.ApplyResources(Me.NorthAngleBox, "NorthAngleBox")
        Me.NorthAngleBox.BackColor = System.Drawing.Color.Transparent
        Me.NorthAngleBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NorthAngleBox.CausesValidation = False
        Me.NorthAngleBox.Controls.Add(Me.NumericTextBox9)
        Me.NorthAngleBox.Controls.Add(Me.StromaTextbox1)
        Me.NorthAngleBox.Controls.Add(Me.StromaTextbox18)
        Me.NorthAngleBox.Controls.Add(Me.StromaTextbox19)
        Me.NorthAngleBox.Controls.Add(Me.NumericTextBox10)
        Me.NorthAngleBox.Controls.Add(Me.StromaTextbox20)
        Me.NorthAngleBox.IsEditable = False
        Me.NorthAngleBox.IsUserEditable = True
        Me.NorthAngleBox.Name = "NorthAngleBox"
        Me.NorthAngleBox.Prefix = ""
        Me.NorthAngleBox.Suffix = ""
        Me.SuperTooltip1.SetSuperTooltip(Me.NorthAngleBox, resources.GetObject("NorthAngleBox.SuperTooltip"))
        Me.NorthAngleBox.TabStop = False
        Me.NorthAngleBox.Value = 0
        Me.NorthAngleBox.ValueReadOnly = False
        '
        'NumericTextBox9
        '
        resources.ApplyResources(Me.NumericTextBox9, "NumericTextBox9")
        Me.NumericTextBox9.KeyPressEventHandler = DoubleKeyPressEventHandler18
        DoubleMinMaxComparer18.MaximumValue = 360
        DoubleMinMaxComparer18.MinimumValue = 0
        Me.NumericTextBox9.MinMaxCompare = DoubleMinMaxComparer18
        Me.NumericTextBox9.Name = "NumericTextBox9"
        Me.NumericTextBox9.PasteEventHandler = DoublePasteEventHandler18
        Me.NumericTextBox9.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox9, resources.GetObject("NumericTextBox9.SuperTooltip"))
        Me.NumericTextBox9.ValidatingEventHandler = DoubleValidatingEventHandler18
        Me.NumericTextBox9.Value = 0
        '
        'StromaTextbox1
        '
        resources.ApplyResources(Me.StromaTextbox1, "StromaTextbox1")
        Me.StromaTextbox1.KeyPressEventHandler = Nothing
        Me.StromaTextbox1.Name = "StromaTextbox1"
        Me.StromaTextbox1.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox1, resources.GetObject("StromaTextbox1.SuperTooltip"))
        Me.StromaTextbox1.ValidatingEventHandler = Nothing
        '
        'StromaTextbox18
        '
        resources.ApplyResources(Me.StromaTextbox18, "StromaTextbox18")
        Me.StromaTextbox18.KeyPressEventHandler = Nothing
        Me.StromaTextbox18.Name = "StromaTextbox18"
        Me.StromaTextbox18.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox18, resources.GetObject("StromaTextbox18.SuperTooltip"))
        Me.StromaTextbox18.ValidatingEventHandler = Nothing
        '
        'StromaTextbox19
        '
        resources.ApplyResources(Me.StromaTextbox19, "StromaTextbox19")
        Me.StromaTextbox19.KeyPressEventHandler = Nothing
        Me.StromaTextbox19.Name = "StromaTextbox19"
        Me.StromaTextbox19.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox19, resources.GetObject("StromaTextbox19.SuperTooltip"))
        Me.StromaTextbox19.ValidatingEventHandler = Nothing
        '
        'NumericTextBox10
        '
        resources.ApplyResources(Me.NumericTextBox10, "NumericTextBox10")
        Me.NumericTextBox10.KeyPressEventHandler = DoubleKeyPressEventHandler19
        DoubleMinMaxComparer19.MaximumValue = 360
        DoubleMinMaxComparer19.MinimumValue = 0
        Me.NumericTextBox10.MinMaxCompare = DoubleMinMaxComparer19
        Me.NumericTextBox10.Name = "NumericTextBox10"
        Me.NumericTextBox10.PasteEventHandler = DoublePasteEventHandler19
        Me.NumericTextBox10.RoundingProvider = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NumericTextBox10, resources.GetObject("NumericTextBox10.SuperTooltip"))
        Me.NumericTextBox10.ValidatingEventHandler = DoubleValidatingEventHandler19
        Me.NumericTextBox10.Value = 0
        '
        'StromaTextbox20
        '
        resources.ApplyResources(Me.StromaTextbox20, "StromaTextbox20")
        Me.StromaTextbox20.KeyPressEventHandler = Nothing
        Me.StromaTextbox20.Name = "StromaTextbox20"
        Me.StromaTextbox20.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.StromaTextbox20, resources.GetObject("StromaTextbox20.SuperTooltip"))
        Me.StromaTextbox20.ValidatingEventHandler = Nothing
        '
        'DrillRigDumpPictureBox
        '
        resources.ApplyResources(Me.DrillRigDumpPictureBox, "DrillRigDumpPictureBox")
        Me.DrillRigDumpPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.DrillRigDumpPictureBox.BackgroundImage = Global.Aegis.My.Resources.dump_convention2
        Me.DrillRigDumpPictureBox.Name = "DrillRigDumpPictureBox"
        Me.SuperTooltip1.SetSuperTooltip(Me.DrillRigDumpPictureBox, resources.GetObject("DrillRigDumpPictureBox.SuperTooltip"))
        Me.DrillRigDumpPictureBox.TabStop = False
        '
        'DrillRigRotationPictureBox
        '
        resources.ApplyResources(Me.DrillRigRotationPictureBox, "DrillRigRotationPictureBox")
        Me.DrillRigRotationPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.DrillRigRotationPictureBox.BackgroundImage = Global.Aegis.My.Resources.rotation_convention2
        Me.DrillRigRotationPictureBox.Name = "DrillRigRotationPictureBox"
        Me.SuperTooltip1.SetSuperTooltip(Me.DrillRigRotationPictureBox, resources.GetObject("DrillRigRotationPictureBox.SuperTooltip"))
        Me.DrillRigRotationPictureBox.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label2, resources.GetObject("Label2.SuperTooltip"))
        '
        'NameTextbox
        '
        resources.ApplyResources(Me.NameTextbox, "NameTextbox")
        Me.NameTextbox.KeyPressEventHandler = Nothing
        Me.NameTextbox.Name = "NameTextbox"
        Me.NameTextbox.PasteEventHandler = Nothing
        Me.SuperTooltip1.SetSuperTooltip(Me.NameTextbox, resources.GetObject("NameTextbox.SuperTooltip"))
        Me.NameTextbox.ValidatingEventHandler = Nothing
        '
        'abortButton
        '
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.abortButton.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.abortButton.Name = "abortButton"
        Me.abortButton.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.SuperTooltip1.SetSuperTooltip(Me.abortButton, resources.GetObject("abortButton.SuperTooltip"))
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.okButton.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.okButton.Name = "okButton"
        Me.okButton.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.SuperTooltip1.SetSuperTooltip(Me.okButton, resources.GetObject("okButton.SuperTooltip"))
        '
        'RibbonBar2
        '
        resources.ApplyResources(Me.RibbonBar2, "RibbonBar2")
        Me.RibbonBar2.AutoOverflowEnabled = True
        Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.ContainerControlProcessDialogKey = True
        Me.RibbonBar2.DragDropSupport = True
        Me.RibbonBar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PrintButton, Me.ImportButton, Me.ExportButton})
        Me.RibbonBar2.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.RibbonBar2.Name = "RibbonBar2"
        Me.RibbonBar2.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar2, resources.GetObject("RibbonBar2.SuperTooltip"))
        Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.TitleVisible = False
        '
        'AngularConvention
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GradientPanel1)
        Me.Controls.Add(Me.RibbonBar2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AngularConvention"
        Me.SuperTooltip1.SetSuperTooltip(Me, resources.GetObject("$this.SuperTooltip"))
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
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

End Class
End Namespace
