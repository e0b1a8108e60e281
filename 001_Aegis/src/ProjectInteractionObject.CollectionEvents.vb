' Declares the public events this class exposes for changes to its properties and collections.
' Only code within this class can raise them; other objects subscribe with AddHandler or a
' WithEvents field.
Imports calmeZo.Aegis.UI
Imports calmeZo.Aegis.Base
Imports calmeZo.Aegis.Base.Initiation
Imports System.Windows.Forms
Imports System.Math
Imports calmeZo.Utilities
Imports Ionic.Zip
Imports Newtonsoft
Imports calmeZo.Aegis.Base.Scripting
Imports calmeZo.Aegis.Base.UI
Imports DevComponents.Instrumentation.Maths

Partial Public Class ProjectInteractionObject


#Region "Events"

    ''' <summary>
    ''' Each event has its own delegate type, so a handler must match that delegate's signature.
    ''' Raising an event that has no subscribers does nothing.
    ''' </summary>
    Public Event ActiveRingPropertyChanged As ActiveRingPropertyChangedEventHandler
    Public Event DrillPropertyChanged As DrillPropertyChangedEventHandler
    Public Event ProjectPropertyChanged As ProjectPropertyChangedEventHandler

    ''' <summary>
    ''' There is a separate event for each collection, so a subscriber can react to one collection
    ''' without filtering notifications from the others.
    ''' </summary>
    Public Event ActiveScenariosBlastCollectionChanged As ActiveScenariosBlastCollectionChangedEventHandler
    Public Event ActiveRingEntityHoleCollectionChanged As ActiveRingEntityHoleCollectionChangedEventHandler
    Public Event ActiveRingsetsRingCollectionChanged As ActiveRingsetsRingCollectionChangedEventHandler
    Public Event ActiveScenariosRingsetCollectionChanged As ActiveScenariosRingsetCollectionChangedEventHandler
    Public Event ActiveRingEntityChargeCollectionChanged As ActiveRingEntityChargeCollectionChangedEventHandler
    Public Event ActiveRingEntityPrimingPointCollectionChanged As ActiveRingEntityPrimingPointCollectionChangedEventHandler
    Public Event ActiveRingEntitySlotDeckCollectionChanged As ActiveRingEntitySlotDeckCollectionChangedEventHandler

#End Region

End Class
