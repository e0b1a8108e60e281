' Gives null-safe shortcuts from a GlobalSettings to the display settings of the active stope's
' long-section and plan views. Two base functions walk gs, InteractionObject, ActiveStope and
' DisplaySettings, returning Nothing at the first missing link. The overlay functions call a base
' function once to check it and again to read from it, so callers must handle Nothing from any of
' them.
Imports Aegis.UI

Public Module GlobalSettingsAccessors
    Function ActiveRingset_LongSectionViewDisplaySettings(gs As GlobalSettings) As LongSectionViewDisplaySettings
        ' OrElse short-circuits, so if ActiveStope is Nothing its DisplaySettings is never read.
        If gs Is Nothing OrElse gs.InteractionObject Is Nothing OrElse gs.InteractionObject.ActiveStope Is Nothing OrElse gs.InteractionObject.ActiveStope.DisplaySettings Is Nothing Then Return Nothing
        Return gs.InteractionObject.ActiveStope.DisplaySettings.LongSectionViewDisplaySettings
    End Function

    Function ActiveRingset_LongSectionView_BurdenDisplaySettings(gs As GlobalSettings) As CircleOverlayDisplaySettings
        ' The chain is walked twice, once for this check and again for the read, with no cached
        ' result between the two.
        If ActiveRingset_LongSectionViewDisplaySettings(gs) Is Nothing Then Return Nothing
        Return ActiveRingset_LongSectionViewDisplaySettings(gs).BurdenCircleOverlayDisplaySettings
    End Function
    Function ActiveRingset_LongSectionView_RingMarkerDisplaySettings(gs As GlobalSettings) As RingMarkerLineDisplaySettings
        If ActiveRingset_LongSectionViewDisplaySettings(gs) Is Nothing Then Return Nothing
        Return ActiveRingset_LongSectionViewDisplaySettings(gs).RingMarkerLineSettings
    End Function

    Function ActiveRingset_PlanViewDisplaySettings(gs As GlobalSettings) As PlanViewDisplaySettings
        ' Same guard chain as the long-section accessor, ending at PlanViewDisplaySettings
        ' instead.
        If gs Is Nothing OrElse gs.InteractionObject Is Nothing OrElse gs.InteractionObject.ActiveStope Is Nothing OrElse gs.InteractionObject.ActiveStope.DisplaySettings Is Nothing Then Return Nothing
        Return gs.InteractionObject.ActiveStope.DisplaySettings.PlanViewDisplaySettings
    End Function

    Function ActiveRingset_PlanView_BurdenDisplaySettings(gs As GlobalSettings) As CircleOverlayDisplaySettings
        If ActiveRingset_PlanViewDisplaySettings(gs) Is Nothing Then Return Nothing
        Return ActiveRingset_PlanViewDisplaySettings(gs).BurdenCircleOverlayDisplaySettings
    End Function
    ''' <summary>
    ''' In this module only the plan view has a grid accessor.
    ''' </summary>
    Function ActiveRingset_PlanView_GridDisplaySettings(gs As GlobalSettings) As GridDisplaySettings
        If ActiveRingset_PlanViewDisplaySettings(gs) Is Nothing Then Return Nothing
        Return ActiveRingset_PlanViewDisplaySettings(gs).GridDisplaySettings
    End Function
    ''' <summary>
    ''' Nothing here can mean either a missing link in the chain or an unset RingMarkerLineSettings.
    ''' </summary>
    Function ActiveRingset_PlanView_RingMarkerDisplaySettings(gs As GlobalSettings) As RingMarkerLineDisplaySettings
        If ActiveRingset_PlanViewDisplaySettings(gs) Is Nothing Then Return Nothing
        Return ActiveRingset_PlanViewDisplaySettings(gs).RingMarkerLineSettings
    End Function

End Module
