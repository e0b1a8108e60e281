' Combo box whose drop-down lists FitVariation rows held in a BindingList that is created only by
' Initialize, so UpdateModels and the two display setters affect items only after Initialize has
' succeeded. The display setters push each changed value to every row, and UpdateModels pairs rows
' with dictionary entries by position. Selection changes are forwarded as SelectedFitValueChanged
' once Initialize has subscribed to SelectedIndexChanged.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports UUBase.Common.Core.Break
Imports calmeZo.Utilities.Strings
Partial Class FitVariationComboBox
    Implements CalteNor.IDisplayDecimals

    Public Event SelectedFitValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Private m_BindingList As BindingList(Of FitVariation)
    Private m_DigitsDisplay As Integer
    Public Property DisplayedDigits As Integer Implements CalteNor.IDisplayDecimals.DisplayedDigits
        Get
            Return m_DigitsDisplay
        End Get
        Set(value As Integer)
            ' The value is applied to rows only when it actually changes; before Initialize it is
            ' just stored, and UpdateModels copies it to the rows later.
            If value <> m_DigitsDisplay Then
                m_DigitsDisplay = value
                If Not Me.m_BindingList Is Nothing Then
                    For Each fv As FitVariation In m_BindingList
                        fv.DisplayedDigits = m_DigitsDisplay
                    Next
                End If
            End If
        End Set
    End Property
    Private m_DisplayTrailingZeros As Boolean

    Public Property DisplayTrailingZeros As Boolean Implements CalteNor.IDisplayDecimals.DisplayTrailingZeros
        Get
            Return m_DisplayTrailingZeros
        End Get
        Set(value As Boolean)
            If Not Me.m_DisplayTrailingZeros = value Then
                Me.m_DisplayTrailingZeros = value
                If Not Me.m_BindingList Is Nothing Then
                    For Each fv As FitVariation In m_BindingList
                        fv.DisplayTrailingZeros = Me.m_DisplayTrailingZeros
                    Next
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rows are paired with entries by position through ElementAt, so pairing follows the
    ''' dictionary's enumeration order; for example, three rows and two models update rows 0 and 1
    ''' and leave row 2 as it was. With models Nothing, every row gets an empty name and a Nothing
    ''' model.
    ''' </summary>
    Public Sub UpdateModels(models As Dictionary(Of String, BreakModel2), displayBaseUnits As Boolean)
        If Not Me.m_BindingList Is Nothing Then
            Dim count = 0
            ' This touches every index of the binding list, stopping early when models is not
            ' Nothing and holds fewer entries.
            While count < Me.m_BindingList.Count AndAlso (models Is Nothing OrElse count < models.Count)
                Dim name = If(models Is Nothing, String.Empty, models.ElementAt(count).Key)
                Dim model = If(models Is Nothing, Nothing, models.ElementAt(count).Value)
                Me.m_BindingList(count).UpdateBreakmodel(name, model)
                Me.m_BindingList(count).DisplayBaseUnits = displayBaseUnits
                Me.m_BindingList(count).DisplayedDigits = Me.DisplayedDigits
                Me.m_BindingList(count).DisplayTrailingZeros = Me.DisplayTrailingZeros
                count += 1
            End While
            ' The control is enabled for any non-Nothing dictionary, including an empty one that
            ' updates no row.
            Me.Enabled = Not models Is Nothing
        End If
    End Sub
    Public Sub Initialize(name_list As String(), Optional initial_selected_index As Integer = 0, Optional display_base_units As Boolean = True)
        If name_list Is Nothing Then
            Return
        End If
        ' With fewer than three names the control stays unconfigured and m_BindingList stays
        ' Nothing, so later updates leave the rows untouched.
        If name_list.Count < 3 Then
            Return
        End If
        Dim columns_to_include = New List(Of String)({"Title", "BreakPattern"})
        ' The three header captions are joined by newlines, and String.Format then puts a newline
        ' wherever a {0} placeholder appears in that text.
        Dim sb As String = String.Join(Environment.NewLine, New String() {
                                    My.Resources.UI_Strings.str_Fit,
                                    My.Resources.UI_Strings.str_Pattern_Break,
                                    My.Resources.UI_Strings.str_Pattern_Burden})
        Me.DropDownColumns = columns_to_include.ConvertToCsvList()
        Me.DropDownColumnsHeaders = String.Format(sb.ToString(), Environment.NewLine)

        Me.EnablePopupResize = True
        Me.DropDownWidth = 300
        Me.DropDownHeight = 150
        ' Each generated column sizes itself to its content and header, and sorting is turned off.
        AddHandler Me.DataColumnCreated, Sub(sender As Object, e As DevComponents.DotNetBar.Controls.DataColumnEventArgs)
                                             e.ColumnHeader.Width.AutoSize = True
                                             e.ColumnHeader.Width.AutoSizeMinHeader = True
                                             e.ColumnHeader.SortingEnabled = False
                                         End Sub
        Me.m_BindingList = New BindingList(Of FitVariation)
        For index As Integer = 0 To name_list.Count - 1
            Me.m_BindingList.Add(New FitVariation(name_list(index), Nothing, display_base_units))
        Next
        Me.DataSource = Me.m_BindingList
        ' Index 0 keeps the default selection, and out-of-range values are ignored; for example, 5
        ' with four names leaves the default.
        If initial_selected_index > 0 AndAlso initial_selected_index < name_list.Count Then
            Me.SelectedIndex = initial_selected_index
        End If
        ' Subscribing only after the initial selection keeps that assignment from raising
        ' SelectedFitValueChanged.
        AddHandler Me.SelectedIndexChanged, AddressOf FitVariationComboBox_SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' The handler takes no parameters and relies on relaxed delegate binding; it re-raises the
    ''' change with this control as sender and a new, empty EventArgs.
    ''' </summary>
    Private Sub FitVariationComboBox_SelectedIndexChanged() 'changed index
        RaiseEvent SelectedFitValueChanged(Me, New EventArgs)
    End Sub
End Class
