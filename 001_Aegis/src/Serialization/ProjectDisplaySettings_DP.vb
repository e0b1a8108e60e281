Imports System.Windows.Forms
Imports Aegis.Serialization
Imports DevExpress.XtraGrid

Namespace Serialization
    ''' <summary>
    ''' Package form of a project's display settings. Ring view and plan view settings are declared
    ''' here but neither written nor read by GetDataPackage and LoadFromDataPackage.
    ''' </summary>
    Public Class ProjectDisplaySettingsDP
        Public Property TimingManagerDisplaySettings As TimingManagerSettingsDP
        Public Property BlastManagementDisplaySettings As BlastManagementFormSettingsDP
        Public Property AutomaticBehaviorSettings As AutomaticBehaviorSettingsDP
        ''' <summary>
        ''' This and the next three grid sections, along with BlastManagementDisplaySettings, fall
        ''' back to a clone of the global project default when they are Nothing on load.
        ''' </summary>
        Public Property StopeLayoutGridSettings As StopeLayoutGrid_Settings_DP
        Public Property ChargeLayoutGridSettings As ChargeGridSettings_DP
        Public Property PrimingPointLayoutGridSettings As PrimingPointGridSettings_DP
        Public Property HoleLayoutGridSettings As HoleGridDisplaySettingsDP
        Public Property RingViewDisplaySettings As RingViewDisplaySettingsDP
        Public Property PlanViewDisplaySettings As PlanViewDisplaySettingsDP

        ''' <summary>
        ''' p must not be Nothing; its members are read without a check.
        ''' </summary>
        Public Shared Function GetDataPackage(p As ProjectDisplaySettings) As ProjectDisplaySettingsDP
            ' No property has an initializer, so each section stays Nothing until one of the seven
            ' assignments below sets it.
            Dim dp As New ProjectDisplaySettingsDP
            ' TimingManagerSettingsDP.GetDataPackage reads GridSettings, ViewSettings and
            ' ShowUnavailableHoles from its argument without a check, so p.TimingManager must not
            ' be Nothing here.
            dp.TimingManagerDisplaySettings = TimingManagerSettingsDP.GetDataPackage(p.TimingManager)
            dp.BlastManagementDisplaySettings = BlastManagementFormSettingsDP.GetDataPackage(p.BlastManagement)
            dp.AutomaticBehaviorSettings = AutomaticBehaviorSettingsDP.GetDataPackage(p.AutomaticBehaviorSettings)
            ' The four grid sections are packaged independently of each other, so their order
            ' carries no dependency in this method.
            dp.StopeLayoutGridSettings = StopeLayoutGrid_Settings_DP.GetDataPackage(p.StopeLayoutGrid)
            dp.ChargeLayoutGridSettings = ChargeGridSettings_DP.GetDataPackage(p.ChargeLayoutGrid)
            dp.PrimingPointLayoutGridSettings = PrimingPointGridSettings_DP.GetDataPackage(p.PrimingPointLayoutGrid)
            dp.HoleLayoutGridSettings = HoleGridDisplaySettingsDP.GetDataPackage(p.HoleLayoutGrid)
            Return dp
        End Function

        ''' <summary>
        ''' A Nothing package falls through the If and returns Nothing, since nothing else is
        ''' returned.
        ''' </summary>
        Public Shared Function LoadFromDataPackage(dataPackage As ProjectDisplaySettingsDP) As ProjectDisplaySettings
            If dataPackage IsNot Nothing Then
                ' Sections not assigned below, such as the ring view and plan view settings, keep
                ' whatever the ProjectDisplaySettings constructor gives them.
                Dim p As New ProjectDisplaySettings()
                ' No default is substituted for the timing section: a missing one comes back as
                ' Nothing from its loader, leaving TimingManager Nothing.
                p.TimingManager = TimingManagerSettingsDP.LoadFromDataPackage(dataPackage.TimingManagerDisplaySettings)
                ' This is passed on without a check, so a package without this section relies on
                ' AutomaticBehaviorSettingsDP.LoadFromDataPackage to handle Nothing. No project
                ' default is substituted.
                p.AutomaticBehaviorSettings = AutomaticBehaviorSettingsDP.LoadFromDataPackage(dataPackage.AutomaticBehaviorSettings)
                ' Each missing grid section takes a Clone of the global project default rather
                ' than the default instance itself.
                p.StopeLayoutGrid = If(dataPackage.StopeLayoutGridSettings Is Nothing, GlobalSettings.DefaultObjectSettings.Project.StopeLayoutGrid.Clone(), StopeLayoutGrid_Settings_DP.LoadFromDataPackage(dataPackage.StopeLayoutGridSettings))
                p.ChargeLayoutGrid = If(dataPackage.ChargeLayoutGridSettings Is Nothing, GlobalSettings.DefaultObjectSettings.Project.ChargeLayoutGrid.Clone(), ChargeGridSettings_DP.LoadFromDataPackage(dataPackage.ChargeLayoutGridSettings))
                p.PrimingPointLayoutGrid = If(dataPackage.PrimingPointLayoutGridSettings Is Nothing, GlobalSettings.DefaultObjectSettings.Project.PrimingPointLayoutGrid.Clone(), PrimingPointGridSettings_DP.LoadFromDataPackage(dataPackage.PrimingPointLayoutGridSettings))
                p.HoleLayoutGrid = If(dataPackage.HoleLayoutGridSettings Is Nothing, GlobalSettings.DefaultObjectSettings.Project.HoleLayoutGrid.Clone(), HoleGridDisplaySettingsDP.LoadFromDataPackage(dataPackage.HoleLayoutGridSettings))
                ' Example: a package whose BlastManagementDisplaySettings is Nothing yields a
                ' BlastManagement cloned from GlobalSettings.DefaultObjectSettings.Project. The
                ' same package with TimingManagerDisplaySettings Nothing yields a TimingManager of
                ' Nothing.
                p.BlastManagement = If(dataPackage.BlastManagementDisplaySettings Is Nothing, GlobalSettings.DefaultObjectSettings.Project.BlastManagement.Clone(), BlastManagementFormSettingsDP.LoadFromDataPackage(dataPackage.BlastManagementDisplaySettings))
                Return p
            End If
        End Function

        ''' <summary>
        ''' Type names this package may be read from.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            ' Only the one name is listed, unlike TimingManagerSettingsDP, which accepts two.
            Return New String() {"Aegis.Serialization.ProjectDisplaySettingsDP"}
        End Function
    End Class

    Partial Public Class RingViewDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As RingViewDisplaySettings)
            ' Returning early leaves every section Nothing and GridOverlayToDisplay at 0, so
            ' GetDataPackage(Nothing) yields an empty package rather than Nothing.
            If p Is Nothing Then Return
            RingOutlineOverlayDisplaySettings = RingOutlineOverlayDisplaySettingsDP.GetDataPackage(p.RingOutlineOverlayDisplaySettings)
            ToeCircleOverlayDisplaySettings = CircleOverlayDisplaySettingsDP.GetDataPackage(p.ToeCircleOverlayDisplaySettings)
            CollarCircleOverlayDisplaySettings = CircleOverlayDisplaySettingsDP.GetDataPackage(p.CollarCircleOverlayDisplaySettings)
            GridLineDisplaySettings = GridDisplaySettingsDP.GetDataPackage(p.GridDisplaySettings)
            ' This value is copied as a plain value, while every other member goes through its own
            ' package type's GetDataPackage.
            GridOverlayToDisplay = p.GridOverlayToDisplay
            PrimingPointDisplaySettings = RingViewPrimingPointDisplaySettingsDP.GetDataPackage(p.PrimingPointDisplaySettings)
            RingGlyphDisplaySettings = RingGlyphDisplaySettingsDP.GetDataPackage(p.RingGlyphDisplaySettings)
        End Sub
        ''' <summary>
        ''' Properties declared without an access modifier are Public by default in Visual Basic,
        ''' like the explicitly Public properties of the other packages.
        ''' </summary>
        Property PrimingPointDisplaySettings As RingViewPrimingPointDisplaySettingsDP
        Property GridLineDisplaySettings As GridDisplaySettingsDP
        Property RingOutlineOverlayDisplaySettings As RingOutlineOverlayDisplaySettingsDP
        Property ToeCircleOverlayDisplaySettings As CircleOverlayDisplaySettingsDP
        Property CollarCircleOverlayDisplaySettings As CircleOverlayDisplaySettingsDP
        ''' <summary>
        ''' This is carried as an Integer in both directions, with no range check here.
        ''' </summary>
        Property GridOverlayToDisplay As Integer
        Property RingGlyphDisplaySettings As RingGlyphDisplaySettingsDP

        ''' <summary>
        ''' Unlike LoadFromDataPackage, passing Nothing does not give Nothing back: the constructor
        ''' returns an empty package instead.
        ''' </summary>
        Public Shared Function GetDataPackage(p As RingViewDisplaySettings) As RingViewDisplaySettingsDP
            ' The package is built by a constructor that takes the settings.
            Return New RingViewDisplaySettingsDP(p)
        End Function

        Public Shared Function LoadFromDataPackage(dataPackage As RingViewDisplaySettingsDP) As RingViewDisplaySettings
            ' Nothing in gives Nothing out; the nested sections go to their own loaders without
            ' being checked here.
            If dataPackage IsNot Nothing Then
                ' GridLineDisplaySettings in the package maps to GridDisplaySettings on the
                ' settings object; the other names match on both sides.
                Return New RingViewDisplaySettings With {
                    .RingOutlineOverlayDisplaySettings = RingOutlineOverlayDisplaySettingsDP.LoadFromDataPackage(dataPackage.RingOutlineOverlayDisplaySettings),
                    .ToeCircleOverlayDisplaySettings = CircleOverlayDisplaySettingsDP.LoadFromDataPackage(dataPackage.ToeCircleOverlayDisplaySettings),
                    .CollarCircleOverlayDisplaySettings = CircleOverlayDisplaySettingsDP.LoadFromDataPackage(dataPackage.CollarCircleOverlayDisplaySettings),
                    .GridDisplaySettings = GridDisplaySettingsDP.LoadFromDataPackage(dataPackage.GridLineDisplaySettings),
                    .GridOverlayToDisplay = dataPackage.GridOverlayToDisplay,
                    .PrimingPointDisplaySettings = RingViewPrimingPointDisplaySettingsDP.LoadFromDataPackage(dataPackage.PrimingPointDisplaySettings),
                    .RingGlyphDisplaySettings = RingGlyphDisplaySettingsDP.LoadFromDataPackage(dataPackage.RingGlyphDisplaySettings)
                }
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Only the one name is listed.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return New String() {"Aegis.Serialization.RingViewDisplaySettingsDP"}
        End Function
    End Class

    ''' <summary>
    ''' This class mirrors ImageReportItem member for member, except Locked, which pairs with
    ''' LockedLocation.
    ''' </summary>
    Public Class ImageReportItemDP
        Public Property Location As Point
        Public Property Locked As Boolean
        Public Property Size As Size
        Public Property BorderColor As Color
        Public Property BorderWidth As Single
        ''' <summary>
        ''' This is set from a new Bitmap on save, so the package does not hold the item's own image
        ''' object.
        ''' </summary>
        Public Property Image As Bitmap
        Public Property ImageIndex As Integer
        Public Property KeepAspectRatio As Boolean


        ''' <summary>
        ''' item and item.Image must not be Nothing; both are read without a check.
        ''' </summary>
        Public Shared Function GetDataPackage(item As ImageReportItem) As ImageReportItemDP
            ' New Bitmap(item.Image) draws the image into a fresh Bitmap, which also turns any
            ' Image subclass into a Bitmap for the package.
            Return New ImageReportItemDP With {
                .BorderColor = item.BorderColor,
                .BorderWidth = item.BorderWidth,
                .Location = item.Location,
                .Locked = item.LockedLocation,
                .Size = item.Size,
                .Image = New Bitmap(item.Image),
                .ImageIndex = item.ImageIndex,
                .KeepAspectRatio = item.KeepAspectRatio
            }
        End Function

        ''' <summary>
        ''' Passing Nothing gives Nothing back, and a package's members are copied back without
        ''' checks.
        ''' </summary>
        Public Shared Function LoadFromDataPackage(dp As ImageReportItemDP) As ImageReportItem
            If dp IsNot Nothing Then
                ' The package's Bitmap is assigned directly, and unlike GetDataPackage no new
                ' Bitmap is made at this point.
                Return New ImageReportItem With {
                    .BorderColor = dp.BorderColor,
                    .BorderWidth = dp.BorderWidth,
                    .Location = dp.Location,
                    .LockedLocation = dp.Locked,
                    .Size = dp.Size,
                    .Image = dp.Image,
                    .ImageIndex = dp.ImageIndex,
                    .KeepAspectRatio = dp.KeepAspectRatio
                }
            Else
                Return Nothing
            End If
        End Function

        Public Shared Function GetAcceptableTypeNames() As String()
            Return New String() {"Aegis.Serialization.ImageReportItemDP"}
        End Function
    End Class

    ''' <summary>
    ''' Grid and View are separate sub-packages, while ShowUnavailableHoles is stored directly as a
    ''' Boolean.
    ''' </summary>
    Public Class TimingManagerSettingsDP
        Public Property View As TimingViewSettingsDP
        Public Property Grid As TimingGridSettingsDP
        Public Property ShowUnavailableHoles As Boolean

        ''' <summary>
        ''' item must not be Nothing, because its members are read without a check. Its grid and
        ''' view settings are passed on to their own packagers as they are, including when they are
        ''' Nothing.
        ''' </summary>
        Public Shared Function GetDataPackage(item As TimingManagerSettings) As TimingManagerSettingsDP
            Return New TimingManagerSettingsDP With {
                .Grid = TimingGridSettingsDP.GetDataPackage(item.GridSettings),
                .View = TimingViewSettingsDP.GetDataPackage(item.ViewSettings),
                .ShowUnavailableHoles = item.ShowUnavailableHoles
            }
        End Function

        Public Shared Function LoadFromDataPackage(dp As TimingManagerSettingsDP) As TimingManagerSettings
            ' Nothing in gives Nothing out, which the project loader passes straight on to
            ' TimingManager.
            If dp IsNot Nothing Then
                ' View and Grid load independently through their own loaders, which receive
                ' Nothing if the stored package lacks them.
                Return New TimingManagerSettings With {
                    .ViewSettings = TimingViewSettingsDP.LoadFromDataPackage(dp.View),
                    .GridSettings = TimingGridSettingsDP.LoadFromDataPackage(dp.Grid),
                    .ShowUnavailableHoles = dp.ShowUnavailableHoles
                }
            Else
                Return Nothing
            End If
        End Function

        Public Shared Function GetAcceptableTypeNames() As String()
            ' Both type names are accepted, so a package stored under either name is read as this
            ' class.
            Return New String() {"Aegis.Serialization.TimingManagerSettingsDP", "Aegis.Serialization.TimingManagerDisplaySettings_DP"}
        End Function
    End Class
End Namespace
