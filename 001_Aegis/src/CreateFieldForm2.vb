' Computes a scalar field over a blast with one of three models (Klein, Holmberg or Liu), shows it
' on the blast as a preview while the user changes the inputs, and keeps it only when OK is
' pressed. The constructor restores the last accepted inputs from the global StringMap. The Load
' handler then fills the Holmberg grid from the blast's charges and sets ForceComputation; from
' then on, each change to resolution, margin, model or a Holmberg cell restarts the computation.
' Each run uses a new worker thread that builds a voxel rock definition, runs the chosen field
' builder, and posts progress, errors and the finished field back through the UI
' SynchronizationContext. A newer run first cancels and joins the older one. OK writes the inputs,
' the merged Holmberg rows and the white value for each model back to the StringMap; closing
' without OK gives the blast back its original field.
Imports calmeZo.Aegis.Base
Imports Aegis.Extensions

Imports System.ComponentModel
Imports System.Globalization
Imports System.Threading

Imports UUBase.Common.Math.Geometry
Imports UUBase.FragmentationCalculation
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math

Imports System.IO

Public Class CreateFieldForm2
    Inherits ChildFormSuperClass

#Region "Class - HolmbergCoefficents"

    ''' <summary>
    ''' One row of the Holmberg grid and of the saved coefficient list. ExplosiveId together with
    ''' Diameter identifies a row. K, alpha and beta are passed to HolmbergFieldBuilder as a triple
    ''' in that order.
    ''' </summary>
    Public Class HolmbergCoefficents

        Public Property Diameter As Double
        Public Property ExplosiveId As String

        Public Property K As Double
        Public Property alpha As Double
        Public Property beta As Double

    End Class

#End Region

#Region "Enum - FieldType"

    ''' <summary>
    ''' OK stores the integer value of each member under the field-type and white-value keys, and
    ''' the constructor casts it back, so reordering or inserting members changes what saved
    ''' settings mean.
    ''' </summary>
    Public Enum FieldType

        Klein
        Holmberg
        Liu

    End Enum

#End Region

#Region "Properties"

#Region "Fields"
    Private _viewport As UU_CAD.CADViewportControl
    Private _blast As Blast
    ''' <summary>
    ''' Keys under which OK stores each input in the global StringMap and from which the constructor
    ''' restores them; all are set in the constructor.
    ''' </summary>
    Private resolutionKey As String
    Private computeMarginKey As String
    Private fieldTypeKey As String
    Private holmbergCoefficientsKey As String
    Private whiteValuesKey As String
    Private a1Key As String
    Private a2Key As String
    Private b1Key As String
    Private b2Key As String
    Private c1Key As String
    Private c2Key As String

    ''' <summary>
    ''' Source of the current run. The worker sets it to Nothing when it stops on an error or a
    ''' cancellation. A non-Nothing value tells updateComputationState and FormClosing that there is
    ''' a run that may need cancelling and joining.
    ''' </summary>
    Private cancellationSource As CancellationTokenSource
    Private fieldThread As Thread
    ''' <summary>
    ''' True while the White setter moves the slider, so WhiteValueSandSlider_ValueChanged does not
    ''' turn the rounded slider position back into a new white value.
    ''' </summary>
    Private isSettingWhite As Boolean

    ''' <summary>
    ''' The field the blast had when the dialog opened. Every run replaces _blast.Field, so
    ''' FormClosing puts this one back unless OK was pressed.
    ''' </summary>
    Private fieldUsed As ScalarFieldEntity

    Private fieldAccepted As Boolean
    ''' <summary>
    ''' Stays False until the Load handler runs, so the property setters called from the constructor
    ''' while restoring saved values start no computation.
    ''' </summary>
    Private ForceComputation As Boolean

    ''' <summary>
    ''' White value last accepted for each field type. A finished run uses the entry for the current
    ''' type; a type without an entry gets a quarter of the field's maximum.
    ''' </summary>
    Private computationTypeFields As System.Collections.Generic.Dictionary(Of FieldType, Double)

    ''' <summary>
    ''' Rows shown and edited in the Holmberg grid: the saved rows plus one row for each explosive
    ''' and diameter of this blast that is not saved yet.
    ''' </summary>
    Private holmbergList As BindingList(Of HolmbergCoefficents)
    ''' <summary>
    ''' Every row accepted so far, including rows for charges of other blasts. OK merges
    ''' holmbergList into this list and saves the whole list.
    ''' </summary>
    Private cachedHolmbergCoefficents As List(Of HolmbergCoefficents)
    ''' <summary>
    ''' Meshes reported in error by the last finished run, in project coordinates. The
    ''' invalid-meshes link of the warning label opens them in MeshPropertiesForm.
    ''' </summary>
    Private voidMeshes As List(Of AegisMesh)

    ''' <summary>
    ''' Tolerance for matching a charge's rounded diameter against an existing row.
    ''' </summary>
    Private Const SMALL_VALUE As Double = 0.0001

#End Region

    ''' <summary>
    ''' The field of a blast, drawn in the viewport; the values saved with OK last time come back.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, blast As Blast, viewport As UU_CAD.CADViewportControl)
        MyBase.New(globalSettings)
        InitializeComponent()
        _blast = blast
        _viewport = viewport
        fieldUsed = blast.Field
        resolutionKey = "CreateFieldForm2 - Resolution"
        computeMarginKey = "CreateFieldForm2 - ComputeMargin"
        fieldTypeKey = "CreateFieldForm2 - FieldType"
        holmbergCoefficientsKey = "CreateFieldForm2 - HolmbergCoefficients"
        whiteValuesKey = "CreateFieldForm2 - WhiteValues"
        a1Key = "CreateFieldForm2 - A1"
        a2Key = "CreateFieldForm2 - A2"
        b1Key = "CreateFieldForm2 - B1"
        b2Key = "CreateFieldForm2 - B2"
        c1Key = "CreateFieldForm2 - C1"
        c2Key = "CreateFieldForm2 - C2"
        computationTypeFields = New Dictionary(Of FieldType, Double)
        cachedHolmbergCoefficents = New List(Of HolmbergCoefficents)

        Dim saved As String = Nothing
        ' On first use a resolution of 1, as the other analysis windows start.
        Resolution = If(_global.StringMap.TryGetValue(resolutionKey, saved), Double.Parse(saved, CultureInfo.InvariantCulture), 1.0R)
        If _global.StringMap.TryGetValue(computeMarginKey, saved) Then ComputeMargin = Double.Parse(saved, CultureInfo.InvariantCulture)
        If _global.StringMap.TryGetValue(a1Key, saved) Then A1 = Double.Parse(saved, CultureInfo.InvariantCulture)
        If _global.StringMap.TryGetValue(a2Key, saved) Then A2 = Double.Parse(saved, CultureInfo.InvariantCulture)
        If _global.StringMap.TryGetValue(b1Key, saved) Then B1 = Double.Parse(saved, CultureInfo.InvariantCulture)
        If _global.StringMap.TryGetValue(b2Key, saved) Then B2 = Double.Parse(saved, CultureInfo.InvariantCulture)
        If _global.StringMap.TryGetValue(c1Key, saved) Then C1 = Double.Parse(saved, CultureInfo.InvariantCulture)
        If _global.StringMap.TryGetValue(c2Key, saved) Then C2 = Double.Parse(saved, CultureInfo.InvariantCulture)
        ' Both lists are written by OK as a count line, then "décharge:" and the values of one row.
        If _global.StringMap.TryGetValue(whiteValuesKey, saved) Then
            ' Skip(1) drops the count line, and the count itself is not checked. The text up to
            ' the first colon is dropped. The first word is then the field type as an integer and
            ' the second is its white value. A later line for the same type overwrites an earlier
            ' one.
            For Each line As String In saved.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Skip(1)
                Dim parts As String() = line.Substring(line.IndexOf(":"c) + 1).Split(" "c)
                computationTypeFields(CType(Integer.Parse(parts(0)), FieldType)) = Double.Parse(parts(1), CultureInfo.InvariantCulture)
            Next
        End If
        If _global.StringMap.TryGetValue(holmbergCoefficientsKey, saved) Then
            ' The explosive ID may contain spaces, so it is rebuilt from every word between the
            ' diameter and the last three numbers. For "décharge:76.20 X Y 1.5 0.7 1.5" the words
            ' are 76.20, X, Y, 1.5, 0.7 and 1.5. Here last is 5, the ID joins parts 1 and 2 into
            ' "X Y", and K, alpha and beta come from parts 3, 4 and 5.
            For Each line As String In saved.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Skip(1)
                Dim parts As String() = line.Substring(line.IndexOf(":"c) + 1).Split(" "c)
                Dim last As Integer = parts.Length - 1
                cachedHolmbergCoefficents.Add(New HolmbergCoefficents With {
                    .Diameter = Double.Parse(parts(0), CultureInfo.InvariantCulture),
                    .ExplosiveId = String.Join(" ", parts, 1, last - 3),
                    .K = Double.Parse(parts(last - 2), CultureInfo.InvariantCulture),
                    .alpha = Double.Parse(parts(last - 1), CultureInfo.InvariantCulture),
                    .beta = Double.Parse(parts(last), CultureInfo.InvariantCulture)})
            Next
        End If
        ' The grid list starts as a copy of the cache. HolmbergCoefficents is a class, so both
        ' lists hold the same row objects, and grid edits to K, alpha or beta also change the
        ' cached rows.
        holmbergList = New BindingList(Of HolmbergCoefficents)(cachedHolmbergCoefficents.ToList())
        ' A saved Holmberg or Liu type also enables its grid or its text boxes through the Field
        ' setter.
        If _global.StringMap.TryGetValue(fieldTypeKey, saved) Then Field = CType(Integer.Parse(saved, CultureInfo.InvariantCulture), FieldType)

        ' The first run starts on Load rather than in the constructor, because ComputeButton_Click
        ' must fill the Holmberg grid and set ForceComputation before it calls
        ' updateComputationState.
        AddHandler Load, AddressOf ComputeButton_Click
        AddHandler FormClosing, AddressOf CreateFieldForm2_FormClosing
        AddHandler HelpButtonClicked, AddressOf btnHelp_Click
    End Sub

#Region "General Properties"
    Public Const RESOLUTION_PROPERTY_IDENTIFIER As String = "Resolution"
    Private _resolution As Double
    Public Property Resolution As Double
        Set(value As Double)
            ' A value within 1e-6 of the current one is ignored, so the text box's Validated event
            ' writing back an unchanged value does not restart the computation.
            If Math.Abs(_resolution - value) > 0.000001 Then
                _resolution = value
                resolutionUnitNumericDisplayTextbox.Value = _resolution
                ' Does nothing until the form has loaded. After that, each real change cancels the
                ' running field computation and starts a new one.
                updateComputationState()
            End If
        End Set
        Get
            Return _resolution
        End Get
    End Property

    Public Const COMPUTE_MARGIN_PROPERTY_IDENTIFIER As String = "ComputeMargin"
    Private _computeMargin As Double
    Public Property ComputeMargin As Double
        Set(value As Double)
            ' Like Resolution, a real change restarts the computation. updateComputationState
            ' passes the margin plus one resolution step to VoxelRockDefinition: with a resolution
            ' of 1 and a margin of 5, it passes 6.
            If Math.Abs(_computeMargin - value) > 0.000001 Then
                _computeMargin = value
                marginUnitNumericDisplayTextbox.Value = _computeMargin
                updateComputationState()
            End If
        End Set
        Get
            Return _computeMargin
        End Get
    End Property


    Public Const WHITE_PROPERTY_IDENTIFIER As String = "White"
    Private _white As Double
    Public Property White As Double
        Set(value As Double)
            If Math.Abs(_white - value) > 0.000001 Then
                _white = value
                ' _white is already stored at this point. An infinite or NaN value is therefore
                ' kept, but it reaches neither the field, the slider, the heat-map scale nor the
                ' text box.
                If Double.IsInfinity(_white) OrElse Double.IsNaN(_white) Then
                    Return
                End If

                If _blast.Field IsNot Nothing Then
                    ' The white value is applied to the field already on the blast, without
                    ' recomputing it.
                    _blast.Field.WhiteValue = CSng(_white)
                    isSettingWhite = True
                    If Not (Double.IsInfinity(_blast.Field.MaxValue) OrElse Double.IsNaN(_blast.Field.MaxValue)) Then
                        ' The slider is logarithmic in the field's maximum. With MaxValue 1000 and
                        ' white 10, 100·ln 10 / ln 1000 ≈ 33.3, so the slider goes to 33. Results
                        ' outside 0 to 100 are clamped. NaN, as from a negative white value,
                        ' leaves the slider where it is.
                        Dim sliderPosition As Double = 100 * Math.Log(_white) / Math.Log(_blast.Field.MaxValue)
                        If Not Double.IsNaN(sliderPosition) Then
                            whiteValueSandSlider.Value = CInt(Math.Max(0, Math.Min(100, sliderPosition)))
                        End If
                    End If
                    isSettingWhite = False
                End If
                ' The heat-map scale and the text box follow the value even when the blast has no
                ' field yet.
                HeatMapScale1.MaxValue = _white
                whiteUnitNumericDisplayTextbox.Value = _white
            End If
        End Set
        Get
            Return _white
        End Get
    End Property
#End Region

#Region "Liu"
    Public Const FIELD_PROPERTY_IDENTIFIER As String = "Field"
    Private _fieldType As FieldType
    Public Property Field As FieldType
        Set(value As FieldType)
            ' Setting the current type again returns here. This stops the CheckedChanged handlers,
            ' which fire when the radio buttons below are set, from resetting the white box or
            ' restarting a run a second time.
            If _fieldType = value Then Return

            _fieldType = value
            Me.kleinRadioButton.Checked = _fieldType = FieldType.Klein
            Me.holmbergRadioButton.Checked = _fieldType = FieldType.Holmberg
            Me.liuRadioButton.Checked = _fieldType = FieldType.Liu

            ' Only the inputs of the chosen model stay editable: the grid for Holmberg and the six
            ' coefficient boxes for Liu.
            Me.holmbergGridControl.Enabled = _fieldType = FieldType.Holmberg
            Me.a1NumericTextBox.Enabled = _fieldType = FieldType.Liu
            Me.b1NumericTextBox.Enabled = _fieldType = FieldType.Liu
            Me.c1NumericTextBox.Enabled = _fieldType = FieldType.Liu
            Me.a2NumericTextBox.Enabled = _fieldType = FieldType.Liu
            Me.b2NumericTextBox.Enabled = _fieldType = FieldType.Liu
            Me.c2NumericTextBox.Enabled = _fieldType = FieldType.Liu

            ' The white box is cleared because its old value is in another model's quantity. The
            ' finished run fills it again from computationTypeFields or from the new field's
            ' maximum.
            Me.whiteUnitNumericDisplayTextbox.Value = 0
            ' Swaps the white box to the new model's quantity before the new run posts a value
            ' into it.
            updateFieldComputationUnitConverter()

            updateComputationState()
        End Set
        Get
            Return _fieldType
        End Get
    End Property

    Public Const A_1_PROPERTY_IDENTIFIER As String = "A1"
    Private _liu_A1 As Double
    Public Property A1 As Double
        Set(value As Double)
            ' Unlike Resolution, ComputeMargin and Field, the Liu coefficients do not call
            ' updateComputationState. A new value is therefore first used by the next run started
            ' by one of those changes. The comparison is exact, with no tolerance.
            If _liu_A1 = value Then Return

            _liu_A1 = value
            Me.a1NumericTextBox.Value = _liu_A1
        End Set
        Get
            Return _liu_A1
        End Get
    End Property

    Public Const A_2_PROPERTY_IDENTIFIER As String = "A2"
    Private _liu_A2 As Double
    Public Property A2 As Double
        Set(value As Double)
            If _liu_A2 = value Then Return

            _liu_A2 = value
            Me.a2NumericTextBox.Value = _liu_A2
        End Set
        Get
            Return _liu_A2
        End Get
    End Property

    Public Const B_1_PROPERTY_IDENTIFIER As String = "B1"
    Private _liu_B1 As Double
    Public Property B1 As Double
        Set(value As Double)
            If _liu_B1 = value Then Return

            _liu_B1 = value
            Me.b1NumericTextBox.Value = _liu_B1
        End Set
        Get
            Return _liu_B1
        End Get
    End Property

    Public Const B_2_PROPERTY_IDENTIFIER As String = "B2"
    Private _liu_B2 As Double
    Public Property B2 As Double
        Set(value As Double)
            If _liu_B2 = value Then Return

            _liu_B2 = value
            Me.b2NumericTextBox.Value = _liu_B2
        End Set
        Get
            Return _liu_B2
        End Get
    End Property

    Public Const C_1_PROPERTY_IDENTIFIER As String = "C1"
    Private _liu_C1 As Double
    Public Property C1 As Double
        Set(value As Double)
            If _liu_C1 = value Then Return

            _liu_C1 = value
            Me.c1NumericTextBox.Value = _liu_C1
        End Set
        Get
            Return _liu_C1
        End Get
    End Property

    Public Const C_2_PROPERTY_IDENTIFIER As String = "C2"
    Private _liu_C2 As Double
    Public Property C2 As Double
        Set(value As Double)
            If _liu_C2 = value Then Return

            _liu_C2 = value
            Me.c2NumericTextBox.Value = _liu_C2
        End Set
        Get
            Return _liu_C2
        End Get
    End Property

#End Region

#Region "Other State variables"
    ''' <summary>
    ''' Last message and progress value handed to UpdateText. They are written on the worker thread
    ''' and read by the callbacks it posts.
    ''' </summary>
    Private stateString As String
    Private currentProgressStage As Integer

#End Region

#End Region

#Region "Events"

    ''' <summary>
    ''' Cancels the running worker and waits for it before the dialog goes away. It then gives the
    ''' blast back its original field unless OK was pressed.
    ''' </summary>
    Private Sub CreateFieldForm2_FormClosing(sender As Object, e As FormClosingEventArgs)

        ' Read once into a local because the worker may set cancellationSource to Nothing at any
        ' moment.
        Dim runningSource As CancellationTokenSource = cancellationSource
        If runningSource IsNot Nothing Then
            runningSource.Cancel()
            If fieldThread IsNot Nothing Then
                ' Join blocks the UI thread until the worker thread has ended.
                fieldThread.Join()
            End If
        End If

        If Not fieldAccepted AndAlso _blast IsNot Nothing Then
            _blast.Field = fieldUsed
        End If

    End Sub

#Region "Page Scrolling Functions"
    Private Sub WhiteValueSandSlider_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles whiteValueSandSlider.ValueChanged
        If isSettingWhite Then
            Return
        End If
        ' Maps the slider exponentially onto the field's range, minus 0.9999. Slider 0 gives
        ' 0.0001; with MaxValue 10000, slider 50 gives 100 − 0.9999 = 99.0001. The result goes
        ' through the White setter, which updates the field, the scale and the text box.
        Dim simpleValue As Double = Me.whiteValueSandSlider.Value / 100.0
        If _blast IsNot Nothing AndAlso _blast.Field IsNot Nothing Then
            Me.White = Math.Pow(_blast.Field.MaxValue, simpleValue) - 0.9999
        End If
    End Sub

    Private Sub KleinRadioButton_CheckedChanged(ByVal sender As Object,
        ByVal e As System.EventArgs) Handles kleinRadioButton.CheckedChanged

        If kleinRadioButton.Checked Then
            Field = FieldType.Klein
        End If
    End Sub

    ''' <summary>
    ''' FormClosing then restores the original field, because fieldAccepted is still False.
    ''' </summary>
    Private Sub AbortButton_Click(sender As Object, e As EventArgs) Handles abortButton.Click
        Me.Close()
    End Sub

    Private Sub resolutionUnitNumericDisplayTextbox_Validated(sender As Object, e As EventArgs) _
            Handles resolutionUnitNumericDisplayTextbox.Validated

        ' Validated fires when focus leaves the box. The setter restarts the run only if the value
        ' really changed.
        Me.Resolution = Me.resolutionUnitNumericDisplayTextbox.Value
    End Sub

    Private Sub marginUnitNumericDisplayTextbox_Validated(sender As Object, e As EventArgs) _
            Handles marginUnitNumericDisplayTextbox.Validated

        Me.ComputeMargin = marginUnitNumericDisplayTextbox.Value
    End Sub

    ''' <summary>
    ''' Readies the form's inputs for the blast: lengths in the project's units, the white value in the
    ''' units of the field type, one Holmberg row for each explosive and charge diameter of the blast
    ''' (the coefficients kept from before, else empty for the user to fill) shown in the Holmberg grid.
    ''' </summary>
    Private Shared Sub PrepareBlastForComputation(form As CreateFieldForm2, blast As Blast)
        ' Without an active project, lengths are shown in base units, which are metres for these
        ' converters.
        Dim metric As Boolean = form._global.ActiveProject Is Nothing OrElse form._global.ActiveProject.Metric
        ' Both length boxes work in metres and display feet for a non-metric project.
        For Each lengthInput In {form.resolutionUnitNumericDisplayTextbox, form.marginUnitNumericDisplayTextbox}
            lengthInput.Units = New LengthConverter(Length.Unit.m, Length.Unit.Feet)
            lengthInput.DisplayBaseUnits = metric
        Next
        ' Gives the white box the converter for the model restored in the constructor.
        form.updateFieldComputationUnitConverter()

        If blast IsNot Nothing Then
            ' A charge without an explosive gets no row.
            For Each charge In blast.Charges.Where(Function(c) c.Explosive IsNot Nothing)
                ' Diameters in mm, as the saved rows hold them (the builder's key is Diameter / 2000).
                Dim diameter As Double = Math.Round(2000 * charge.Radius, 2)
                Dim explosiveId As String = charge.Explosive.ID
                ' For a radius of 0.0381 the diameter is 76.2. A row already present for the same
                ' explosive and a diameter within SMALL_VALUE is reused with its coefficients,
                ' whether it was saved earlier or was just added for another charge of this blast.
                If form.holmbergList.Any(Function(hc) hc.ExplosiveId = explosiveId AndAlso Math.Abs(hc.Diameter - diameter) < SMALL_VALUE) Then Continue For
                ' A new row starts with K, alpha and beta at 0 until the user fills them in the
                ' grid.
                form.holmbergList.Add(New HolmbergCoefficents With {.ExplosiveId = explosiveId, .Diameter = diameter})
            Next
        End If
        ' Saved rows for charges of other blasts are shown as well.
        form.holmbergGridControl.DataSource = form.holmbergList
        ' Only the three coefficients can be edited. Explosive and diameter identify the row and
        ' are used to match it against charges and saved rows.
        For Each columnName In {"ExplosiveId", "Diameter", "K", "alpha", "beta"}
            form.holmbergGridControl.PrimaryGrid.Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(columnName) With {
                .DataPropertyName = columnName, .ReadOnly = columnName = "ExplosiveId" OrElse columnName = "Diameter"})
        Next
    End Sub

    ''' <summary>
    ''' Runs on Load, hooked up in the constructor. It fills the grid, then enables computation and
    ''' starts the first run. For an empty blast it returns first, so ForceComputation stays False
    ''' and no later change in the dialog starts a run.
    ''' </summary>
    Private Sub ComputeButton_Click(sender As Object, e As EventArgs)
        PrepareBlastForComputation(Me, _blast)
        If _blast.IsEmpty() Then
            Exit Sub
        End If

        Me.ForceComputation = True
        Me._viewport.Enabled = True
        Call updateComputationState()
    End Sub

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click

        ' Every number is written with the invariant culture, which matches the parsing in the
        ' constructor.
        _global.StringMap(resolutionKey) = Me.Resolution.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(computeMarginKey) = Me.ComputeMargin.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(a1Key) = Me.A1.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(a2Key) = Me.A2.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(b1Key) = Me.B1.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(b2Key) = Me.B2.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(c1Key) = Me.C1.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(c2Key) = Me.C2.ToString(CultureInfo.InvariantCulture)
        _global.StringMap(fieldTypeKey) = CInt(Me._fieldType).ToString(CultureInfo.InvariantCulture)

        ' A cached row with the same explosive and an exactly equal diameter as a grid row is
        ' replaced by that grid row. Each accepted pair is therefore stored once, and rows for
        ' other blasts are kept.
        Me.cachedHolmbergCoefficents.RemoveAll(Function(cachedHc) Me.holmbergList.Any(Function(hc) hc.Diameter = cachedHc.Diameter AndAlso hc.ExplosiveId = cachedHc.ExplosiveId))
        Me.cachedHolmbergCoefficents.AddRange(Me.holmbergList)
        Dim holmbergStringBuilder As New StringWriter()
        ' The count line is part of the format, but the reader skips it.
        holmbergStringBuilder.WriteLine(Me.cachedHolmbergCoefficents.Count)
        For Each holmbergCoeff In Me.cachedHolmbergCoefficents
            ' Diameter is written with "F" (two decimals), which matches the rounding of charge
            ' diameters, so saved rows match charges again on the next load. The ID sits between
            ' the diameter and the coefficients; the reader takes the last three words as
            ' coefficients, so an ID containing spaces survives.
            holmbergStringBuilder.WriteLine(String.Format("décharge:{0} {1} {2} {3} {4}", holmbergCoeff.Diameter.ToString("F", CultureInfo.InvariantCulture), holmbergCoeff.ExplosiveId, holmbergCoeff.K.ToString(CultureInfo.InvariantCulture), holmbergCoeff.alpha.ToString(CultureInfo.InvariantCulture), holmbergCoeff.beta.ToString(CultureInfo.InvariantCulture)))
        Next
        _global.StringMap(holmbergCoefficientsKey) = holmbergStringBuilder.ToString()
        ' Only the current type's white value is updated; the values remembered for the other
        ' types are kept.
        If Not computationTypeFields.ContainsKey(Me._fieldType) Then
            computationTypeFields.Add(Me._fieldType, Me._white)
        Else
            computationTypeFields(Me._fieldType) = Me._white
        End If

        Dim typesAndValueStringBuilder As New StringWriter()
        typesAndValueStringBuilder.WriteLine(Me.computationTypeFields.Count)
        For Each typeAndValue In Me.computationTypeFields
            typesAndValueStringBuilder.WriteLine(String.Format("décharge:{0} {1}", CInt(typeAndValue.Key).ToString(), typeAndValue.Value.ToString(CultureInfo.InvariantCulture)))
        Next
        _global.StringMap(whiteValuesKey) = typesAndValueStringBuilder.ToString()

        ' Set before Close so FormClosing keeps the new field on the blast.
        Me.fieldAccepted = True
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_GENERATE_FIELD_WINDOW)
    End Sub

    Private Sub LiuRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles liuRadioButton.CheckedChanged
        If liuRadioButton.Checked Then
            Field = FieldType.Liu
        End If
    End Sub

    Private Sub HolmbergRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles holmbergRadioButton.CheckedChanged
        If holmbergRadioButton.Checked Then
            Field = FieldType.Holmberg
        End If
    End Sub

    Private Sub HolmbergGridControl_CellValueChanged(sender As Object, e As EventArgs) Handles holmbergGridControl.CellValueChanged
        Me.updateComputationState()
    End Sub

    Private Sub whiteUnitNumericDisplayTextbox_Validated(sender As Object, e As EventArgs) Handles whiteUnitNumericDisplayTextbox.Validated
        Me.White = Me.whiteUnitNumericDisplayTextbox.Value
    End Sub


    Private Sub a1NumericTextBox_Validated(sender As Object, e As EventArgs) Handles a1NumericTextBox.Validated
        Me.A1 = Me.a1NumericTextBox.Value
    End Sub

    Private Sub a2NumericTextBox_Validated(sender As Object, e As EventArgs) Handles a2NumericTextBox.Validated
        Me.A2 = Me.a2NumericTextBox.Value
    End Sub

    Private Sub b1NumericTextBox_Validated(sender As Object, e As EventArgs) Handles b1NumericTextBox.Validated
        Me.B1 = Me.b1NumericTextBox.Value
    End Sub

    Private Sub b2NumericTextBox_Validated(sender As Object, e As EventArgs) Handles b2NumericTextBox.Validated
        Me.B2 = Me.b2NumericTextBox.Value
    End Sub

    Private Sub c1NumericTextBox_Validated(sender As Object, e As EventArgs) Handles c1NumericTextBox.Validated
        Me.C1 = Me.c1NumericTextBox.Value
    End Sub


    Private Sub c2NumericTextBox_Validated(sender As Object, e As EventArgs) Handles c2NumericTextBox.Validated
        Me.C2 = Me.c2NumericTextBox.Value
    End Sub

    ''' <summary>
    ''' Handles the two links in the warning text shown after a run: help on wireframe issues, or
    ''' the list of meshes reported in error.
    ''' </summary>
    Private Sub warningLabel_LinkClicked(sender As Object, e As DevComponents.DotNetBar.MarkupLinkClickEventArgs) Handles WarningLabel1.LinkClicked
        Dim linkString As String = e.HRef
        Select Case linkString
            Case NotificationLabel.ID_HelpLink
                AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_WIREFRAME_ISSUES)
                Exit Select
            Case NotificationLabel.ID_InvalidLink
                ' voidMeshes holds the error meshes collected by the last finished run, not the
                ' void meshes passed into it.
                Dim meshesWithErrors As Aegis.MeshPropertiesForm = New Aegis.MeshPropertiesForm(_global, voidMeshes, My.Resources.UI_Strings.str_Invalid_Meshes)
                meshesWithErrors.Show(Me)
                Exit Select
            Case Else
                Exit Select
        End Select
    End Sub

#End Region

#Region "Dialog Control"

    ''' <summary>
    ''' Switches the bottom strip between the progress bar and the warning label. True shows the
    ''' bar. False with a message shows the label with that message and image. False without a
    ''' message hides the label and shows the bar again, leaving the bar's text unchanged.
    ''' </summary>
    Private Sub showCancellationMessage(showProgress As Boolean, Optional message As String = Nothing, Optional imageType As NotificationLabel.ImageType = NotificationLabel.ImageType.None)
        If showProgress Then
            Me.ProgressBar1.Visible = True
            Me.WarningLabel1.Visible = False
            Return
        Else
            If message IsNot Nothing Then
                Me.ProgressBar1.Visible = False
                Me.WarningLabel1.Visible = True
            Else
                Me.WarningLabel1.Visible = False
                Me.ProgressBar1.Visible = True
                Return
            End If
        End If
        Me.WarningLabel1.Image = imageType
        Me.WarningLabel1.Message = message
    End Sub

#Region "State Updating"

    ''' <summary>
    ''' Restarts the field computation from the current inputs. It does nothing before Load has set
    ''' ForceComputation. Otherwise it clears the preview, cancels and joins any previous worker,
    ''' and then starts a new thread. That thread posts progress, errors and the finished field back
    ''' to the UI thread.
    ''' </summary>
    Private Sub updateComputationState()
        If Not Me.ForceComputation Then
            Return
        End If

        ' Replaced here so the invalid-meshes link never lists meshes from an earlier run.
        Me.voidMeshes = New List(Of AegisMesh)
        ' OK stays disabled until a field has been produced, so a failed or unfinished run cannot
        ' be accepted.
        Me.okButton.Enabled = False

        Me.ProgressBar1.Value = 0

        ' The blast shows no field while the run is in progress. FormClosing restores the original
        ' field if the dialog is dismissed.
        _blast.Field = Nothing
        Dim previousSource As CancellationTokenSource = Me.cancellationSource
        If previousSource IsNot Nothing Then
            Me.ProgressBar1.Text = My.Resources.UI_Strings.str_Restarting
            ' DoEvents lets the Restarting text paint before Join blocks the UI thread until the
            ' previous worker has ended.
            Application.DoEvents()
            previousSource.Cancel()
            Me.fieldThread.Join()
        End If

        showCancellationMessage(True)
        ' Captured on the UI thread so the worker can Post back to it.
        Dim UpdateProgress As SynchronizationContext = SynchronizationContext.Current
        Me.cancellationSource = New CancellationTokenSource()
        ' Each run keeps its own token in a local. The posted completion checks it, so a result
        ' still queued when a newer run or FormClosing cancels this source is dropped.
        Dim computationToken As CancellationToken = Me.cancellationSource.Token
        ' Read on the UI thread before the worker starts.
        Dim resolution_inBaseUnits As Double = Me.resolutionUnitNumericDisplayTextbox.Value

        If _blast Is Nothing Then
            Exit Sub
        Else
            Me.fieldThread = New Thread(Sub()
                                            Try
                                                _blast.computeTransform()
                                                ' If Transform is still Nothing after
                                                ' computeTransform, the run stops with an error. The
                                                ' error is worded for a blast without charges when
                                                ' Charges is empty.
                                                If _blast.Transform Is Nothing Then
                                                    UpdateProgress.Post(Sub()
                                                                            Dim errorMessage As String = If(_blast.Charges.Count = 0, My.Resources.UI_Strings.str_The_blast_contains_no_charges_Further, My.Resources.UI_Strings.str_An_error_occurred_computing_the_blast)
                                                                            Me.resolutionUnitNumericDisplayTextbox.Focus()
                                                                            Me.ProgressBar1.Value = 0
                                                                            Me.showCancellationMessage(False, errorMessage, NotificationLabel.ImageType.Errors)
                                                                        End Sub, Nothing)
                                                    ' Clearing the source lets the next
                                                    ' updateComputationState skip the cancel and join.
                                                    Me.cancellationSource = Nothing
                                                    Exit Sub
                                                End If

                                                ' Void meshes of the blast and contact meshes of the
                                                ' whole project are moved into the blast's
                                                ' transformed frame, the frame the charges are used
                                                ' in. This local shadows the voidMeshes field, which
                                                ' is filled later with error meshes.
                                                Dim voidMeshes = AegisMesh.TransformMeshCollection(_blast.VoidMeshes, _blast.Transform)
                                                Dim contactMeshes = AegisMesh.TransformMeshCollection(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Contact), _blast.Transform)
                                                Dim fieldBuilder As FieldBuilder = Nothing
                                                Dim vrd As VoxelRockDefinition

                                                Try
                                                    ' The voxel definition spans the bounding box of the
                                                    ' transformed charge polylines, with ComputeMargin
                                                    ' plus one resolution step as its margin argument.
                                                    vrd = New VoxelRockDefinition(resolution_inBaseUnits, _blast.TransformedChargePolylines.GetBoundingBoxPoints(), Me.ComputeMargin + resolution_inBaseUnits, voidMeshes, contactMeshes)
                                                    ' The model is read from the form while the worker
                                                    ' runs. Changing Field restarts the run, so a
                                                    ' finished run matches the model it was started
                                                    ' with.
                                                    Select Case Me.Field
                                                        Case FieldType.Klein
                                                            fieldBuilder = New KleinFieldBuilder(vrd, _blast.TransformedCharges)
                                                        Case FieldType.Holmberg
                                                            Dim holmbergDictionary As New Dictionary(Of Tuple(Of String, Double), Tuple(Of Double, Double, Double))
                                                            For Each holmbergCoefficents As HolmbergCoefficents In Me.holmbergList
                                                                ' The key divides the stored diameter by 2000, back
                                                                ' to the charge radius the row was made from: 76.2
                                                                ' gives 0.0381.
                                                                Dim chargeDimensions As Tuple(Of String, Double) = New Tuple(Of String, Double)(holmbergCoefficents.ExplosiveId, holmbergCoefficents.Diameter / 2000.0)
                                                                Dim listOfParams As Tuple(Of Double, Double, Double) = New Tuple(Of Double, Double, Double)(holmbergCoefficents.K, holmbergCoefficents.alpha, holmbergCoefficents.beta)
                                                                ' Only the first row for a given explosive and
                                                                ' radius is passed on.
                                                                If Not holmbergDictionary.ContainsKey(chargeDimensions) Then
                                                                    holmbergDictionary.Add(chargeDimensions, listOfParams)
                                                                End If
                                                            Next
                                                            fieldBuilder = New HolmbergFieldBuilder(vrd, _blast.TransformedCharges, holmbergDictionary)
                                                        Case FieldType.Liu
                                                            ' Liu also takes the ore of the active project.
                                                            fieldBuilder = New LiuFieldBuilder2(vrd, _blast.TransformedCharges, Me.A1, Me.A2, Me.B1, Me.B2,
                                                                                                Me.C1, Me.C2, _global.ActiveProject.Ore)
                                                    End Select
                                                Catch oomException As OutOfMemoryException
                                                    ' An OutOfMemoryException while building the voxel
                                                    ' definition or the builder is reported as a
                                                    ' resolution that is too small. The message names a
                                                    ' minimum of 1, or 1 m converted to feet and rounded
                                                    ' (about 3.28 before rounding) for a non-metric
                                                    ' project.
                                                    Dim minimumResolution As Double = 1
                                                    If Not _global.ActiveProject.Metric Then
                                                        Dim lengthConverter As New LengthConverter(Length.Unit.m, Length.Unit.Feet)
                                                        minimumResolution = Rounding.GetRoundingToNearestOne().Round(lengthConverter.ConvertFromBase(minimumResolution))
                                                    End If
                                                    UpdateProgress.Post(Sub()
                                                                            Dim errorMessage As String = String.Format(My.Resources.UI_Strings.str_The_mesh_resolution_is_too_small, Me.resolutionUnitNumericDisplayTextbox.CurrentValue, Me.resolutionUnitNumericDisplayTextbox.CurrentUnit, minimumResolution)
                                                                            Me.resolutionUnitNumericDisplayTextbox.Focus()
                                                                            Me.ProgressBar1.Value = 0
                                                                            Me.showCancellationMessage(False, errorMessage, NotificationLabel.ImageType.Errors)
                                                                        End Sub, Nothing)
                                                    Me.cancellationSource = Nothing
                                                    Exit Sub
                                                End Try
                                                ' Voxel slices move the bar from 2 to 10 percent.
                                                ' Slice 0 gives 2 and slice YRes − 1 gives 10; with
                                                ' YRes 5, slice 2 gives 2 + 8·0.5 = 6.
                                                AddHandler vrd.SliceComputed, Sub(y As Integer)
                                                                                  Me.UpdateText(UpdateProgress, My.Resources.UI_Strings.str_Computing_Voxel_Rock_Description, CInt(2 + 8 * (CDbl(y) / CDbl(vrd.YRes - 1))))
                                                                              End Sub
                                                ' If cancellation makes Compute throw
                                                ' OperationCanceledException, the catch at the end
                                                ' of the worker ends the run.
                                                Call vrd.Compute(Me.cancellationSource.Token)
                                                ' The field builder moves the bar from 10 to 100
                                                ' percent: a ratio of 0.5 gives 55.
                                                AddHandler fieldBuilder.Progress, Sub(ratio As Double)
                                                                                      Me.UpdateText(UpdateProgress, My.Resources.UI_Strings.str_Computing_Field, CInt(10 + 90 * ratio))
                                                                                  End Sub

                                                Dim fieldValues As Single()
                                                Try
                                                    fieldValues = fieldBuilder.Compute(Me.cancellationSource.Token)
                                                Catch vodException As LiuFieldBuilder2.LiuFieldBuilderVODException
                                                    UpdateProgress.Post(Sub()
                                                                            Dim errorMessage As String = String.Format(My.Resources.UI_Strings.str_The_geometry_is_such_that_it_produces_a_VOD_greater_than_the_oreVOD_This_is_not_handled_by_the_Liu_method, vodException.Message)
                                                                            Me.resolutionUnitNumericDisplayTextbox.Focus()
                                                                            ProgressBar1.Value = 0
                                                                            Me.showCancellationMessage(False, errorMessage, NotificationLabel.ImageType.Errors)
                                                                        End Sub, Nothing)
                                                    Me.cancellationSource = Nothing
                                                    Exit Sub
                                                End Try

                                                ' Origin, axis steps and grid sizes come from the
                                                ' voxel definition in the transformed frame.
                                                ' InverseTransform moves the entity back to project
                                                ' coordinates. It carries the current model's unit
                                                ' converter for displaying its values.
                                                Dim scalarFieldEntity As ScalarFieldEntity = New ScalarFieldEntity(New Point3(vrd.X0, vrd.Y0, vrd.Z0), resolution_inBaseUnits * Vector3.East, resolution_inBaseUnits * Vector3.North, resolution_inBaseUnits * Vector3.Up, vrd.XRes, vrd.YRes, vrd.ZRes, fieldValues, getFieldComputationUnitConverter()).Transform(_blast.InverseTransform)

                                                UpdateProgress.Post(Sub()
                                                                        ' A newer run or a closing dialog cancels this
                                                                        ' token, so a result still queued when that happens
                                                                        ' is dropped.
                                                                        If computationToken.IsCancellationRequested Then
                                                                            Return
                                                                        End If
                                                                        _blast.Field = scalarFieldEntity

                                                                        If Me.computationTypeFields.ContainsKey(Me.Field) Then
                                                                            ' The white value remembered for this model takes
                                                                            ' priority. Otherwise a quarter of the maximum is
                                                                            ' used, for example 200 for a maximum of 800. Either
                                                                            ' value goes through the White setter, which also
                                                                            ' moves the slider.
                                                                            Me.White = Me.computationTypeFields(Me.Field)
                                                                        Else
                                                                            Me.White = 0.25 * scalarFieldEntity.MaxValue
                                                                        End If

                                                                        Me.ProgressBar1.Text = My.Resources.UI_Strings.str_Complete

                                                                        Me.okButton.Enabled = True
                                                                        ' The slider is enabled only now, because its
                                                                        ' handler needs the field's maximum.
                                                                        Me.whiteValueSandSlider.Enabled = True
                                                                        For Each errorMesh As Mesh In vrd.ErrorMeshes
                                                                            Dim aegisErrorMesh As AegisMesh = TryCast(errorMesh, AegisMesh)
                                                                            If aegisErrorMesh IsNot Nothing Then
                                                                                ' Error meshes are moved back to project
                                                                                ' coordinates, like the field, before
                                                                                ' MeshPropertiesForm lists them.
                                                                                Me.voidMeshes.Add(aegisErrorMesh.transform(Me._blast.InverseTransform))
                                                                            End If
                                                                        Next
                                                                        Dim warningMessage As String
                                                                        ' With error meshes the field is still kept; the
                                                                        ' label says so and links to help and to the mesh
                                                                        ' list.
                                                                        If vrd.ErrorMeshes.Count > 0 Then
                                                                            warningMessage = String.Format(My.Resources.UI_Strings.str_The_field_was_generated_using_an_href, NotificationLabel.ID_InvalidLink, NotificationLabel.ID_HelpLink)
                                                                            Me.showCancellationMessage(False, warningMessage, NotificationLabel.ImageType.Warning)
                                                                            Return
                                                                        End If
                                                                        Me.showCancellationMessage(False)
                                                                    End Sub, Nothing)
                                            Catch canceledException As OperationCanceledException
                                                ' A cancelled run posts nothing and only clears the
                                                ' source.
                                                Me.cancellationSource = Nothing
                                            End Try
                                        End Sub)
            Me.fieldThread.Start()
        End If
    End Sub

#End Region

#End Region

#Region "State Computing"

    ''' <summary>
    ''' Called from the worker on every slice and progress tick. A repeated message and percentage
    ''' pair is dropped, so the UI queue gets one post per visible change. The posted callback reads
    ''' the fields when it runs, so it shows the latest state even if several posts are queued. The
    ''' value is clamped to 0..100.
    ''' </summary>
    Private Sub UpdateText(uiThread As SynchronizationContext, message As String, i As Integer)
        If message = Me.stateString And i = Me.currentProgressStage Then
            Return
        End If
        Me.stateString = message
        Me.currentProgressStage = i
        uiThread.Post(Sub()
                          ProgressBar1.Text = Me.stateString
                          ProgressBar1.Value = Math.Min(100, Math.Max(0, Me.currentProgressStage))
                      End Sub, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Gives the quantity of each model's values: a density converter for Klein, a velocity
    ''' converter for Holmberg and a pressure converter for Liu. It serves both the white box and
    ''' the computed ScalarFieldEntity. It reads _fieldType, so it follows the current model.
    ''' </summary>
    Private Function getFieldComputationUnitConverter() As UnitConverter
        Select Case Me._fieldType
            Case FieldType.Klein
                Return New DensityConverter(Density.unit.glcm3, Density.unit.SPEC)
            Case FieldType.Holmberg
                Return New VelocityConverter(Velocity.Unit.ftus, Velocity.Unit.ms)
            Case FieldType.Liu
                Return New PressureConverter(Pressure.unit.MPa, Pressure.unit.ftus)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' DisplayBaseUnits is forced to True while the converter is swapped and then set back, so the
    ''' user's choice of display units survives the change of quantity.
    ''' </summary>
    Private Sub updateFieldComputationUnitConverter()
        Dim enableUnits As Boolean = Me.whiteUnitNumericDisplayTextbox.DisplayBaseUnits
        Me.whiteUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.whiteUnitNumericDisplayTextbox.Units = Me.getFieldComputationUnitConverter()
        Me.whiteUnitNumericDisplayTextbox.DisplayBaseUnits = enableUnits
    End Sub

#End Region

End Class
