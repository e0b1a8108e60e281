' Report item that shows a picture inside the bordered area of its base item and can resize itself
' to the picture's proportions. Its saved data follows the base item's data and holds a version
' tag, the aspect-ratio flag, the image and an image index, read back in the same order they are
' written. Setting Image raises a property change, and OnPropertyChanged uses it to refit Size.
' Draw scales the whole picture into Location and Size.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Serialization.Binary
Imports Aegis.Extensions

'''  <summary>
''' Provides Image Information
'''  </summary>
Public Class ImageReportItem
  Inherits BorderReportItem
  Implements IDisposable

  ''' <summary>An item with no image yet, keeping the image's aspect ratio.</summary>
  Public Sub New()
    _keepAspectRatio = True
    ' -1 is the default index; the save check in writeToStream only objects to values below -1.
    _imageIndex = -1
  End Sub

  ''' <summary>The item read from the stream (as the report page reads its items).</summary>
  Public Sub New(inputStream As System.IO.Stream)
    ' Runs the default constructor first so that the defaults are in place before the stream
    ' overwrites them.
    Me.New()
    ReadFromStream(inputStream)
  End Sub

  ''' <summary>
  ''' Version 2 added the image index; version 1 data ends after the image.
  ''' </summary>
  Private _CURRENT_VERSION As Integer = 2
  Public Const IMAGE_PROPERTY_IDENTIFIER As String = "Image"
  Protected _image As Image
  Public Const IMAGE_INDEX_PROPERTY_IDENTIFIER As String = "ImageIndex"
  Protected _imageIndex As Integer
  Public Const KEEP_ASPECT_RATIO_PROPERTY_IDENTIFIER As String = "KeepAspectRatio"
  Protected _keepAspectRatio As Boolean
  Protected _IsAggregatable As Boolean

  ''' <summary>
  ''' The base item's fields are read first, so the stream position must already be at the start of
  ''' this item's data.
  ''' </summary>
  Public Overrides Sub ReadFromStream(inputStream As System.IO.Stream)
    Dim br As System.IO.BinaryReader
    Dim v As Integer
    MyBase.ReadFromStream(inputStream)
    br = New IO.BinaryReader(inputStream)
    v = br.ReadInt32
    VersionHelpers.CheckVersion(_CURRENT_VERSION, v, Me.GetType().Name)
    _keepAspectRatio = br.ReadBoolean
    _image = br.ReadImage()
    If _image.IsUnSupportedFormat Then
      MessageBox.Show(My.Resources.UI_Strings.str_Warning_wmf_file)
    End If
    ' Data from version 1 has no index, so _imageIndex keeps the -1 set by the constructor.
    If v > 1 Then
      _imageIndex = br.ReadInt32
    End If
  End Sub

  ''' <summary>
  ''' Always writes at _CURRENT_VERSION, so the index is always stored. The field order must match
  ''' ReadFromStream.
  ''' </summary>
  Public Overrides Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
    Dim bw As IO.BinaryWriter
    MyBase.writeToStream(outputStream, saveAsReleaseVersion)
    bw = New IO.BinaryWriter(outputStream)
    bw.Write(_CURRENT_VERSION)
    bw.Write(_keepAspectRatio)
    bw.Write(_image)
    bw.Write(_imageIndex)
    bw.Flush()
    ' Aggregatable items must keep an index of -1 or higher.
    If _imageIndex < -1 AndAlso IsAggregatable Then
      Throw New Exception("Aggregate Images must retain their ImageIndex")
    End If
  End Sub


  Public Overridable Property Image() As Image
    Get
      Return _image
    End Get
    Set(value As Image)
      ' Assigning the same instance does nothing, which also avoids a resize.
      If _image Is value Then
        Return
      End If
      If value IsNot Nothing Then
        ' An unsupported picture is refused after a warning, and the previous image stays in
        ' place. Nothing clears the image and is allowed.
        If value.IsUnSupportedFormat Then
          MessageBox.Show(My.Resources.UI_Strings.str_Warning_wmf_file)
          Return
        End If
      End If
      _image = value
      OnPropertyChanged("Image")
    End Set
  End Property

  <Browsable(False)>
  Public Overridable Property ImageIndex() As Integer
    Get
      Return _imageIndex
    End Get
    Set(value As Integer)
      If _imageIndex <> value Then
        _imageIndex = value
        OnPropertyChanged(IMAGE_INDEX_PROPERTY_IDENTIFIER)
      End If
    End Set
  End Property

  Public Property KeepAspectRatio() As Boolean
    Get
      Return _keepAspectRatio
    End Get
    Set(value As Boolean)
      If _keepAspectRatio <> value Then
        _keepAspectRatio = value
        OnPropertyChanged(KEEP_ASPECT_RATIO_PROPERTY_IDENTIFIER)
      End If
    End Set
  End Property

  <Browsable(False)>
  Public ReadOnly Property IsAggregatable() As Boolean
    Get
      Return _IsAggregatable
    End Get
  End Property

  ''' <summary>
  ''' Only Image and KeepAspectRatio are added for editing; ImageIndex and IsAggregatable are hidden
  ''' from browsing.
  ''' </summary>
  Protected Overrides Sub buildPropertySettingsList()
    Dim nameProp As PropertySettings
    Dim keepRatioProp As PropertySettings
    MyBase.buildPropertySettingsList()
    nameProp = New PropertySettings(IMAGE_PROPERTY_IDENTIFIER)
    nameProp.DisplayName = My.Resources.UI_Strings.str_Image
    _propertySettingsList.Add(nameProp)
    keepRatioProp = New PropertySettings(KEEP_ASPECT_RATIO_PROPERTY_IDENTIFIER)
    keepRatioProp.DisplayName = My.Resources.UI_Strings.str_Keep_Aspect_Ratio
    _propertySettingsList.Add(keepRatioProp)
  End Sub


  Protected Overrides Sub OnPropertyChanged(propertyName As String)
    Dim ratio As Double
    Dim s As Size
    MyBase.OnPropertyChanged(propertyName)
    ' Only an image change refits the item. Toggling KeepAspectRatio on later leaves Size as it is
    ' until the next image change.
    If propertyName = IMAGE_PROPERTY_IDENTIFIER And _keepAspectRatio And _image IsNot Nothing Then
      SyncLock _image
        ratio = _image.Width / _image.Height  'find the ratio
      End SyncLock
      s = Size
      ' Keeps the current height if the fitted width fits, otherwise keeps the width. For example,
      ' with a 400x200 image (ratio 2) and Size 300x100, 200 <= 300 gives 200x100. With Size
      ' 100x300, 600 > 100 gives 100x50.
      If s.Height * ratio <= s.Width Then
        Size = New Size(s.Height * ratio, s.Height)
      Else
        Size = New Size(s.Width, s.Width / ratio)
      End If
    End If
  End Sub


  Public Overrides Sub Draw(g As Graphics)
    Try
      If _image IsNot Nothing Then
        ' Locking the image instance serialises drawing with the ratio read in OnPropertyChanged,
        ' which locks the same object.
        SyncLock _image
          g.DrawImage(_image, New Rectangle(Location, Size), 0, 0, _image.Width, _image.Height, GraphicsUnit.Pixel)
        End SyncLock
      End If
      DrawBorder(g)
    Catch ex As Exception
      ' Any failure while drawing the image or border is shown as an error mark, so one bad item
      ' does not stop the rest of the page.
      Me.DrawError(g)
    End Try
  End Sub


  Public Overrides ReadOnly Property ItemName() As String
    Get
      Return My.Resources.UI_Strings.str_Image_Item
    End Get
  End Property


  Protected Overridable Sub Dispose(disposing As Boolean)
    If Not disposedValue Then
      If _image IsNot Nothing Then
        _image.Dispose()
        _image = Nothing
      End If
    End If
    ' Set after the first call, so later calls skip disposing the image.
    disposedValue = True
  End Sub

  Private disposedValue As Boolean ' To detect redundant calls

  ' This code added by Visual Basic to correctly implement the disposable pattern.
  Public Sub Dispose() Implements IDisposable.Dispose
    ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
End Class
