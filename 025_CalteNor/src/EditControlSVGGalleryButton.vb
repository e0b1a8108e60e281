' Edits a grid cell whose value is an SVGStamp through a drop-down button. The constructor fills a
' gallery group with the stamps passed in and puts an import entry below the gallery. Clicking a
' gallery item writes its stamp straight into the bound cell. CellRender then draws that stamp
' centred in the cell instead of the button. Importing reads a file the user picks, adds whatever
' loads to the same group, and copies the file into the library folder given at construction
' unless a file of that name is already there.
Imports System.IO
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports UUBase.SVG
Public Class EditControlSVGGalleryButton
  Inherits GridButtonXEditControl
  'NOTE: GridButtonXEditControl class is partially implementing ICellGridEditControl
  '        Must or should implement the following methods:
  '               EditorFormattedValue (required)
  '               InitializeContext(cell as GridCell, style as CellVisualStyle)
  'STEP 1: See WorkingWithTheGridButtonXColumn topic for instructions above.

  Private container As GalleryContainer
  Private InstalledSVGIcons As GalleryGroup
  Private FoundSVGIcons As GalleryGroup
  ''' <summary>
  ''' Destination folder for copies of imported files. It comes from SaveLocation and is combined
  ''' with each file's short name.
  ''' </summary>
  Private svg_library_folder As String
  Private ImportButton As ButtonItem

  ''' <summary>
  ''' The column hands its icons and their library folder in through EditorParams. A click on the
  ''' button drops down the gallery of the icons and the entry that imports more.
  ''' </summary>
  Public Sub New(ByVal arguments As SVGGalleryButtonInputArguments)
    svg_library_folder = arguments.SaveLocation
    InstalledSVGIcons = New GalleryGroup() With {.Name = "InstalledSVGIcons"}
    container = New GalleryContainer()
    ImportButton = New ButtonItem() With {.Text = My.Resources.str_Import_SVG_Icon}
    AddHandler ImportButton.Click, Sub() ImportSVG()
    ' The gallery is added first and the import button second, so the drop-down shows the icons
    ' above the import entry. AutoExpandOnClick makes a plain click open it.
    SubItems.Add(container)
    SubItems.Add(ImportButton)
    AutoExpandOnClick = True
    ' The icon list must not be Nothing, because the loop runs over it directly. Each stamp
    ' becomes one item in InstalledSVGIcons.
    AddSVGIcons(arguments.Icons)
  End Sub

  ''' <summary>
  ''' The caption is fixed: the getter ignores whatever the setter stored in the base.
  ''' </summary>
  Public Overrides Property Text() As String
    Get
      Return "Browse..."
    End Get
    Set(value As String)
      MyBase.Text = value
    End Set
  End Property

  ''' <summary>
  ''' Gives an empty string when no cell is bound or the cell holds Nothing, and otherwise the
  ''' value's ToString.
  ''' </summary>
  Public Overrides ReadOnly Property EditorFormattedValue() As String
    Get
      Dim fv As String = String.Empty
      If Not EditorValue Is Nothing Then
        fv = EditorValue.ToString
      End If
      Return fv
    End Get
  End Property


  ''' <summary>
  ''' Reads and writes go straight to the bound cell, so a gallery click changes the cell at once.
  ''' With no cell bound, reads give Nothing and writes are dropped.
  ''' </summary>
  Public Overrides Property EditorValue() As Object
    Get
      Return Me.EditorCell?.Value
    End Get
    Set(ByVal value As Object)
      If Not Me.EditorCell Is Nothing Then Me.EditorCell.Value = value
    End Set
  End Property

  Public Overrides ReadOnly Property EditorValueType() As System.Type
    Get
      Return GetType(SVGStamp)
    End Get
  End Property

  Public Overrides Sub CellRender(g As System.Drawing.Graphics)
    'Render the current value(s)...NOTE: Must render this for all cell styles...
    If Me.EditorCell Is Nothing Then Exit Sub
    If Not SVGStamp Is Nothing Then
      ' Integer division centres the stamp in the content bounds. For example, Left 10 and Width
      ' 41 give x = 10 + 20 = 30. When a stamp is drawn, the grid's own cell rendering is skipped.
      Dim center As New Point(Me.EditorCell.ContentBounds.Left + Me.EditorCell.ContentBounds.Width \ 2, Me.EditorCell.ContentBounds.Top + Me.EditorCell.ContentBounds.Height \ 2)
      SVGStamp.Draw(g, center, Color.Black, -1)
      Exit Sub
    End If
    Me.EditorCell.CellRender(Me, g)
  End Sub

#Region "Routines to install, save, and load SVGs from folder"

  ''' <summary>
  ''' The cell value converted from EditorValue. It is Nothing when no cell is bound or the cell is
  ''' empty.
  ''' </summary>
  Private ReadOnly Property SVGStamp As SVGStamp
    Get
      Return EditorValue
    End Get
  End Property

  Private Sub AddSVGIcon(ByVal stamp As SVGStamp)
    Dim item As SVGGalleryButtonItem = New SVGGalleryButtonItem(stamp)
    ' The lambda captures this item, so each click assigns its own stamp to the cell.
    AddHandler item.Click, Sub() Me.EditorValue = item.SVGStamp
    container.SubItems.Add(item)
    container.SetGalleryGroup(item, InstalledSVGIcons)
  End Sub

  Private Sub AddSVGIcons(ByVal stamps As List(Of SVGStamp))
    For Each stamp As SVGStamp In stamps
      AddSVGIcon(stamp)
    Next
  End Sub

  Private Function CreateImportDialog() As OpenFileDialog
    Return New OpenFileDialog() With {.Title = My.Resources.str_Import_SVG_Icon, .CheckPathExists = True, .CheckFileExists = True, .Filter = "", .SupportMultiDottedExtensions = True}
  End Function

  Private Sub ImportSVG()
    Dim file_name As String = String.Empty
    Using dialog As OpenFileDialog = CreateImportDialog()
      If dialog.ShowDialog() = DialogResult.OK Then
        file_name = dialog.FileName
      End If
    End Using
    ' File.Exists is false for an empty path, so a cancelled dialog ends the import here before
    ' any loading or copying.
    If Not File.Exists(file_name) OrElse String.IsNullOrEmpty(file_name) Then Exit Sub

    Dim loaded As Boolean = False
    Dim extension As String = Path.GetExtension(file_name)
    If extension = "" Then
      ' This branch adds every stamp read from the archive but leaves the cell value unchanged. If
      ' the archive yields no stamps, an error box is shown and nothing is copied.
      Dim stamps As List(Of SVGStamp) = SVGFactory.LoadSVGsFromZIP(file_name)
      If stamps.Count = 0 Then
        MessageBox.Show(String.Format(My.Resources.str_Unable_to_load_any_SVG_files_from, file_name), My.Resources.str_Error_loading_file, MessageBoxButtons.OK, MessageBoxIcon.Hand)
      Else
        AddSVGIcons(stamps)
        loaded = True
      End If
    ElseIf extension = "" Then
      Dim stamp As SVGStamp = Nothing
      ' Any exception from the constructor counts as a failed load. The Finally block then either
      ' reports the failure or adds the stamp and makes it the cell value.
      Try
        stamp = New SVGStamp(file_name)
        loaded = Not stamp.IsEmpty
      Catch ex As Exception
        loaded = False
      Finally
        If loaded Then
          AddSVGIcon(stamp)
          EditorValue = stamp
        Else
          MessageBox.Show(String.Format(My.Resources.str_Unable_to_load, file_name), My.Resources.str_Error_loading_file, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End If
      End Try
    End If

    If Not loaded Then Exit Sub
    Dim short_name As String = Path.GetFileName(file_name)
    ' For example, C:\in\arrow.svg with folder D:\lib is copied to D:\lib\arrow.svg. An existing
    ' file of that name is kept, not overwritten.
    Dim library_file As String = Path.Combine(svg_library_folder, short_name)
    If Not File.Exists(library_file) Then
      File.Copy(file_name, library_file)
    End If
  End Sub

#End Region

  Public Class SVGGalleryButtonInputArguments
    Private _icon_list As List(Of SVGStamp)
    Private _save_location As String

    Public Property Icons As List(Of SVGStamp)
      Get
        Return _icon_list
      End Get
      Set(value As List(Of SVGStamp))
        _icon_list = value
      End Set
    End Property

    Public Property SaveLocation As String
      Get
        Return _save_location
      End Get
      Set(value As String)
        _save_location = value
      End Set
    End Property

    Public Sub New(ByVal icons As IEnumerable(Of SVGStamp), ByVal save_location As String)
      ' ToList copies the sequence into a new list, so later changes to the caller's collection do
      ' not reach the gallery. The icons argument must not be Nothing.
      Me.Icons = icons.ToList()
      Me.SaveLocation = save_location
    End Sub
  End Class
End Class
