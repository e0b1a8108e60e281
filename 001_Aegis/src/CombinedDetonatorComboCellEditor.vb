' Presents detonators as entries in a grid combo box, each entry holding a facade around one
' detonator or around none. The entry's Name combines the detonator's name with an optional status
' suffix through localized format strings. The facade supplies the detonator ID as text and an
' equality that needs both Detonator.Equals and a matching DetonatorID, so a cell value and a list
' entry built separately for the same detonator compare equal.
Imports Aegis.DetonatorComboCellEditorDetonatorFacade
Imports Aegis.My.Resources.Localization
Imports DevComponents.DotNetBar.Controls
Imports UUBase.Common.Core
Imports CalteNor

Public Class DetonatorComboCellEditorItem
    Public ReadOnly Property DetonatorFacade As DetonatorComboCellEditorDetonatorFacade
    ''' <summary>
    ''' The PI_ constants hold property names as strings for name-based data binding, so each must
    ''' be renamed together with the property it names.
    ''' </summary>
    Public Const PI_DETONATOR_FACADE = "DetonatorFacade"
    Public Const PI_NAME = "Name"
    Public Property Status As String
    Public Const PI_DATABASE_ID = "DatabaseID"

    ''' <summary>An entry for the detonator (Nothing: an entry without one).</summary>
    Public Sub New(ByVal detonator As Detonator)
        _DetonatorFacade = New DetonatorComboCellEditorDetonatorFacade(detonator)
    End Sub

    Public ReadOnly Property Name As String
        Get
            If DetonatorFacade Is Nothing Then Return String.Empty
            Dim statusSuffix = String.Format(My.Resources.UI_Strings.ExpStatusSuffix, Status)
            ' The formatted status suffix is passed in only when Status is non-empty; otherwise an
            ' empty string fills that slot of the item-name format.
            Return String.Format(My.Resources.UI_Strings.CombinedDetonatorComboCellEditor_ItemName, DetonatorFacade.ToString, If(String.IsNullOrEmpty(Status), String.Empty, statusSuffix))
        End Get
    End Property

    Public ReadOnly Property DatabaseID As String
        Get
            If DetonatorFacade IsNot Nothing Then Return DetonatorFacade.DatabaseID
            Return String.Empty
        End Get
    End Property
End Class

Public Class DetonatorComboCellEditorDetonatorFacade
    Public ReadOnly Property Detonator As Detonator

    Public Sub New(ByVal detonator As Detonator)
        _Detonator = detonator
    End Sub

    Public ReadOnly Property DatabaseID As String
        Get
            If Detonator Is Nothing Then Return String.Empty
            Return Detonator.DetonatorID.ToString
        End Get
    End Property

    ''' <summary>
    ''' Two facades are equal when both wrap Nothing, or when both wrap detonators that are Equal
    ''' and share a DetonatorID; a facade of a derived type never equals a base-type facade because
    ''' the exact runtime types must match.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If Me Is obj Then
            Return True
        End If
        If obj Is Nothing OrElse obj.GetType IsNot Me.GetType Then
            Return False
        End If

        Dim that = CType(obj, DetonatorComboCellEditorDetonatorFacade)
        If Detonator Is Nothing Then
            If that.Detonator Is Nothing Then
                Return True
            Else
                Return False
            End If
        End If
        If that.Detonator Is Nothing Then Return False

        If Not Detonator.Equals(that.Detonator) Then Return False
        If Detonator.DetonatorID <> that.Detonator.DetonatorID Then Return False
        Return True
    End Function

    Public Overrides Function ToString() As String
        If Detonator Is Nothing Then Return String.Empty
        Return Detonator.Name
    End Function
End Class
