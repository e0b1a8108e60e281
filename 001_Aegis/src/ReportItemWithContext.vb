''' <summary>
''' Base class for report items that work out which scenario, blast, ring set and ring they show
''' from the project, any explicitly assigned objects and an index. Each context setter passes its
''' value to the base class, stores it and calls assignContext. That method copies the assigned
''' objects into the working fields, then uses Context and _index to pick entries from the parent
''' collections, and finally calls ContextChanged for subclasses. Only _index is streamed after the
''' base data; the object references are not written.
''' </summary>
Public MustInherit Class ReportItemWithContext
    Inherits RectangleItem

    Protected _project As Project
    Protected _scenario As Scenario
    Private _assignedScenario As Scenario
    Protected _index As Integer
    Protected _blast As Blast
    Private _assignedBlast As Blast
    Private _assignedRingSet As RingSet
    Protected _ringSet As RingSet
    Protected _ring As RingEntity

    ''' <summary>
    ''' Called at the end of assignContext but not when License.isXlite makes it exit early; it is
    ''' empty here so subclasses can override it.
    ''' </summary>
    Protected Overridable Sub ContextChanged()
    End Sub

    Public Function GetProject() As Project
        Return _project
    End Function

    Public Overrides WriteOnly Property Project() As Project
        Set(value As Project)
            MyBase.Project = value
            _project = value
            ' There is no equality guard here, so assigning the same project again still
            ' re-resolves the context.
            assignContext()
        End Set
    End Property

    Public Overrides WriteOnly Property Scenario() As Scenario
        Set(value As Scenario)
            MyBase.Scenario = value

            ' if we are already assigned to this scenario, return
            If _assignedScenario Is value Then Return
            ' The reference check above means assigning the same scenario twice skips resolution,
            ' although the base setter has already run.
            _assignedScenario = value
            assignContext()
        End Set
    End Property

    Public Overrides WriteOnly Property Index() As Integer
        Set(value As Integer)
            MyBase.Index = value
            ' _index starts at 0, so setting Index to 0 on a new instance returns here and does
            ' not call assignContext. The same happens when the value read by ReadFromStream is
            ' set again.
            If _index = value Then Return
            _index = value
            assignContext()
        End Set
    End Property

    Public Overrides WriteOnly Property Blast() As Blast
        Set(value As Blast)
            MyBase.Blast = value
            ' if we are assigned to a blast, return
            If _assignedBlast Is value Then Return
            _assignedBlast = value
            assignContext()
        End Set
    End Property

    Public Overrides WriteOnly Property RingSet As RingSet
        Set(value As RingSet)
            MyBase.RingSet = value
            ' Unlike Scenario and Blast, this setter has no guard and always resolves again.
            _assignedRingSet = value
            assignContext()
        End Set
    End Property

    ''' <summary>
    ''' assigns the appropriate values for blast, scenario, ring set and ring
    ''' based on the context
    ''' </summary>
    Protected Sub assignContext()
        If (License.isXlite) Then
            ' The working fields keep their previous values and ContextChanged is not raised.
            Exit Sub
        End If

        ' A Nothing assignment leaves the previous working value in place rather than clearing it.
        If _assignedBlast IsNot Nothing Then _blast = _assignedBlast
        If _assignedRingSet IsNot Nothing Then _ringSet = _assignedRingSet
        If _assignedScenario IsNot Nothing Then _scenario = _assignedScenario

        Select Case Context
            Case IReportItem.ItemContext.RingSet
                ' if we have an assigned scenario then don't override it by checking the project scenarios
                ' this will accidentally alter the getPattern() result
                If _assignedScenario Is Nothing AndAlso _project IsNot Nothing AndAlso _index >= 0 AndAlso _index < _project.Scenarios.Count Then
                    _scenario = _project.Scenarios(_index)
                End If
                ' This index lookup overwrites any ring set copied from _assignedRingSet above.
                If _scenario IsNot Nothing AndAlso _index >= 0 AndAlso _index < _scenario.RingSets.Count Then
                    _ringSet = _scenario.RingSets(_index)
                End If
                ' The assigned blast's ring sets are checked last, so they win. For example, with
                ' _index 2, a scenario holding 3 ring sets and a blast holding 5, _ringSet becomes
                ' the blast's third ring set.
                If _assignedBlast IsNot Nothing AndAlso _assignedBlast.Ringsets IsNot Nothing Then
                    If _index < _assignedBlast.Ringsets.Count AndAlso _index >= 0 Then
                        _ringSet = _assignedBlast.Ringsets.Item(_index)
                    End If
                End If

            Case IReportItem.ItemContext.Scenario
                If _assignedScenario Is Nothing AndAlso _project IsNot Nothing AndAlso _index >= 0 AndAlso _index < _project.Scenarios.Count Then
                    _scenario = _project.Scenarios(_index)
                End If

            Case IReportItem.ItemContext.Blast
                ' The scenario used here may come from an assignment or from an earlier pass,
                ' since this case never resolves one itself.
                If _assignedBlast Is Nothing AndAlso _scenario IsNot Nothing AndAlso _index >= 0 AndAlso _index < _scenario.Blasts.Count Then
                    _blast = _scenario.Blasts(_index)
                End If

            Case IReportItem.ItemContext.Ring
                If _assignedScenario Is Nothing AndAlso _project IsNot Nothing AndAlso _index >= 0 Then            'add the ring context so the blast can be accessed
                    If _index < _project.Scenarios.Count Then
                        _scenario = _project.Scenarios(_index)
                    End If
                End If
                ' The assigned ring set is preferred over the blast. If _index is out of range for
                ' both, _ring keeps its previous value.
                If _assignedRingSet IsNot Nothing AndAlso _index >= 0 AndAlso _index < _assignedRingSet.RingEntities.Count Then
                    _ring = _assignedRingSet.RingEntities(_index)
                ElseIf _assignedBlast IsNot Nothing AndAlso _index >= 0 AndAlso _index < _assignedBlast.RingEntities.Count Then
                    _ring = _assignedBlast.RingEntities(_index)
                End If

            Case IReportItem.ItemContext.Slot
                ' if we reference an index within the ring entity set then
                ' use this as the value
                If _assignedRingSet IsNot Nothing AndAlso _index >= 0 AndAlso _index < _assignedRingSet.RingEntities.Count Then
                    _ring = _assignedRingSet.RingEntities(_index)
                ElseIf _assignedBlast IsNot Nothing AndAlso _index >= 0 AndAlso _index < _assignedBlast.RingEntities.Count Then
                    _ring = _assignedBlast.RingEntities(_index)
                End If
        End Select

        ContextChanged()
    End Sub

    Public Overrides Sub ReadFromStream(inputStream As System.IO.Stream)
        MyBase.ReadFromStream(inputStream)            ' first read the base class

        Dim binaryReader As New System.IO.BinaryReader(inputStream)
        ' This sets the field directly without calling assignContext, and it must follow the base
        ' data to match the order in WriteToStream.
        _index = binaryReader.ReadInt32
    End Sub

    ''' <summary>
    ''' write the block out to the stream
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub WriteToStream(outputStream As System.IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim writer As New System.IO.BinaryWriter(outputStream)
        MyBase.WriteToStream(outputStream, saveAsReleaseVersion)
        ' The index is written after the base class data, which is the order ReadFromStream
        ' expects.
        writer.Write(_index)
    End Sub
End Class
