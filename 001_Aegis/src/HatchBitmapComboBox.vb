' Provides an owner-drawn combo box for picking hatch bitmaps, plus helpers that manage a folder
' of hatch pattern PNGs. Ordinary bitmap items are painted as tiled textures. Two marker items,
' _NoneItem and _FromFileItem, are drawn as text labels and are told apart by reference. Items are
' filled on each drop-down by InitializeItems, and SetSelectedItem adds any bitmap it cannot
' match. Reading SelectedHatch while the from-file marker is selected calls
' HatchPatterns.FromFile, which prompts for a PNG and copies it into the pattern folder.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Imports DevComponents.DotNetBar

Imports calmeZo.Utilities

''' <summary>
''' MyHatchStyleControl removes SelectedHatch and SelectedItem from the design-time property list,
''' so the designer does not expose those selection properties.
''' </summary>
<Designer(GetType(MyHatchStyleControl))>
Public Class HatchBitmapComboBox
    Inherits DevComponents.DotNetBar.Controls.ComboBoxEx
    Implements INotifyPropertyChanged

#Region " Private Variables "

    ''' <summary>
    ''' Patterns that InitializeItems appends after the marker items; each one is added only if
    ''' Items does not already hold that instance.
    ''' </summary>
    Private m_HatchImages As List(Of Bitmap)
    ''' <summary>
    ''' OnDrawItem, SelectedHatch and SetSelectedItem compare against this marker with Is, so the
    ''' same instance must stay in Items.
    ''' </summary>
    Private _NoneItem As Bitmap
    Private _FromFileItem As Bitmap

    Private m_AllowNone As Boolean
    Private m_AllowFromFile As Boolean

#End Region

#Region " Public Constants "

    Public Const PI_SELECTED_HATCH As String = "SelectedHatch"

#End Region

#Region " Event Methods "

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(ByVal prop As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(prop))
    End Sub

#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' Shrinks each row by ItemPadding on every side; with padding 2 and bounds (0,40,100,20) the
    ''' fill rectangle is (2,42,96,16). Markers are drawn as black text at x=5, centred vertically:
    ''' a 12-pixel font in that row gives y=(20-12)\2+40=44.
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        MyBase.OnDrawItem(e)
        e.DrawBackground()

        ' An index of -1 paints only the background.
        If (e.Index >= 0) Then
            ' Items that are not bitmaps yield Nothing and are left blank.
            Dim data As Bitmap = TryCast(Me.Items(e.Index), Bitmap)
            Dim r As Rectangle = New Rectangle(e.Bounds.X + Me.ItemPadding, e.Bounds.Top + Me.ItemPadding, e.Bounds.Width - 2 * Me.ItemPadding, e.Bounds.Height - 2 * Me.ItemPadding)

            If data IsNot Nothing Then
                If data Is _NoneItem Then
                    Using b As Brush = New SolidBrush(Color.Black)
                        e.Graphics.DrawString(My.Resources.UI_Strings.str_None1, Me.Font, b, 5, (e.Bounds.Height - Me.Font.Height) \ 2 + e.Bounds.Top)
                    End Using
                ElseIf data Is _FromFileItem Then
                    Using b As Brush = New SolidBrush(Color.Black)
                        e.Graphics.DrawString(My.Resources.UI_Strings.str_From_file, Me.Font, b, 5, (e.Bounds.Height - Me.Font.Height) \ 2 + e.Bounds.Top)
                    End Using
                Else
                    ' Tiling lets a small hatch tile fill the whole padded rectangle.
                    Using b As New TextureBrush(data, WrapMode.Tile)
                        e.Graphics.FillRectangle(b, r)
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Items are topped up before the list opens, so AllowNone or AllowFromFile changes show on the
    ''' next drop-down; existing items are never removed here.
    ''' </summary>
    Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
        Me.InitializeItems()

        MyBase.OnDropDown(e)
    End Sub

    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)

        ' Forwards every selection change as a SelectedHatch notification, so bound objects
        ' re-read the hatch.
        OnPropertyChanged(PI_SELECTED_HATCH)
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' The setter only stores the flag; the None item is added on the next drop-down.
    ''' </summary>
    Public Property AllowNone As Boolean
        Get
            Return m_AllowNone
        End Get

        Set(value As Boolean)
            If (m_AllowNone <> value) Then
                m_AllowNone = value
            End If
        End Set
    End Property

    Public Property AllowFromFile As Boolean
        Get
            Return m_AllowFromFile
        End Get

        Set(value As Boolean)
            If (m_AllowFromFile <> value) Then
                m_AllowFromFile = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter can open a file dialog: whenever the from-file marker is selected, FromFile runs
    ''' again. A cancelled prompt yields Nothing, which SetSelectedItem turns into a None selection.
    ''' A loaded bitmap becomes the selection and is then returned by the final TryCast.
    ''' </summary>
    Public Property SelectedHatch As Bitmap
        Get
            If Me.SelectedItem Is Me._NoneItem Then
                Return Nothing
            ElseIf (Me.SelectedItem Is Me._FromFileItem) Then
                Dim bmp As Bitmap = HatchPatterns.FromFile()
                Me.SetSelectedItem(bmp)
                If bmp Is Nothing Then Return Nothing
            End If

            Return TryCast(Me.SelectedItem, Bitmap)
        End Get
        Set(ByVal value As Bitmap)
            Me.SetSelectedItem(value)

            ' The selection change inside SetSelectedItem may already have raised this
            ' notification, so listeners can see it twice.
            OnPropertyChanged(PI_SELECTED_HATCH)
        End Set
    End Property

    ''' <summary>
    ''' Nothing, or a bitmap equal to the None marker, selects the None marker after inserting it at
    ''' index 0. The from-file marker is inserted at index 1. Any other bitmap is matched by content
    ''' with the bitmap comparer, so an equal pattern reuses the existing item rather than adding a
    ''' duplicate.
    ''' </summary>
    Public Sub SetSelectedItem(ByVal value As Bitmap)
        If value Is Nothing OrElse EqualityComparers.BitmapEqualityComparer.Equals(value, Me._NoneItem) Then
            If Not Me.Items.Contains(Me._NoneItem) Then
                Me.Items.Insert(0, Me._NoneItem)
            End If

            Me.SelectedItem = Me._NoneItem
            Return
        End If

        If value Is Me._FromFileItem Then
            If Not Me.Items.Contains(Me._FromFileItem) Then
                Me.Items.Insert(1, Me._FromFileItem)
            End If

            Me.SelectedItem = Me._FromFileItem
            Return
        End If

        Dim previous As Object = Nothing

        For Each obj As Object In Me.Items
            If EqualityComparers.BitmapEqualityComparer.Equals(TryCast(obj, Bitmap), value) Then
                previous = obj

                Exit For
            End If
        Next

        If previous Is Nothing Then
            Me.Items.Add(value)
        End If

        ' Selecting the instance already in the list keeps the later reference checks consistent.
        Me.SelectedItem = If(previous Is Nothing, value, previous)
    End Sub

    Public Property ItemPadding() As Integer
        Get
            Return m_ItemPadding
        End Get
        Set(ByVal value As Integer)
            ' Negative or unchanged values are ignored; a real change repaints the control.
            If m_ItemPadding <> value AndAlso value >= 0 Then
                m_ItemPadding = value
                MyBase.Invalidate()
            End If
        End Set
    End Property

    Private m_ItemPadding As Integer
#End Region

#Region " Public Methods "

    ''' <summary>
    ''' The None marker goes to index 0. The from-file marker goes to Min(1, Count): index 1 after
    ''' None, or index 0 in an empty list.
    ''' </summary>
    Public Sub InitializeItems()
        If Me.AllowNone AndAlso Not Me.Items.Contains(Me._NoneItem) Then
            Me.Items.Insert(0, Me._NoneItem)
        End If

        If Me.AllowFromFile AndAlso Not Me.Items.Contains(Me._FromFileItem) Then
            Me.Items.Insert(Math.Min(1, Me.Items.Count), Me._FromFileItem)
        End If

        If (Me.m_HatchImages IsNot Nothing) Then
            For Each bmp As Bitmap In Me.m_HatchImages
                If Not Me.Items.Contains(bmp) Then
                    Me.Items.Add(bmp)
                End If
            Next bmp
        End If

    End Sub

#End Region

End Class


''' <summary>
''' Shared-only helper class; the private constructor prevents instances.
''' </summary>
Public NotInheritable Class HatchPatterns
    Private Sub New()
    End Sub


    ''' <summary>
    ''' Seeds the folder only when it has to be created; an existing folder, even an empty one,
    ''' returns at once. Each HatchStyle value from 0 to 52 is rendered and saved as a PNG named
    ''' after the enum.
    ''' </summary>
    Public Shared Sub InitializeFolder()
        Dim dir As String = ProjectConstants.HatchPatternsPath

        If Not IO.Directory.Exists(dir) Then
            IO.Directory.CreateDirectory(dir)
        Else
            Return
        End If

        For i As Integer = 0 To 52
            Dim img As Bitmap = UUBase.Common.ObjectStyles.FillStyle.BitmapFromHatchStyle(CType(i, HatchStyle))
            Dim style As String = CType(i, HatchStyle).ToString()
            Dim file As String = IO.Path.Combine(dir, String.Format("{0}.png", style))

            img.Save(file)
            img.Dispose()
        Next
    End Sub


    ''' <summary>
    ''' Returns an empty list when the folder is missing. Only files whose extension is exactly
    ''' ".png" are loaded, recoloured black, and kept when processing returns a bitmap.
    ''' </summary>
    Public Shared Function LoadHatchPatterns() As List(Of Bitmap)
        Dim style_bitmap As New List(Of Bitmap)()

        If Not IO.Directory.Exists(ProjectConstants.HatchPatternsPath) Then
            Return style_bitmap
        End If

        Dim files As IEnumerable(Of String) = IO.Directory.EnumerateFiles(ProjectConstants.HatchPatternsPath)

        For Each file As String In files
            If IO.Path.GetExtension(file) = ".png" Then
                Dim bitmap = UUBase.Common.ObjectStyles.FillStyle.ProcessHatchPattern(Color.Black, New Bitmap(file))

                If bitmap IsNot Nothing Then
                    style_bitmap.Add(bitmap)
                End If
            End If
        Next

        Return style_bitmap
    End Function


    ''' <summary>
    ''' Returns Nothing when the prompt yields no existing file.
    ''' </summary>
    Public Shared Function FromFile() As Bitmap
        Dim file = Common.UserPrompts.OpenFileDialogPrompt(Nothing, My.Resources.UI_Strings.str_Select_Hatch_Pattern, My.Resources.UI_Strings.str_PNG_File_png_png)

        If Not IO.File.Exists(file) Then
            Return Nothing
        End If

        If String.IsNullOrEmpty(file) Then
            Return Nothing
        End If

        Dim src As New Bitmap(file)
        Dim bmp As Bitmap = UUBase.Common.ObjectStyles.FillStyle.ProcessHatchPattern(Color.Black, src)
        ' The source is disposed only when processing returned a different object, so a bitmap
        ' passed straight through stays usable.
        If bmp IsNot src Then src.Dispose()
        Dim name As String = IO.Path.GetFileName(file)

        ' Copies the chosen file into the pattern folder under its own name, so LoadHatchPatterns
        ' finds it later; a file already there with that name is not overwritten.
        If Not IO.File.Exists(IO.Path.Combine(ProjectConstants.HatchPatternsPath, name)) Then
            Dim hatch As New Bitmap(file)
            Dim fileCopy As String = IO.Path.Combine(ProjectConstants.HatchPatternsPath, name)
            hatch.Save(fileCopy)
            hatch.Dispose()
        End If

        Return bmp
    End Function
End Class

Public Class MyHatchStyleControl
    Inherits System.Windows.Forms.Design.ControlDesigner


    Protected Overrides Sub PreFilterProperties(ByVal properties As IDictionary)
        MyBase.PreFilterProperties(properties)

        properties.Remove("SelectedHatch")
        properties.Remove("SelectedItem")
    End Sub
End Class

''' <summary>
''' Hides SelectedItem from the design-time property list.
''' </summary>
Public Class MyDashStyleControl
    Inherits System.Windows.Forms.Design.ControlDesigner


    Protected Overrides Sub PreFilterProperties(ByVal properties As IDictionary)
        MyBase.PreFilterProperties(properties)

        properties.Remove("")
        properties.Remove("SelectedItem")
    End Sub
End Class
