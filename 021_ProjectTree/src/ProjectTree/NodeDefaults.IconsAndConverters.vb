' Holds the display defaults for one kind of tree node (icon, row height, font) and builds status
' variants of the icon by stamping an overlay image over it, grayed out when the node is disabled.
' Variants are made on first request and kept in dictionaries keyed by status. Setting Icon or
' OpenIcon drops those dictionaries, so the next request rebuilds from the new image.
' ContainerNodeDefaults adds an open-state icon with its own caches, and the two type converters
' list each class's properties for expandable display in property grids.
Imports System.ComponentModel

Namespace ProjectTree
<LicenseProvider(GetType(Licensing.LicenseKeyProvider))>
<TypeConverter(GetType(NodeDefaultTypeConverter))>
Public Class NodeDefaults
    Implements INotifyPropertyChanged

    'Cache for statustype variations of icon
    Private _iconCache As Dictionary(Of NodeClass.AbstractProjectTreeNode.StatusTypes, Image)

    'Cache for grayedOut variation
    Private _grayedOutIconCache As Dictionary(Of NodeClass.AbstractProjectTreeNode.StatusTypes, Image)

    'Fields used by properties
    Public Const ICON_PROPERTY_IDENTIFIER As String = "Icon"
    ''' <summary>
    ''' Base icon for every variant; while it is Nothing, the public getIcon returns Nothing for any
    ''' status.
    ''' </summary>
    Private _icon As Image


    Public Const HEIGHT_PROPERTY_IDENTIFIER As String = "Height"
    Private _height As Integer

    Public Const FONT_PROPERTY_IDENTIFIER As String = "Font"
    Private _font As Font

    ''' <summary>
    ''' Returns a new bitmap and leaves srcImage untouched.
    ''' </summary>
    Protected Function grayOut(ByVal srcImage As Image) As Image
        Dim colorMatrix As Imaging.ColorMatrix
        Dim imgAttribute As Imaging.ImageAttributes
        Dim dest As Bitmap
        Dim g As Graphics

        ' Each output R, G and B becomes 0.2*(R+G+B)+0.4 on a 0..1 scale, and alpha passes through
        ' unchanged. Pure red (1,0,0) becomes 0.6 gray, black becomes 0.4 and white becomes 1.0,
        ' so every pixel lands in a light gray band from 0.4 to 1.0.
        colorMatrix = New System.Drawing.Imaging.ColorMatrix(New Single()() {New Single() {0.2F, 0.2F, 0.2F, 0, 0}, _
         New Single() {0.2F, 0.2F, 0.2F, 0, 0}, _
         New Single() {0.2F, 0.2F, 0.2F, 0, 0}, _
         New Single() {0, 0, 0, 1, 0}, _
         New Single() {0.4F, 0.4F, 0.4F, 0, 1}})
        imgAttribute = New Imaging.ImageAttributes()
        imgAttribute.SetColorMatrix(colorMatrix)
        ' The destination is the same size as the source, so the draw below copies pixel for pixel
        ' with no scaling.
        dest = New Bitmap(srcImage.Width, srcImage.Height)
        g = Graphics.FromImage(dest)
        g.DrawImage(srcImage, New Rectangle(0, 0, dest.Width, dest.Height), 0, 0, srcImage.Width, srcImage.Height, GraphicsUnit.Pixel, imgAttribute)
        g.Dispose()
        imgAttribute.Dispose()
        Return dest
    End Function

    ''' <summary>
    ''' The disabled variant is the status overlay first and the graying second, so the overlay mark
    ''' is grayed too. Repeated calls with the same status and enabled flag return the same cached
    ''' Image instance.
    ''' </summary>
    Public Function getIcon(ByVal status As NodeClass.AbstractProjectTreeNode.StatusTypes, ByVal enabled As Boolean) As Image
        If _icon Is Nothing Then
            Return Nothing
        ElseIf Not enabled Then
            ' Each dictionary is created lazily, and the Icon setter sets it back to Nothing so it
            ' can be rebuilt.
            If _grayedOutIconCache Is Nothing Then _grayedOutIconCache = New Dictionary(Of NodeClass.AbstractProjectTreeNode.StatusTypes, Image)
            If Not _grayedOutIconCache.ContainsKey(status) Then
                ' Adds only on a cache miss, so Add never meets a duplicate key.
                _grayedOutIconCache.Add(status, grayOut(getIcon(_icon, status)))
            End If
            Return _grayedOutIconCache(status)
        Else
            If _iconCache Is Nothing Then _iconCache = New Dictionary(Of NodeClass.AbstractProjectTreeNode.StatusTypes, Image)
            If Not _iconCache.ContainsKey(status) Then
                _iconCache.Add(status, getIcon(_icon, status))
            End If
            Return _iconCache(status)
        End If
    End Function

    ''' <summary>
    ''' Maps each status to an overlay resource. A status with no case returns baseIcon itself, not
    ''' a copy, so the enabled cache can hold the same instance as the Icon property.
    ''' </summary>
    Protected Function getIcon(ByVal baseIcon As Image, ByVal status As NodeClass.AbstractProjectTreeNode.StatusTypes) As Image
        Select Case status
            Case NodeClass.AbstractProjectTreeNode.StatusTypes.OkStatus
                Return overlay(baseIcon, ResourceAccess.ResourceImages.Ok_Check_Overlay_16x16)
            Case NodeClass.AbstractProjectTreeNode.StatusTypes.WarningStatus
                Return overlay(baseIcon, ResourceAccess.ResourceImages.warning_overlay_16x16)
            Case NodeClass.AbstractProjectTreeNode.StatusTypes.AllHolesLocked
                Return overlay(baseIcon, ResourceAccess.ResourceImages.lock_overlay_black_16x16)
            Case NodeClass.AbstractProjectTreeNode.StatusTypes.ContainsLockedHoles
                Return overlay(baseIcon, ResourceAccess.ResourceImages.lock_overlay_grey_16x16)
            Case NodeClass.AbstractProjectTreeNode.StatusTypes.AnalyzerLocked
                Return overlay(baseIcon, ResourceAccess.ResourceImages.key_overlay_16x16)
            Case Else
                Return baseIcon
        End Select
    End Function

    ''' <summary>
    ''' Works on a clone, so the source image keeps no overlay and one base can be stamped with
    ''' several overlays.
    ''' </summary>
    Public Shared Function overlay(ByVal image As Image, ByVal overlayImage As Image) As Image
        Dim stampedImage As Image = CType(image.Clone, Image)

        Dim g As Graphics
        g = Graphics.FromImage(stampedImage)
        ' The overlay is stretched to the full size of the image. A 32x32 icon with a 16x16
        ' overlay gets the overlay drawn at 32x32.
        g.DrawImage(overlayImage, 0, 0, stampedImage.Width, stampedImage.Height)
        g.Dispose()
        Return stampedImage
    End Function

    Public Property Icon() As Image
        Get
            Return _icon
        End Get
        Set(ByVal Value As Image)
            ' Compares references, so assigning the same instance raises no event and keeps the
            ' caches. Any new instance clears both caches so stale variants are not returned.
            If _icon IsNot Value Then
                _icon = Value
                _iconCache = Nothing
                _grayedOutIconCache = Nothing
                OnPropertyChanged(ICON_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return _height
        End Get
        Set(ByVal Value As Integer)
            ' The event is raised only when the value really changes.
            If _height <> Value Then
                _height = Value
                OnPropertyChanged(HEIGHT_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property Font() As Font
        Get
            Return _font
        End Get
        Set(ByVal Value As Font)
            ' Compares references, so a different Font object with identical settings still counts
            ' as a change and raises the event.
            If (_font IsNot Value) Then
                _font = Value
                OnPropertyChanged(FONT_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    ''' <summary>
    ''' With no handlers attached, RaiseEvent does nothing.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal prop As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(prop))
    End Sub

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Runs once before the first use of the type. LicenseManager.Validate throws when no valid
    ''' license is granted, which makes every later use of the type fail to initialize.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(NodeDefaults))
    End Sub
End Class

<LicenseProvider(GetType(Licensing.LicenseKeyProvider))>
<TypeConverter(GetType(ContainerNodeDefautTypeConverter))>
Public Class ContainerNodeDefaults
    Inherits NodeDefaults

    'Cache for statustype variations of icon
    Private _openIconCache As Dictionary(Of NodeClass.AbstractProjectTreeNode.StatusTypes, Image)
    ''' <summary>
    ''' Holds the grayed open icon for each status, built by the two-argument getOpenIcon.
    ''' </summary>
    Private _grayedOutOpenIconCache As Dictionary(Of NodeClass.AbstractProjectTreeNode.StatusTypes, Image)
    ''' <summary>
    ''' Plain grayed open icon with no overlay, used by the single-argument getOpenIcon.
    ''' </summary>
    Private _grayedOpenIcon As Image

    Private _openIcon As Image
    ''' <summary>
    ''' Same lazy, status-keyed caching as getIcon, but built from _openIcon with separate
    ''' dictionaries, so closed and open variants never mix.
    ''' </summary>
    Public Function getOpenIcon(ByVal status As NodeClass.AbstractProjectTreeNode.StatusTypes, ByVal enabled As Boolean) As Image
        If _openIcon Is Nothing Then
            Return Nothing
        ElseIf Not enabled Then
            If _grayedOutOpenIconCache Is Nothing Then _grayedOutOpenIconCache = New Dictionary(Of NodeClass.AbstractProjectTreeNode.StatusTypes, Image)
            If Not _grayedOutOpenIconCache.ContainsKey(status) Then
                _grayedOutOpenIconCache.Add(status, grayOut(getIcon(_openIcon, status)))
            End If
            Return _grayedOutOpenIconCache(status)
        Else
            If _openIconCache Is Nothing Then _openIconCache = New Dictionary(Of NodeClass.AbstractProjectTreeNode.StatusTypes, Image)
            If Not _openIconCache.ContainsKey(status) Then
                _openIconCache.Add(status, getIcon(_openIcon, status))
            End If
            Return _openIconCache(status)
        End If
    End Function

    ''' <summary>
    ''' Grays the open icon once, with no status overlay, and returns that same instance on later
    ''' calls. It returns Nothing while no open icon is set.
    ''' </summary>
    Public Function getOpenIcon(ByVal status As NodeClass.AbstractProjectTreeNode.StatusTypes) As Image
        Dim retVal As Image

        If _openIcon IsNot Nothing Then
            If _grayedOpenIcon Is Nothing Then
                _grayedOpenIcon = grayOut(_openIcon)
            End If
            retVal = _grayedOpenIcon
        Else
            retVal = Nothing
        End If

        Return retVal
    End Function

    Public Property OpenIcon() As Image
        Get
            Return _openIcon
        End Get
        Set(ByVal Value As Image)
            ' Clears all three open-icon caches so no variant of the old image remains. The
            ' property name is passed as a literal.
            If _openIcon IsNot Value Then
                _openIcon = Value
                _openIconCache = Nothing
                _grayedOutOpenIconCache = Nothing
                _grayedOpenIcon = Nothing
                OnPropertyChanged("OpenIcon")
            End If
        End Set
    End Property

    Shared Sub New()
        LicenseManager.Validate(GetType(ContainerNodeDefaults))
    End Sub
End Class

<LicenseProvider(GetType(Licensing.LicenseKeyProvider))>
Public Class NodeDefaultTypeConverter
    Inherits ComponentModel.TypeConverter

    ''' <summary>
    ''' Returning True lets property grids expand the value into its sub-properties.
    ''' </summary>
    Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
        ' Lists the properties of the NodeDefaults type, whatever the runtime type of value.
        Return TypeDescriptor.GetProperties(GetType(NodeDefaults))
    End Function

    Shared Sub New()
        LicenseManager.Validate(GetType(NodeDefaultTypeConverter))
    End Sub
End Class

<LicenseProvider(GetType(Licensing.LicenseKeyProvider))>
Public Class ContainerNodeDefautTypeConverter
    Inherits NodeDefaultTypeConverter

    Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
        ' Overrides to list ContainerNodeDefaults, so OpenIcon appears next to the inherited
        ' properties.
        Return TypeDescriptor.GetProperties(GetType(ContainerNodeDefaults))
    End Function

    Shared Sub New()
        LicenseManager.Validate(GetType(ContainerNodeDefautTypeConverter))
    End Sub
End Class
End Namespace
