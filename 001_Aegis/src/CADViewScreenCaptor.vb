' Lets the user frame a snapshot of the open project's ring sets in a separate CAD viewport and
' returns it as an image. The constructor copies the active project's scenarios, or starts with an
' empty list if there is no active project. When the viewport loads, every copied ring entity is
' added to it. OK renders the viewport into CapturedImage and closes with DialogResult.OK. Cancel
' closes with DialogResult.Cancel and leaves the image as it was.
Imports DevComponents.DotNetBar
Imports UU_CAD
Imports CalteNor.Common
Imports CalteNor.Common.Databinding
Imports Lansaren.Data

Public Class CADViewScreenCaptor

#Region "CAD mesh to refresh periodically"
    Public Property CADMeshes As List(Of UU_CAD.CADMesh)
#End Region


    Public Property Scenarios As List(Of Scenario)

    Public Property CapturedImage As Image

    ''' <summary>
    ''' The capture window of a report's CAD image: the viewport shows copies of the open project's
    ''' scenarios (ring sets and rings), so the project's own entities stay in the main viewport.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' The null-conditional check also covers a missing globalSettings. In that case the list
        ' is empty and the viewport shows nothing.
        Scenarios = If(globalSettings?.ActiveProject Is Nothing, New List(Of Scenario), _DeepCopy(globalSettings.ActiveProject.Scenarios))
    End Sub

    Private Sub _InitializeBinding()
        ' Binds each listed display property of the viewport to the property of the same name in
        ' the "cad" binding group. This makes the capture look like the main viewport's settings.
        With _globalBindings.BindingProperty("cad")
            .Add(CadViewport, NameOf(CADViewportControl.BackColor), NameOf(CADViewportControl.BackColor))
            .Add(CadViewport, NameOf(CADViewportControl.Wireframe), NameOf(CADViewportControl.Wireframe))
            .Add(CadViewport, NameOf(CADViewportControl.ShowSilhouettes), NameOf(CADViewportControl.ShowSilhouettes))
            .Add(CadViewport, NameOf(CADViewportControl.DrawArrowHead), NameOf(CADViewportControl.DrawArrowHead))
            .Add(CadViewport, NameOf(CADViewportControl.DrawSurface), NameOf(CADViewportControl.DrawSurface))
            .Add(CadViewport, NameOf(CADViewportControl.DisplayHints), NameOf(CADViewportControl.DisplayHints))
            .Add(CadViewport, NameOf(CADViewportControl.HintWindowTextColor), NameOf(CADViewportControl.HintWindowTextColor))
            .Add(CadViewport, NameOf(CADViewportControl.HintWindowBackgroundColor), NameOf(CADViewportControl.HintWindowBackgroundColor))
            .Add(CadViewport, NameOf(CADViewportControl.ViewportTextFont), NameOf(CADViewportControl.ViewportTextFont))
            .Add(CadViewport, NameOf(CADViewportControl.ViewportTextInsideColor), NameOf(CADViewportControl.ViewportTextInsideColor))
            .Add(CadViewport, NameOf(CADViewportControl.ViewportTextOutlineColor), NameOf(CADViewportControl.ViewportTextOutlineColor))
            .Add(CadViewport, NameOf(CADViewportControl.ViewportTextOutlineThickness), NameOf(CADViewportControl.ViewportTextOutlineThickness))
        End With
    End Sub


    ''' <summary>
    ''' Deep copy of a list of ohter scenarios. Only RingSets and RingEntities are deep copied => not discrete wires and surface meshes
    ''' </summary>
    ''' <param name="scens"></param>
    ''' <returns></returns>
    Private Function _DeepCopy(scens As IEnumerable(Of Scenario)) As List(Of Scenario)
        Dim result As New List(Of Scenario)
        For Each s In scens
            Dim copyS As New Scenario(s.ID)
            For Each rs In s.RingSets
                Dim copyRs As New RingSet(rs.ID, rs.Source, rs.SourceFile, rs.ReferenceLine, rs.Drill)
                ' The visibility flags are carried over so the capture hides the same ring sets
                ' and rings as the project does.
                copyRs.Visible = rs.Visible
                copyS.RingSets.Add(copyRs)
                For Each r In rs.RingEntities
                    Dim copyRing As New RingEntity(r.Ring)
                    copyRing.Visible = r.Visible
                    copyRs.RingEntities.Add(copyRing)
                Next
            Next
            result.Add(copyS)
        Next

        Return result
    End Function

    ''' <summary>
    ''' This relies on the constructor having filled Scenarios before the viewport loads. Each ring
    ''' is added once, in scenario, then ring-set, then ring order.
    ''' </summary>
    Private Sub LoadBlocksGraph(sender As Object, e As EventArgs) Handles CadViewport.Load
        For Each s In Scenarios
            For Each rs In s.RingSets
                For Each r As RingEntity In rs.RingEntities
                    Me.CadViewport.CADEntities.Add(r)
                Next
            Next
        Next
    End Sub


    Private Sub _UpdateAndZoomFit()
        ' Invalidate only queues a repaint. ZoomFit then fits the view to the entities.
        Me.CadViewport.Invalidate()
        Me.CadViewport.ZoomFit()
    End Sub


    Private Sub _OK(sender As Object, e As EventArgs) Handles btn_ok.Click
        ' This renders whatever pan and zoom the user has set at the moment of clicking. Callers
        ' read CapturedImage after the dialog returns OK.
        Me.CapturedImage = Me.CadViewport.RenderToBitmap()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub _Cancel(sender As Object, e As EventArgs) Handles btn_cancel.Click
        ' CapturedImage is not assigned here, so callers tell the two outcomes apart by
        ' DialogResult.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
