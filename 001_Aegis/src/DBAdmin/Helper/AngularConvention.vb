' Designer-side part of a child form for editing an angular convention: it declares the binding
' text boxes, angle entry boxes, pictures and OK/abort buttons, and it also holds the constructor
' and the disposal logic. The constructor builds the controls first, then stores the settings,
' converter and notation it is given, and only then fills the controls. Dispose releases the
' designer's component container before handing off to the base form.
Namespace DBAdmin.Helper
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class AngularConvention
        Inherits ChildFormSuperClass

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' WithEvents lets handler methods in the other parts of this partial class attach to these
        ''' controls through Handles clauses; they hold Nothing until InitializeComponent assigns
        ''' them.
        ''' </summary>
        Friend WithEvents NameNumericTextBox As CalteNor.Common.BindingComponents.NumericTextBox
        Friend WithEvents NamePrefixTextbox As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents NameSuffixTextbox As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents StromaTextbox14 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents StromaTextbox15 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents StromaTextbox21 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents NumericTextBox11 As CalteNor.Common.BindingComponents.NumericTextBox
        Friend WithEvents StromaTextbox22 As CalteNor.Common.BindingComponents.StromaTextbox
        ''' <summary>
        ''' The four AngleEntryBoxes fields, East, SouthEast, SouthWest and North, are each preceded
        ''' by a run of numeric and Stroma text boxes. They come from a different namespace than the
        ''' binding text boxes.
        ''' </summary>
        Friend WithEvents EastAngleBox As CalteNor.Common.Components.AngleEntryBoxes
        Friend WithEvents NumericTextBox5 As CalteNor.Common.BindingComponents.NumericTextBox
        Friend WithEvents StromaTextbox10 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents StromaTextbox11 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents StromaTextbox12 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents NumericTextBox6 As CalteNor.Common.BindingComponents.NumericTextBox
        Friend WithEvents StromaTextbox13 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents SouthEastAngleBox As CalteNor.Common.Components.AngleEntryBoxes
        Friend WithEvents NumericTextBox3 As CalteNor.Common.BindingComponents.NumericTextBox
        Friend WithEvents StromaTextbox6 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents StromaTextbox7 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents StromaTextbox8 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents NumericTextBox4 As CalteNor.Common.BindingComponents.NumericTextBox
        Friend WithEvents StromaTextbox9 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents SouthWestAngleBox As CalteNor.Common.Components.AngleEntryBoxes
        Friend WithEvents NumericTextBox1 As CalteNor.Common.BindingComponents.NumericTextBox
        Friend WithEvents StromaTextbox2 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents StromaTextbox3 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents StromaTextbox4 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents NumericTextBox2 As CalteNor.Common.BindingComponents.NumericTextBox
        Friend WithEvents StromaTextbox5 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents NorthAngleBox As CalteNor.Common.Components.AngleEntryBoxes
        Friend WithEvents NumericTextBox9 As CalteNor.Common.BindingComponents.NumericTextBox
        Friend WithEvents StromaTextbox1 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents StromaTextbox18 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents StromaTextbox19 As CalteNor.Common.BindingComponents.StromaTextbox
        Friend WithEvents NumericTextBox10 As CalteNor.Common.BindingComponents.NumericTextBox
        Friend WithEvents StromaTextbox20 As CalteNor.Common.BindingComponents.StromaTextbox
        ''' <summary>
        ''' The two picture boxes are named for drill rig dump and rotation, matching the two kinds
        ''' of convention the constructor summary mentions.
        ''' </summary>
        Friend WithEvents DrillRigDumpPictureBox As System.Windows.Forms.PictureBox
        Friend WithEvents DrillRigRotationPictureBox As System.Windows.Forms.PictureBox
        Friend WithEvents Label2 As System.Windows.Forms.Label
        ''' <summary>
        ''' Both buttons are DevComponents DotNetBar ButtonX controls rather than standard WinForms
        ''' buttons.
        ''' </summary>
        Friend WithEvents abortButton As DevComponents.DotNetBar.ButtonX
        Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
        Friend WithEvents NumericTextBox18 As CalteNor.Common.BindingComponents.NumericTextBox
        Friend WithEvents StromaTextbox35 As CalteNor.Common.BindingComponents.StromaTextbox

        ''' <summary>
        ''' Shows a rotation or dump convention (the caller passes a copy) for editing; OK takes
        ''' the edited fields into CurrentAngularConvention.
        ''' </summary>
        Public Sub New(ByVal globalSettings As GlobalSettings, ByVal angularConverter As UUBase.Common.Classes.AngularConverter, ByVal conventionNotation As ConventionNotation)
            InitializeComponent()
            _global = globalSettings
            ' CurrentAngularConvention and converter are both set from the same angularConverter
            ' argument, and notation and helpNotation both from the same conventionNotation
            ' argument, so each pair starts out equal.
            CurrentAngularConvention = angularConverter
            converter = angularConverter
            notation = conventionNotation
            helpNotation = conventionNotation
            ' Filling comes last so that the settings, converter and notation fields are already
            ' assigned when the controls are populated.
            FillControlsData()
        End Sub

        Private bindingController As CalteNor.Common.Databinding.RecursiveDataBindingController
        Private notation As ConventionNotation
        Private converter As UUBase.Common.Classes.AngularConverter
        Private conventionFlag As Boolean

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                ' components is Nothing when the designer added no container-owned components.
                ' When disposing is False, managed objects are left alone.
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                ' Placing the base call in Finally means the base form is still disposed even if
                ' disposing the component container throws.
                MyBase.Dispose(disposing)
            End Try
        End Sub
    End Class
End Namespace
