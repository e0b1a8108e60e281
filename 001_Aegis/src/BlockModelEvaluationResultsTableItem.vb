' Builds a two-column report table of a ring's block-model evaluation results: volume, tonnage and
' density, followed by every attribute of each mesh result. populate fills the inherited _data
' rows from _ring and _project. When the project is not metric, it converts the three totals to
' imperial units. It then hands off to the base populate. When the ring, the project or any
' evaluation is missing, the table shrinks to a single message row.
Imports Aegis.My.Resources

Public Class BlockModelEvaluationResultsTableItem
    Inherits TableItem

    ''' <summary>The item as the report editor's menus insert it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ' Field values come only from the stream, because the parameterless constructor sets
        ' nothing.
        ReadFromStream(inputStream)
    End Sub

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            ' The item is tied to a ring, which is the source populate reads through _ring.
            Return IReportItem.ItemContext.Ring
        End Get
    End Property

    Public Overrides ReadOnly Property tableName() As String
        Get
            Return My.Resources.UI_Strings.str_Block_Model_Evaluation_Results_Table
        End Get
    End Property

    Protected Overrides Sub populate()
        ' Any missing input yields a one-cell row holding the no-evaluations message, and the
        ' method returns before the base populate is called.
        If _ring Is Nothing OrElse _ring.HasEvaluations = False OrElse _project Is Nothing Then
            ReDim _data(0)
            _data(0) = New String() {UI_Strings.str_No_Evaluations}
            Return
        Else
            Dim allText As New List(Of String())
            ' Three precisions are used: volume and tonnage to the nearest 0.1, density to 0.001,
            ' and mesh attributes to 0.00001.
            Dim roundPt = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.RoundToNearest, 0.1)
            Dim roundHt = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.RoundToNearest, 0.001)
            Dim roundAt = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.RoundToNearest, 0.00001)
            Dim lengthConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.FeetAndInches)
            Dim tonConverter = New UUBase.Common.Math.Units.WeightConverter(UUBase.Common.Math.Units.Weight.unit.tonn, UUBase.Common.Math.Units.Weight.unit.Ton)
            Dim volConverter = New UUBase.Common.Math.Units.VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.Meter3, UUBase.Common.Math.Units.Volume.Unit.CubicYard)
            Dim dConverter = New UUBase.Common.Math.Units.DensityConverter(UUBase.Common.Math.Units.Density.unit.Kg_m3, UUBase.Common.Math.Units.Density.unit.Ton_yd3)
            Dim isMetric = _project.Metric
            Dim value As Double
            Dim labelText As String
            ' The title row pads its second cell with an empty string so every row has a label and
            ' a value.
            allText.Add(New String() {UI_Strings.str_Block_Model_Evaluation_Results, String.Empty})
            ' Ring values are used as they are for metric projects and otherwise passed through
            ' ConvertFromBase, so the ring is read as reporting in the converters' source units.
            value = If(isMetric, _ring.GetEvaluationVolume(), volConverter.ConvertFromBase(_ring.GetEvaluationVolume()))
            labelText = String.Format("{0} ({1})", UI_Strings.str_Volume, If(isMetric, UI_Strings.String2979, UI_Strings.str_ft))
            allText.Add(New String() {labelText, roundPt.RoundToString(value)})
            value = If(isMetric, _ring.GetEvaluationTonnage(), tonConverter.ConvertFromBase(_ring.GetEvaluationTonnage()))
            labelText = String.Format("{0} ({1})", UI_Strings.str_Tonnage, If(isMetric, UI_Strings.String3796, UI_Strings.str_ton1))
            allText.Add(New String() {labelText, roundPt.RoundToString(value)})
            value = If(isMetric, _ring.GetEvaluationDensity(), dConverter.ConvertFromBase(_ring.GetEvaluationDensity()))
            labelText = String.Format("{0} ({1})", UI_Strings.str_Density, If(isMetric, UI_Strings.str_cc, UI_Strings.str_SG))
            allText.Add(New String() {labelText, roundHt.RoundToString(value)})

            Dim meshResultList = _ring.GetAllMeshResults()
            ' A mesh name prefix is needed to tell attributes apart only when more than one result
            ' exists, for example "MeshA: Grade" rather than just "Grade".
            Dim hasMultipleMeshes = meshResultList.Count > 1

            For Each result In meshResultList
                ' Null results and results without attributes add no rows.
                If result IsNot Nothing Then
                    If result.Attributes.Count > 0 Then
                        ' Sorting a copied key list gives the attribute rows a stable sorted order
                        ' regardless of dictionary order.
                        Dim sortedAttributes = result.Attributes.Keys.ToList()
                        sortedAttributes.Sort()
                        For Each sAttributeName In sortedAttributes
                            Dim attributeLabel As String

                            If hasMultipleMeshes Then
                                attributeLabel = String.Format("{0}: {1}", result.Name, sAttributeName)
                            Else
                                attributeLabel = sAttributeName
                            End If
                            allText.Add(New String() {attributeLabel, roundAt.RoundToString(result.Attributes.Item(sAttributeName))})
                        Next
                    End If
                End If
            Next


            ' Replacing _data wholesale means rows from an earlier call never persist.
            _data = allText.ToArray()
        End If ' _ring.HasEvaluations

        ' This is reached only on the evaluation path, and the base class works from the _data
        ' just built.
        MyBase.populate()
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return UI_Strings.str_Block_Model_Evaluation_Results
        End Get
    End Property
End Class
