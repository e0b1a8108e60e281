' Holds a project's block model, its display state and its blasting consumables (drill, explosive,
' primer, detonator), plus file-version information. Each settable property returns early when the
' new value matches the old one and otherwise raises PropertyChanged with its own name. Setting
' BlockModel or Legend clears BlockModelEntity. The BlockModelEntity and Field setters keep
' _CADEntities in step by removing the old object and adding the new one. Enabling
' ShowBlockModelAsGradeField when no Field exists builds one from the block grid, so BlockModel
' and BlockModelDisplayParameters must already be set.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports Aegis.DrillholeAddIn
Imports Aegis.UIInterfaces
Imports Aegis.UIInterfaces.Extensions
Imports Newtonsoft.Json
Imports ProjectTree.NodeClass
Imports UU_CAD
Imports UU_IO
Imports UU_IO.Serialization
Imports UUBase.Common.Core
Imports UUBase.Common.Core.BinaryAdditionalData
Imports UUBase.Common.Core.UnitConverters
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Text
Imports Aegis.Base.Annotations
Imports Aegis.Base.Interfaces

Partial Public Class Project
    Implements UIInterfaces.IBinaryReportsCollection

    ''' <summary>
    ''' Shared by all Project instances and only read here, through AegisFileVersion.
    ''' </summary>
    Private Shared _AegisFileVersion As Integer

    ''' <summary>
    ''' Per-instance text. When it is blank, AegisFileVersionString falls back to the shared
    ''' integer.
    ''' </summary>
    Private _aegisFileVersionString As String

#Region "Data"

    ''' <summary>
    ''' 项目树
    ''' </summary>

#Region "自定义监测"

#Region "模型相关"

    Public Property DefaultDetonatorId As String
        Get
            Return _defaultDetonatorId
        End Get
        Set(value As String)

            ' The shared String.Equals accepts Nothing on either side, so Nothing to Nothing
            ' counts as unchanged and raises no event.
            If String.Equals(_defaultDetonatorId, value) Then Return
            _defaultDetonatorId = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DefaultDetonatorId"))
        End Set
    End Property

    Public Property BlockModel As BlockModel
        Get
            Return _blockModel
        End Get
        Set(value As BlockModel)

            If ReferenceEquals(_blockModel, value) Then Return
            _blockModel = value
            ' A new model invalidates the current entity. Clearing it here also removes it
            ' from _CADEntities before the tree is rebuilt.
            BlockModelEntity = Nothing

            ' This rebuild is still needed when BlockModelEntity was already Nothing, because its
            ' setter then returns early and rebuilds nothing.
            _ProjectTree = Nothing
            CreateTreeNodes()

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BlockModel"))
        End Set
    End Property

    Public Property Legend As Legend
        Get
            Return _legend
        End Get
        Set(ByVal value As Legend)

            If ReferenceEquals(_legend, value) Then Return
            _legend = value

            ' Goes through the BlockModelEntity setter, so the old entity leaves _CADEntities and
            ' the tree is rebuilt.
            BlockModelEntity = Nothing

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Legend"))
        End Set
    End Property

    Private _blockModelDisplayParameters As BlockModelDisplayParameters

    Public Property BlockModelDisplayParameters As BlockModelDisplayParameters
        Get
            Return _blockModelDisplayParameters
        End Get
        Set(value As BlockModelDisplayParameters)

            If ReferenceEquals(_blockModelDisplayParameters, value) Then Return
            ' Detaching from the old object first stops its later changes from still calling
            ' ClearBlockModelDisplayOnChange after it is replaced.
            If Not _blockModelDisplayParameters Is Nothing Then RemoveHandler _blockModelDisplayParameters.PropertyChanged, AddressOf ClearBlockModelDisplayOnChange

            _blockModelDisplayParameters = value

            If Not _blockModelDisplayParameters Is Nothing Then AddHandler _blockModelDisplayParameters.PropertyChanged, AddressOf ClearBlockModelDisplayOnChange

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BlockModelDisplayParameters"))
        End Set
    End Property

    Private _blockModelEntity As BlockModelEntity

    Public Property BlockModelEntity As BlockModelEntity
        Get
            Return _blockModelEntity
        End Get
        Set(value As BlockModelEntity)

            If ReferenceEquals(_blockModelEntity, value) Then Return
            If Not _blockModelEntity Is Nothing Then
                ' _CADEntities holds at most the current BlockModelEntity. Remove the old one
                ' before adding the new one, or both would stay.
                _CADEntities.Remove(_blockModelEntity)
            End If
            _blockModelEntity = value

            If Not _blockModelEntity Is Nothing Then
                _CADEntities.Add(_blockModelEntity)
            End If

            ' Every entity change, including a change to Nothing, discards the cached tree and
            ' rebuilds it.
            _ProjectTree = Nothing
            CreateTreeNodes()

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BlockModelEntity"))
        End Set
    End Property

    Private _field As ScalarFieldEntity

    Public Property Field As ScalarFieldEntity
        Get
            Return _field
        End Get
        Set(value As ScalarFieldEntity)

            If ReferenceEquals(_field, value) Then Return
            If Not _field Is Nothing Then
                ' Same rule as BlockModelEntity: _CADEntities holds at most the current Field.
                _CADEntities.Remove(_field)
            End If
            _field = value
            If Not _field Is Nothing Then _
                _CADEntities.Add(_field)

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Field"))
        End Set
    End Property

    Private _showBlockModelAsGradeField As Boolean

    Public Property ShowBlockModelAsGradeField As Boolean
        Get
            Return _showBlockModelAsGradeField
        End Get
        Set(value As Boolean)

            If _showBlockModelAsGradeField = value Then Return
            _showBlockModelAsGradeField = value
            ' Turning the flag off never discards Field. It is only hidden, so turning the flag on
            ' again reuses it without rebuilding.
            If _showBlockModelAsGradeField Then

                If Field Is Nothing Then
                    ' Needs both _blockModel and _blockModelDisplayParameters to be non-Nothing.
                    ' The chosen BlockModelField selects the values that are shown.
                    Dim scalars = _blockModel.GetScalarField(_blockModelDisplayParameters.BlockModelField)
                    ' The start point is the origin shifted by half a block, with one step per
                    ' block along East, North and Up. Example: origin (0,0,0) and DefaultSize
                    ' (10,10,5) give start (5,5,2.5) and steps of 10, 10 and 5, with NX×NY×NZ
                    ' samples.
                    Dim f As New ScalarFieldEntity(_blockModel.Origin + 0.5 * _blockModel.DefaultSize, _blockModel.DefaultSize.x * Vector3.East, _blockModel.DefaultSize.y * Vector3.North, _blockModel.DefaultSize.z * Vector3.Up, _blockModel.NX, _blockModel.NY, _blockModel.NZ, scalars, Nothing)
                    ' For example, a MaxValue of 8 gives a WhiteValue of 4.
                    f.WhiteValue = 0.5 * f.MaxValue

                    Field = f
                End If
                ' Through the Legend setter, this also clears BlockModelEntity.
                Legend = Nothing
            End If
            If _field IsNot Nothing Then _field.Visible = _showBlockModelAsGradeField

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ShowBlockModelAsGradeField"))
        End Set
    End Property

#End Region

#Region "模型比较"

    Public ReadOnly Property Comparisons As ObservableCollectionWithElementPropertyChanged(Of Comparison)
        Get
            Return _comparisons
        End Get
    End Property

#End Region

#Region "钻头尺寸"

    Public Property Drill As DrillRig
        Get
            Return _drill
        End Get
        Set(value As DrillRig)

            If value Is _drill Then Return
            ' Drill checks reference identity first, so assigning Nothing over Nothing is skipped.
            ' The consumable setters below check only Equals, so assigning Nothing there always
            ' assigns and raises the event.
            If value IsNot Nothing AndAlso value.Equals(_drill) Then Return
            _drill = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Drill"))
        End Set
    End Property

#End Region

#Region "炸药设置和雷管设置"

#Region "炸药设置"

    Public Property Explosive As Explosive
        Get
            Return _explosive
        End Get
        Set(value As Explosive)

            If value IsNot Nothing AndAlso value.Equals(_explosive) Then Return
            _explosive = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Explosive"))
        End Set
    End Property

#End Region

    Public Property Primer As Primer
        Get
            Return _primer
        End Get
        Set(value As Primer)

            If value IsNot Nothing AndAlso value.Equals(_primer) Then Return
            _primer = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Primer"))
        End Set
    End Property

#Region "起爆器和雷管"

    Public Property Detonator As Detonator
        Get
            Return _detonator
        End Get
        Set(value As Detonator)

            If value IsNot Nothing AndAlso value.Equals(_detonator) Then Return
            _detonator = value

            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Detonator"))
        End Set
    End Property

#End Region

    Public ReadOnly Property ComparisonsUpToDate As Boolean
        Get

            ' Counts the stale comparisons. An empty collection gives True.
            Return (From comparison In _comparisons Where comparison.IsUpToDate = False).Count = 0
        End Get
    End Property

#End Region

#Region "文件版本"

    Public Shared ReadOnly Property AegisFileVersion As Integer
        Get
            Return _AegisFileVersion
        End Get
    End Property

    Public ReadOnly Property AegisFileVersionString As String
        Get
            ' Example: if the string is empty and AegisFileVersion is 3, the result is "3".
            If String.IsNullOrWhiteSpace(_aegisFileVersionString) Then
                Return AegisFileVersion.ToString()
            End If

            Return _aegisFileVersionString
        End Get
    End Property

#End Region

#End Region

#End Region
End Class
