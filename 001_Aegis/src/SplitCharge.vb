' A dialog that reads split distances from the collar and a stemming length from its textboxes. On
' OK it writes them, with the apply-to-all-holes flag, as strings into the global string map, then
' closes. The two properties read the textboxes directly.
Imports CalteNor.Common.BindingComponents
Imports UUBase.Common.Extensions

Partial Public Class SplitCharge
    Public Shared DISTANCE_FROM_COLLAR_KEY As String
    Public Shared STEMMING_LENGTH_COLLAR_KEY As String
    Public Shared APPLY_TO_ALL_HOLES_KEY As String
    
    ''' <summary>
    ''' The key strings are loaded from resources once, before the class is first used, so every
    ''' instance writes the same map entries.
    ''' </summary>
    Shared Sub New()
        DISTANCE_FROM_COLLAR_KEY = My.Resources.Keys.衒番轹蒹麳麰
        STEMMING_LENGTH_COLLAR_KEY = My.Resources.Keys.衒番轹娺场ぴで
        APPLY_TO_ALL_HOLES_KEY = My.Resources.Keys.衒番轹容谯洶
    End Sub

    ''' <summary>Asks where to split a hole's charge (distances from the collar) and the stemming between the parts.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
    End Sub
    Public ReadOnly Property SplitDistanceFromCollar As List(Of Double)
        Get
            Return DistanceFromCollarTextbox.Values
        End Get
    End Property
    Public ReadOnly Property StemmingLength As Double
        Get
            Return StemmingLengthTextbox.Value
        End Get
    End Property
    Private Sub OkButton_Click(sender As System.Object, e As System.EventArgs) Handles OkButton.Click
        Me.OkButton.Focus()
        Dim num_result As List(Of Double) = DistanceFromCollarTextbox.Values
        ' Sorting puts the stored distances in ascending order; for example, 7, 3, 5 is saved as
        ' 3, 5, 7.
        num_result.Sort()
        ' Numbers are joined with a separator taken from resources, and each number is formatted
        ' with the current culture.
        _global.StringMap(DISTANCE_FROM_COLLAR_KEY) = String.Join(My.Resources.Keys.一般貼ける稀少薄, (From this_num In num_result Select numberText = this_num.ToString))
        _global.StringMap(STEMMING_LENGTH_COLLAR_KEY) = StemmingLengthTextbox.Value.ToString
        _global.StringMap(APPLY_TO_ALL_HOLES_KEY) = ApplyToAllHolesCheckbox.Checked.ToString
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel closes the form without writing anything to the string map.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
