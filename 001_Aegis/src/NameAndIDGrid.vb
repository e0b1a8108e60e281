' Shows the name and formatted ID of a single explosive, rock or detonator in the grid control.
' Each Bind method wraps the domain object in a small adapter class, puts that one adapter into a
' new BindingList and assigns the list as the primary grid's data source. The adapters pass Name
' straight through to the wrapped object, upper-casing any edit, and expose ID as read-only text
' built from the str_ID2 resource format.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Core

Public Class NameAndIDGrid
    Public Class DetonatorNameAndId

        Public Property Name As String
            Get
                Return m_Detonator.Name
            End Get
            Set(value As String)
                ' Edits are stored upper-cased with the invariant culture, so entering "anfo"
                ' stores "ANFO" on the detonator itself.
                m_Detonator.Name = value.ToUpperInvariant()
            End Set
        End Property

        Public ReadOnly Property ID As String
            Get
                ' There is no setter, so the ID text, formatted from the resource around
                ' DetonatorID, cannot be changed through this adapter.
                Return String.Format(My.Resources.UI_Strings.str_ID2, m_Detonator.DetonatorID)
            End Get
        End Property

        Public Sub New(detonator As Detonator)
            m_Detonator = detonator
        End Sub

        Private m_Detonator As Detonator
    End Class

    Private m_Explosives As BindingList(Of ExplosiveChargeDiameter)

    Private Class ExplosiveNameAndId
        Public Sub New(explosive As Explosive)
            m_Explosive = explosive
        End Sub

        Private m_Explosive As Explosive

        Public Property Name As String
            Get
                Return m_Explosive.Name
            End Get
            Set(value As String)
                m_Explosive.Name = value.ToUpperInvariant()
            End Set
        End Property

        Public ReadOnly Property ID As String
            Get
                Return String.Format(My.Resources.UI_Strings.str_ID2, m_Explosive.ExplosiveID)
            End Get
        End Property
    End Class

    Private Class RockNameAndId
        Public Sub New(rock As Rock)
            m_Rock = rock
        End Sub

        Private m_Rock As Rock

        Public Property Name As String
            Get
                Return m_Rock.Name
            End Get
            Set(value As String)
                m_Rock.Name = value.ToUpperInvariant()
            End Set
        End Property

        Public ReadOnly Property ID As String
            Get
                ' The rock's ID is taken from its OreID value.
                Return String.Format(My.Resources.UI_Strings.str_ID2, m_Rock.OreID)
            End Get
        End Property
    End Class

    Public Sub BindExplosive(explosive As Explosive)
        Dim item As New ExplosiveNameAndId(explosive)

        Dim list_items() As ExplosiveNameAndId = {
            item
        }

        Dim binding_list As New BindingList(Of ExplosiveNameAndId)(list_items)
        ' A fresh single-item list is assigned on each call, so binding replaces whatever the grid
        ' showed before.
        GridControl.PrimaryGrid.DataSource = binding_list
    End Sub

    Public Sub BindRock(rock As Rock)
        Dim item As New RockNameAndId(rock)

        Dim list_items() As RockNameAndId = {
            item
        }

        Dim binding_list As New BindingList(Of RockNameAndId)(list_items)
        GridControl.PrimaryGrid.DataSource = binding_list
    End Sub

    Public Sub BindDetonator(detonator As Detonator)
        Dim item As New DetonatorNameAndId(detonator)

        Dim list_items() As DetonatorNameAndId = {
            item
        }

        Dim binding_list As New BindingList(Of DetonatorNameAndId)(list_items)
        GridControl.PrimaryGrid.DataSource = binding_list
    End Sub

End Class
