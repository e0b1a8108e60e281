' A drop-down button item for choosing a line weight, either from six preset rows with sample
' strokes or by typing a value. Every choice goes through the SelectedLineWeight setter: a preset
' button's Click or Enter in the text box assigns the weight. The setter then rebuilds all
' sub-items so the check mark and text reflect the new weight, and raises SelectedWidthChanged.
Imports DevComponents.DotNetBar
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports UUBase.Common.Math
Imports UUException


Public Class LineWidthItem
    Inherits ButtonItem

    ''' <summary>
    ''' Fires whenever the width of the line changed
    ''' </summary>
    ''' <param name="sender">The LinewidthItem</param>
    Public Event SelectedWidthChanged(sender As LineWidthItem)
    ''' <summary>
    ''' The backing field starts at 0, and rows are built only by the setter, so the item has no
    ''' sub-items until a weight other than 0 is first assigned.
    ''' </summary>
    Private oSelectedLineWeight As Double
    Public Property SelectedLineWeight() As Double
        Get
            Return Me.oSelectedLineWeight
        End Get
        Set(value As Double)
            ' Differences under 0.001 count as equal, so assigning 2.0005 after 2 neither rebuilds
            ' nor raises the event.
            If (Not (Math.Abs(Me.oSelectedLineWeight - value) < 0.001)) Then
                Me.oSelectedLineWeight = value
                Me.BuildItems()
                RaiseEvent SelectedWidthChanged(Me)
            End If
        End Set
    End Property

    Private Sub BuildItems()
        ' The whole list is rebuilt rather than updated, so the old rows, check state and text box
        ' are discarded.
        Me.SubItems.Clear()
        Dim weightRounding As Rounding = New Rounding(Rounding.RoundingOptions.RoundToValue, 1)
        Dim lineWeight As Single = 1.0F
        ' The loop runs for 1, 2, 3, 4, 5 and 6, giving six preset rows.
        Do While lineWeight <= 6
            Dim row As DevComponents.DotNetBar.ItemContainer = New DevComponents.DotNetBar.ItemContainer With {.ItemSpacing = 2, .VerticalItemAlignment = eVerticalItemsAlignment.Middle, .FixedSize = New Size(200, 25)}
            Dim rowLabel As LabelItem = New LabelItem(lineWeight.ToString, lineWeight.ToString) With {.Width = 50, .TextAlignment = StringAlignment.Far}
            ' The 0.01 check tolerance is looser than the setter's 0.001, so a typed 3.005 marks
            ' the 3 row as checked.
            Dim rowButton As ButtonItem = New ButtonItem With {.Image = Me.CreateLineThicknessImage(lineWeight, 135, 15), .Checked = Math.Abs(Me.SelectedLineWeight - lineWeight) < 0.01}
            ' The weight is stored as a Single because LineWidthItemClicked only accepts Single
            ' tags.
            rowButton.Tag = lineWeight
            row.SubItems.AddRange(New BaseItem() {rowLabel, rowButton})
            AddHandler rowButton.Click, AddressOf LineWidthItemClicked
            Me.SubItems.Add(row)
            lineWeight += 1
        Loop

        ' BeginGroup separates the free-entry row from the preset rows.
        Dim weightRow As DevComponents.DotNetBar.ItemContainer = New DevComponents.DotNetBar.ItemContainer With {.ItemSpacing = 2, .FixedSize = New System.Drawing.Size(200, 25), .VerticalItemAlignment = eVerticalItemsAlignment.Middle, .BeginGroup = True}
        weightRow.SubItems.Add(New LabelItem(String.Empty, My.Resources.Strings.str_Weight) With {.Width = 50, .TextAlignment = StringAlignment.Far})
        Dim weightText As TextBoxItem = New TextBoxItem With {.TextBoxWidth = 50}
        weightText.Text = weightRounding.RoundToString(Me.SelectedLineWeight)
        AddHandler weightText.KeyUp, AddressOf LineWidthEnterPressed
        weightRow.SubItems.Add(weightText)
        Me.SubItems.Add(weightRow)
    End Sub

    Public Function CreateLineThicknessImage(ByVal weight As Double, ByVal width As Integer, ByVal height As Integer) As Image
        ' Pen width equals the weight, centred on y = height \ 2 (7 for a height of 15), from x =
        ' 1 to width - 2.
        Dim result As Bitmap = New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(result)

            Using p As Pen = New Pen(Brushes.Black, CSng(weight))
                g.DrawLine(p, 1, height \ 2, width - 2, height \ 2)
            End Using
        End Using

        Return result
    End Function

    Public Sub LineWidthItemClicked(sender As Object, e As EventArgs)
        Dim clickedButton As ButtonItem = TryCast(sender, ButtonItem)
        If Not clickedButton Is Nothing AndAlso (TypeOf clickedButton.Tag Is Single) Then
            Dim f As Single = CType(clickedButton.Tag, Single)
            ' This goes through the property setter, which rebuilds the rows and raises
            ' SelectedWidthChanged.
            Me.SelectedLineWeight = f
        End If
    End Sub

    Public Sub LineWidthValueChanged(tItem As TextBoxItem)
        If Not tItem Is Nothing Then
            Dim enteredWidth As Single = 0.0F

            ' Text that does not parse, or a value outside (0, 20] such as 25 or -1, is not
            ' applied; the text box is reset to the current weight instead.
            If (Not Single.TryParse(tItem.Text, enteredWidth)) OrElse enteredWidth <= 0 OrElse enteredWidth > 20 Then
                Dim weightRounding As Rounding = New Rounding(Rounding.RoundingOptions.RoundToValue, 1)
                tItem.Text = weightRounding.RoundToString(Me.SelectedLineWeight)
            Else
                Me.SelectedLineWeight = enteredWidth
            End If
        End If
    End Sub

    Public Sub LineWidthEnterPressed(sender As Object, e As KeyEventArgs)
        Dim textBox As TextBoxItem = TryCast(sender, TextBoxItem)
        If Not textBox Is Nothing AndAlso e.KeyCode = Keys.Enter Then
            ' The popup is closed before the entered value is applied.
            Dim parentButton As ButtonItem = TryCast(Me.Parent, ButtonItem)
            If Not parentButton Is Nothing Then
                parentButton.ClosePopup()
            End If

            Me.LineWidthValueChanged(textBox)
        End If
    End Sub

End Class
