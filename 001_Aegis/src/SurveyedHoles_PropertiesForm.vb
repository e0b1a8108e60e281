' Shows the surveyed-hole imports of a ring set in a read-only grid and the selected import's file
' contents in a rich text box. Setting Activeringset copies the ring set's surveyed-hole records
' into a binding list, binds the grid to it, retitles the form and raises PropertyChanged. The
' grid's selection handler fills the text box. A binding-context change widens the file-name
' column to fit its longest entry. The OK button closes the form.
Imports System.ComponentModel

Public Class SurveyedHoles_PropertiesForm
    Implements INotifyPropertyChanged

    Private _BindingList As BindingList(Of SurveyedHoleData)

    ''' <summary>The surveyed-hole imports of the active ring set.</summary>
    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' If any link in the settings chain is Nothing, Nothing is assigned; on a new form that
        ' hits the setter's equality exit, so no event is raised.
        Activeringset = globalSettings?.ActiveProject?.ActiveScenario?.ActiveRingSet
    End Sub
    Public Const ACTIVERINGSET_PROPERTY_IDENTIFIER As String = "Activeringset"
    Private _Activeringset As RingSet
    Public Property Activeringset As RingSet
        Set(ByVal value As RingSet)
            ' Reference comparison: assigning the same ring set again skips the refill, the grid
            ' setup and the event, even if its records changed.
            If _Activeringset Is value Then Exit Property
            _Activeringset = value
            If _Activeringset IsNot Nothing AndAlso _Activeringset.SurveyedHoleInformation IsNot Nothing Then
                ' The list is created once and afterwards cleared and refilled, so the grid keeps
                ' the same data source object.
                If _BindingList Is Nothing Then
                    _BindingList = New BindingList(Of SurveyedHoleData)
                Else
                    _BindingList.Clear()
                End If
                ' same object as standard list
                For Each info As SurveyedHoleData In _Activeringset.SurveyedHoleInformation
                    _BindingList.Add(info)
                Next
                ' Runs on every accepted ring set with records, so the grid setup must tolerate
                ' repeated calls.
                InitiliazeGrid()

                ' With an empty or missing ID the form keeps whatever title it had before.
                If Not String.IsNullOrEmpty(_Activeringset.ID) Then
                    Me.Text = String.Format(My.Resources.UI_Strings.str_Surveyed_Holes_Imported_Into, _Activeringset.ID)
                End If
            End If
            ' Listeners get ACTIVERINGSET_PROPERTY_IDENTIFIER as the property name, even when the new
            ' value is Nothing or has no surveyed hole information.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(ACTIVERINGSET_PROPERTY_IDENTIFIER))
        End Set
        Get
            Return _Activeringset
        End Get
    End Property

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The feature for updating a surveyed hole had been abandoned
    ''' All we want now is to show projects that surveyed holes were imported into 
    ''' and display file contents 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitiliazeGrid()

        StromaSuperGrid1.DataSource = _BindingList
        StromaSuperGrid1.HorizontalScroll.Enabled = True

        With StromaSuperGrid1.PrimaryGrid
            .InitialSelection = DevComponents.DotNetBar.SuperGrid.RelativeSelection.DataRow1
            .Title = New DevComponents.DotNetBar.SuperGrid.GridTitle(My.Resources.UI_Strings.str_Surveyed_Hole_Information)
            ' Columns are added only on the first call, so repeated calls do not duplicate them.
            If .Columns.Count = 0 Then
                .Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Imported_By) With {.DataPropertyName = "ImportedBy", .ReadOnly = True, .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.DisplayedCells})
                .Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Imported_On) With {.DataPropertyName = "ImportedDateTime", .ReadOnly = True, .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.DisplayedCells})
                .Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn(My.Resources.UI_Strings.str_Filename) With {.DataPropertyName = "SourceFileName", .ReadOnly = True, .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill})
                ' The hidden column binds FileContents without showing it; the selection handler
                ' reads that value from the row's data item instead.
                .Columns.Add(New DevComponents.DotNetBar.SuperGrid.GridColumn() With {.DataPropertyName = "FileContents", .Visible = False})
            End If
        End With

        ' Removing before adding leaves exactly one subscription, however many times this method
        ' runs.
        RemoveHandler StromaSuperGrid1.SelectionChanged, AddressOf OnStromaGridSelectionChanged
        AddHandler StromaSuperGrid1.SelectionChanged, AddressOf OnStromaGridSelectionChanged

    End Sub

    ''' <summary>
    ''' auto-fit the SourceFileName column width with the longest filename
    ''' </summary>
    Private Sub OnStromaVisibilityChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StromaSuperGrid1.BindingContextChanged
        Dim columnWidth As Int32 = 0
        ' Keeps the widest measured SourceFileName text, using each cell's default font; file
        ' names measuring 120 and 185 pixels give 185, and no rows give 0.
        For Each element As DevComponents.DotNetBar.SuperGrid.GridElement In Me.StromaSuperGrid1.PrimaryGrid.Rows
            For Each ge As DevComponents.DotNetBar.SuperGrid.GridCell In CType(element, DevComponents.DotNetBar.SuperGrid.GridRow).Cells
                If ge.GridColumn.DataPropertyName.Equals("SourceFileName") Then
                    Dim size As System.Drawing.Size = TextRenderer.MeasureText(ge.Value.ToString, ge.CellStyles.Default.Font)
                    If (columnWidth < size.Width) Then
                        columnWidth = size.Width
                    End If
                End If
            Next
        Next
        ' Before the grid is set up there are no columns to look up.
        If StromaSuperGrid1.PrimaryGrid.Columns.Count > 0 Then
            ' The column is found by its header text, so this key must match the header given when
            ' the column was created.
            StromaSuperGrid1.PrimaryGrid.Columns(My.Resources.UI_Strings.str_Filename).MinimumWidth = columnWidth
        End If
    End Sub

    Private Sub StromaSuperGrid1_HelpRequested(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        ' The form's help button opens the ring set properties help topic.
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RING_SET_PROPERTIES_WINDOW)
    End Sub


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Sub OnTextEnter(ByVal sender As Object, ByVal e As EventArgs) Handles okButton.Click
        Me.Close()
    End Sub

    Private Sub OnStromaGridSelectionChanged(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.SuperGrid.GridEventArgs)
        ' With zero or several selected rows the text box keeps its previous contents.
        If e.GridPanel.SelectedRowCount = 1 Then
            ' The first selected row's data item is cast to SurveyedHoleData to read its file
            ' contents.
            RichTextBoxEx1.Text = DirectCast(CType(e.GridPanel.SelectedRows.Cast(Of Object)()(0), DevComponents.DotNetBar.SuperGrid.GridRow).DataItem, SurveyedHoleData).FileContents
            RichTextBoxEx1.Update()
        End If
    End Sub

End Class
