Imports CalteNor.DeselectableCheckboxAdvTree
Imports DevComponents.AdvTree
Public Class BMESelectRingsControl

    <System.ComponentModel.Localizable(True)>
    Public Property Title As String
        Get
            Return _Title
        End Get
        Set(value As String)
            _Title = value
            lbl_title.Text = _Title
        End Set
    End Property
    ''' <summary>
    ''' Hidden from designer serialization, so the controller must be assigned in code at runtime.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Controller As BMESelectRingsController
        Get
            Return _controller
        End Get
        Set(value As BMESelectRingsController)
            ' Reassigning the same controller returns early, so the tree is not rebuilt.
            If _controller Is value Then Return
            _controller = value
            ' Clearing the controller leaves the tree showing the last scenario's rings.
            If _controller Is Nothing Then Return
            ' Fills the tree from the new controller's scenario as soon as it is attached.
            DisplayRingsTree.UpdateTree(_controller.Scenario, Nothing)
        End Set
    End Property

    Private _Title As String

    Private _controller As BMESelectRingsController

    ''' <summary>
    ''' Accumulate ring selection from the DisplayRings
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DisplayRingsTree_AfterRecursiveCheck(ByVal sender As Object, ByVal e As DevComponents.AdvTree.AdvTreeCellEventArgs) Handles DisplayRingsTree.AfterRecursiveCheck
        ' Checks made before a controller is assigned are not recorded anywhere.
        If _controller Is Nothing Then Return
        ' Sends the tree's whole current selection each time, not just the cell that changed.
        _controller.UpdateSelectedRings(DisplayRingsTree.GetSelectedRings)
    End Sub
End Class
