' Declares the events that ProjectInteractionObject exposes for changes to its active hole, slot,
' charge and priming point, and for property changes in the active ring, stope, charge and priming
' point.
Imports DevComponents.DotNetBar.SuperGrid
Imports calmeZo.Aegis.Base
Imports IREDES
Imports UU_IO
Imports CalteNor

Partial Public Class ProjectInteractionObject
    ' Events
    Public Event ActiveHoleChanged As ActiveHoleChangedEventHandler
    ''' <summary>
    ''' Each event has its own delegate type, so a handler must match that delegate's signature
    ''' rather than a shared EventHandler.
    ''' </summary>
    Public Event ActiveSlotChanged As ActiveSlotChangedEventHandler
    Public Event ActiveChargeChanged As ActiveChargeChangedEventHandler
    Public Event ActivePrimingPointChanged As ActivePrimingPointChangedEventHandler
    Public Event HoleInActiveRingPropertyChanged As HoleInActiveRingPropertyChangedEventHandler
    Public Event ActiveStopesRingPropertyChanged As ActiveStopesRingPropertyChangedEventHandler
    Public Event PropertyChangedInActiveStope As PropertyChangedInActiveStopeEventHandler
    Public Event PropertyChangedInActiveCharge As PropertyChangedInActiveChargeEventHandler
    Public Event PropertyChangedInActivePrimingPoint As PropertyChangedInActivePrimingPointEventHandler
    Public Event ActiveRingEntityPropertyChanged As ActiveRingEntityPropertyChangedEventHandler
End Class
