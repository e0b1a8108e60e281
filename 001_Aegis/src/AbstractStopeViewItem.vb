' Keeps a stope CAD view's center on either the reference-line center or the ring-marker center of
' its 2D section, and ignores manual center changes while one of these automatic modes is set.
' Changing the mode re-centers the view at once and raises a change notification, and the mode is
' shown in the property browser. The mode is saved as a version number followed by the mode's
' integer value.
Imports UU_CAD
Imports System.ComponentModel
Imports UUBase
Imports calmeZo.Utilities.Serialization.Binary
Imports System.IO
Imports calmeZo.Aegis.Base


Public MustInherit Class AbstractStopeViewItem
  Inherits CadViewItem

#Region "Constants"
  Public Const PI_AUTOMATIC_CENTER As String = "AutomaticCenter"
#End Region
#Region "Declarations"
  Protected _autoCenter As CenterOn
#End Region


  <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
  Public Enum CenterOn
    <LocalizableDescription("str_None1")>
    None
    <LocalizableDescription("str_ReferenceLineCenter")>
    ReferenceLineCenter
    <LocalizableDescription("str_RingMarkersCenter")>
    RingMarkersCenter
  End Enum

  Public Overrides Property Center() As System.Drawing.PointF
    Get
      Return MyBase.Center
    End Get
    Set(ByVal value As System.Drawing.PointF)
      ' A manual center is accepted only when both coordinates are numbers and AutomaticCenter is
      ' None; otherwise it is silently dropped.
      If Not Single.IsNaN(value.X) AndAlso
          ((Not Single.IsNaN(value.Y) AndAlso AutomaticCenter = CenterOn.None)) Then
        MyBase.Center = value
      End If
    End Set
  End Property

#Region "Properties"
  Public Property AutomaticCenter() As CenterOn
    Get
      Return _autoCenter
    End Get
    Set(ByVal value As CenterOn)
      If value <> _autoCenter Then
        _autoCenter = value

        ' The view is re-centered before the notification is raised, so listeners already see the
        ' new center.
        ApplyAutomaticCentering()
        OnPropertyChanged(PI_AUTOMATIC_CENTER)
      End If
    End Set
  End Property
#End Region
#Region " Property Browser "
  Protected Overrides Sub buildPropertySettingsList()
    Dim reportPS As DevComponents.DotNetBar.PropertySettings

    MyBase.buildPropertySettingsList()

    reportPS = New DevComponents.DotNetBar.PropertySettings(PI_AUTOMATIC_CENTER)
    reportPS.DisplayName = My.Resources.UI_Strings.str_Automatic_Center
    reportPS.Description = My.Resources.UI_Strings.str_Automatically_center_the_view_on_the
    reportPS.Category = My.Resources.UI_Strings.str_Drawing
    _propertySettingsList.Add(reportPS)
  End Sub
#End Region


  ''' <summary>
  ''' Writes MyBase.Center directly, which bypasses the overridden setter that would reject the
  ''' value while a mode is active. Nothing happens while there is no 2D section, and None leaves
  ''' the current center as it is.
  ''' </summary>
  Protected Overrides Sub ApplyAutomaticCentering()
    If _section2d IsNot Nothing Then
      Dim section As StopeRenderer2D = _section2d

      Select Case _autoCenter
        Case CenterOn.None

        Case CenterOn.ReferenceLineCenter
          MyBase.Center = section.CenterOfReferenceLines

        Case CenterOn.RingMarkersCenter
          MyBase.Center = section.RingMarkersCenterPoint
        Case Else

      End Select
    End If
  End Sub


  Private _version As Integer = 1

  Public Sub ReadStopeViewItem(ByVal inputStream As Stream)
    Dim br As BinaryReader
    Dim version As Integer
    Dim intAutoCenter As Integer

    br = New BinaryReader(inputStream)
    version = br.ReadInt32

    VersionHelpers.CheckVersion(_version, version, Me.GetType.Name)

    ' Data written before version 1 has no mode, so the current mode is kept.
    If version < 1 Then Exit Sub
    intAutoCenter = br.ReadInt32
    ' An unknown integer leaves the mode unchanged. The field is set directly, so no re-centering
    ' or notification happens while reading.
    If Not System.Enum.IsDefined(GetType(CenterOn), intAutoCenter) Then Exit Sub
    _autoCenter = CType(intAutoCenter, CenterOn)

  End Sub

  Public Sub WriteStopeViewItem(ByVal outputStream As Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
    Dim bw As BinaryWriter

    bw = New BinaryWriter(outputStream)

    ' The layout must match ReadStopeViewItem: the version first, then the mode as an Int32.
    bw.Write(_version)
    bw.Write(CInt(_autoCenter))
    bw.Flush()
  End Sub
End Class
