Imports System.ComponentModel
Imports System.IO
Imports calmeZo.Aegis.Base
Imports UUBase
Imports UUBase.Common.DataStructures

Public Class BlastPropertiesItem
    Inherits CustomTableItem

    ''' <summary>The item as the report editor's menus insert it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

#Region "Methods"
    ''' <summary>
    ''' Passing the header type makes the headers read from the stream come back as
    ''' PerBlastTableHeader, which populate and the editor both rely on.
    ''' </summary>
    Public Overrides Sub ReadFromStream(ByVal inputStream As Stream)
        Me.ReadFromStreamAndReadHeaders(inputStream, GetType(PerBlastTableHeader))
    End Sub

    Public Overrides Sub writeToStream(ByVal outputStream As Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
    End Sub

#End Region 'Methods

#Region "Properties"
    ''' <summary>
    ''' The list is read-only, so the property grid's collection editor changes the headers in place
    ''' rather than replacing the list.
    ''' </summary>
    <[Editor](GetType(PerBlastTableHeader.CollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public ReadOnly Property Rows() As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property

    Protected Overrides Sub populate()
        ' With no blast or project bound, the table is a single cell holding a message instead of
        ' property rows.
        If _blast Is Nothing Or _project Is Nothing Then
            ReDim _data(0)
            _data(0) = New String() {My.Resources.UI_Strings.str_No_Blast_Set}
        Else
            Dim rows As New List(Of String())

            For Each header As PerBlastTableHeader In _headers
                ' Each row has two cells: the header label and this blast's value, both in the
                ' project's unit system.
                rows.Add(New String() {header.getHeader(_project.Metric), header.getValue(_blast, _project.Metric)})
            Next

            _data = rows.ToArray()
            MyBase.populate()
        End If
    End Sub
#End Region 'Properties

    Public Overrides Sub LaunchEditor()
        ' This method benefits a great deal from using some code stolen from:
        '    http://www.codeproject.com/Articles/19561/PropertyGrid-Editing-Collections-in-Place#Launch
        ' The UITypeEditor class report the IEnumerable object 
        ' it is responsible for editing and provides a  
        ' method to edit objects in a list control. 
        Dim serviceProvider As New RuntimeServiceProvider()
        ' The returned value of EditValue is ignored, so the editor must change _headers in place
        ' for the edit to take effect.
        Dim Editor = CType(TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerBlastTableHeader)), GetType(System.Drawing.Design.UITypeEditor)), System.Drawing.Design.UITypeEditor)
        Editor.EditValue(serviceProvider, serviceProvider, _headers)
    End Sub

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Blast
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Blast_Properties_Table
        End Get
    End Property

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Blast_Properties
        End Get
    End Property
End Class
