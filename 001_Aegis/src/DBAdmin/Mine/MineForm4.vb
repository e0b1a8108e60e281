' Edits one Mine in a tabbed child window: the name and ID go through data bindings, while
' locations and contacts are shown in two grids that are filled again from the Mine's collections
' after every add or delete. The constructor must set Mine before binding the form's
' DocumentTabName to the Mine's Name, because that setter reads Mine.Name to build the caption and
' raises PropertyChanged for the tab host. Context menus enable Delete only when rows are
' selected. OK and Cancel only set DialogResult and close the form.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Layout
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.Instrumentation
Imports DevExpress.Data.Helpers
Imports Stroma.Grid
Imports CalteNor.frmClinicalSheetTest_CUT45
Imports CalteNor.Interface
Imports UUBase.Common.Core
Imports UUBase.Common.IIF

Namespace DBAdmin.Mine
Public Class MineForm4
    Inherits ChildFormSuperClass
    Implements ITabbedDocument, INotifyPropertyChanged

    ''' <summary>
    ''' The binding at the end of the constructor finds the form property by this name, and
    ''' PropertyChanged reports it under the same name, so it must stay equal to the DocumentTabName
    ''' property name.
    ''' </summary>
    Public Const PI_DOCUMENTTABNAME As String = "DocumentTabName"

#Region "Implements ITabbedDocument"

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Specifies that the form should be closed when new tab open.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property AllowMultipleInstances() As Boolean Implements ITabbedDocument.AllowMultipleInstances
        Get
            Return False
        End Get
    End Property

    '''<summary>
    '''Specifies the object that is being displayed by the document (e.g. 9213 database).
    '''</summary>
    <Browsable(False)> _
    Public Property DisplayItem() As Object Implements ITabbedDocument.DisplayItem


    '''<summary>
    '''Specifies the grid control that is being displayed by this document.
    '''</summary>
    <Browsable(False)> _
    Public Property GridControl() As Stroma.Grid.GridControl Implements ITabbedDocument.GridControl

    Public Property Mine() As UUBase.Common.Core.Mine

    Private _DocumentTabName As String
    Public Property DocumentTabName() As String Implements ITabbedDocument.DocumentTabName
        Get
            Return _DocumentTabName
        End Get
        Set(ByVal value As String)
            ' String.Compare treats Nothing as equal to Nothing and as less than any string, so
            ' the first real name is stored but repeating a value does nothing; this stops the
            ' Name binding from raising events again and again.
            If String.Compare(_DocumentTabName, value) <> 0 Then
                _DocumentTabName = value

                ' The caption is taken from Mine.Name rather than from value; along the binding
                ' path the two are the same, but a Nothing Mine here would throw.
                Me.Text = StringNewAmount()

                OnPropertyChanged(PI_DOCUMENTTABNAME)
            End If
        End Set
    End Property


    Private Function StringNewAmount() As String
        ' For example, a Mine named "North Pit" gives the caption "Title changed: North Pit".
        Return String.Format("Title changed: {0}", Mine.Name)
    End Function

#End Region

    ''' <summary>
    ''' Order matters: the controls exist after InitializeComponent, the columns are defined before
    ''' the first Grid_Refill, and Mine is assigned before the DocumentTabName binding calls its
    ''' setter.
    ''' </summary>
    Public Sub New(ByVal globalSettings As GlobalSettings, ByVal item As UUBase.Common.Core.Mine)
        InitializeComponent()
        _global = globalSettings
        Mine = item
        DisplayItem = item
        SetupMineLocationGrid()
        SetupMineContactGrid()
        Common.EnumerableEx.Grid_Refill(MineLocationGrid, item.Locations)
        Common.EnumerableEx.Grid_Refill(MineContactGrid, item.Contacts)
        ' With formatting on and OnPropertyChanged, each keystroke in the textbox is written
        ' straight into item.Name.
        MineNameTextbox.DataBindings.Add(New Binding("Text", item, NameOf(item.Name), True, DataSourceUpdateMode.OnPropertyChanged))
        ' This binding uses the default OnValidation mode, so MineID is written back only when the
        ' control validates, not on every change.
        MineIDTextBox.DataBindings.Add(New Binding(NameOf(MineIDTextBox.IntegerValue), item, NameOf(item.MineID)))
        ' Binding the form to itself feeds item.Name into DocumentTabName, which updates Text and
        ' raises PropertyChanged; the OnPropertyChanged mode also writes tab name changes back
        ' into Name.
        DataBindings.Add(New Binding(PI_DOCUMENTTABNAME, item, NameOf(item.Name), True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    Private Sub SetupMineLocationGrid()
        ' All six location columns share a width of 100; each binding name must match a
        ' MineLocation property for its cells to fill.
        Dim dw As Integer = 100
        Dim hc, tc As StringAlignment

        hc = StringAlignment.Center
        tc = StringAlignment.Near
        With MineLocationGrid
            .AddBindingColumn(My.Resources.UI_Strings.str_ID1, "Name", True, False, hc, tc)
            .AdjustColumnWidth("Name", dw)
            .AddBindingColumn(My.Resources.UI_Strings.str_Division, "Division", True, False, hc, tc)
            .AdjustColumnWidth("Division", dw)
            .AddBindingColumn(My.Resources.UI_Strings.str_Level, "MineLevel", True, False, hc, tc)
            .AdjustColumnWidth("MineLevel", dw)
            .AddBindingColumn(My.Resources.UI_Strings.str_Orebody, "OreBody", True, False, hc, tc)
            .AdjustColumnWidth("OreBody", dw)
            .AddBindingColumn(My.Resources.UI_Strings.str_Stope, "Stope", True, False, hc, tc)
            .AdjustColumnWidth("Stope", dw)
            .AddBindingColumn(My.Resources.UI_Strings.str_Workplace, "WorkPlace", True, False, hc, tc)
            .AdjustColumnWidth("WorkPlace", dw)
        End With
    End Sub

    Private Sub SetupMineContactGrid()
        ' The Title column is twice as wide as the other five contact columns.
        Dim dw1 As Integer = 200
        Dim dw2 As Integer = 100
        Dim hc, tc As StringAlignment

        hc = StringAlignment.Center
        tc = StringAlignment.Near
        With MineContactGrid
            .AddBindingColumn(My.Resources.UI_Strings.str_Title, "Title", True, False, hc, tc)
            .AdjustColumnWidth("Title", dw1)
            .AddBindingColumn(My.Resources.UI_Strings.str_Name1, "Name", True, False, hc, tc)
            .AdjustColumnWidth("Name", dw2)
            .AddBindingColumn(My.Resources.UI_Strings.str_Phone, "Phone", True, False, hc, tc)
            .AdjustColumnWidth("Phone", dw2)
            .AddBindingColumn(My.Resources.UI_Strings.str_Mobile, "Mobile", True, False, hc, tc)
            .AdjustColumnWidth("Mobile", dw2)
            .AddBindingColumn(My.Resources.UI_Strings.str_Fax, "Fax", True, False, hc, tc)
            .AdjustColumnWidth("Fax", dw2)
            .AddBindingColumn(My.Resources.UI_Strings.str_Email, "Email", True, False, hc, tc)
            .AdjustColumnWidth("Email", dw2)
        End With
    End Sub

    Private Sub LocationContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LocationContextMenuStrip.Opening
        ' Only Delete depends on the selection; Add stays enabled even when no row is selected.
        Dim bShow As Boolean = MineLocationGrid.SelectedElementsCount() > 0 'at least 1 location selected

        LMS_DeleteToolStripMenuItem.Enabled = bShow
    End Sub

    Private Sub LMS_AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LMS_AddToolStripMenuItem.Click
        Mine.Locations.Add(New UUBase.Common.Core.MineLocation)
        ' The whole grid is refilled from the collection, so the new blank location shows up as a
        ' row that can be edited.
        Common.EnumerableEx.Grid_Refill(MineLocationGrid, Mine.Locations)
    End Sub

    Private Sub LMS_DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LMS_DeleteToolStripMenuItem.Click
        Dim list As List(Of Object)

        ' The selection is taken into its own list before the loop, so removing items from
        ' Mine.Locations does not change the list being looped over; an element that is not a
        ' MineLocation would fail the cast.
        list = MineLocationGrid.SelectedElements
        For Each mineLocation As UUBase.Common.Core.MineLocation In list
            Mine.Locations.Remove(mineLocation)
        Next

        ' The grid is refilled once after all removals rather than once per row.
        Common.EnumerableEx.Grid_Refill(MineLocationGrid, Mine.Locations)
    End Sub

    Private Sub ContactContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContactContextMenuStrip.Opening
        Dim bShow As Boolean = MineContactGrid.SelectedElementsCount() > 0 'at least 1 contact selected

        CMS_DeleteToolStripMenuItem.Enabled = bShow
    End Sub

    Private Sub CMS_AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMS_AddToolStripMenuItem.Click
        Mine.Contacts.Add(New UUBase.Common.Core.MineContact)
        Common.EnumerableEx.Grid_Refill(MineContactGrid, Mine.Contacts)
    End Sub

    Private Sub CMS_DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMS_DeleteToolStripMenuItem.Click
        Dim list As List(Of Object)

        ' As with locations, the selected contacts are captured first, and each one must cast to
        ' MineContact.
        list = MineContactGrid.SelectedElements
        For Each mineContact As UUBase.Common.Core.MineContact In list
            Mine.Contacts.Remove(mineContact)
        Next

        Common.EnumerableEx.Grid_Refill(MineContactGrid, Mine.Contacts)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' Setting DialogResult lets a caller that showed the form modally read the result, and
        ' Close also ends the form when it was opened as a tab.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
End Namespace
