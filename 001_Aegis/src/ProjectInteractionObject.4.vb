Option Explicit On
Option Infer Off
Imports System.Drawing
Imports System.Web
Imports Aegis.MultiDelayPropertyChangedEventArgs
Imports Aegis.Prompts
Imports Ionic.Zip
Imports calmeZo.Drawing
Partial Public Class ProjectInteractionObject

#Region "Special event for AutoLay connectors"

    ''' <summary>
    ''' Reloaded and Removed carry only the slot and no change details, so handlers must read the
    ''' slot's current state themselves.
    ''' </summary>
    Public Event ActiveRingEntitySlotReloaded(ByVal slot As Slot)
    Public Event ActiveRingEntitySlotRemoved(ByVal slot As Slot)

    ''' <summary>
    ''' The holes list is passed beside its slot. Renaming this event or changing its parameters
    ''' breaks every Handles clause and AddHandler bound to it.
    ''' </summary>
    Public Event ActiveRingentitySlotHolesUpdated(ByVal mdePropChanged As MultiDelayPropertyChangedEventArgs,
                                                  ByVal slot As Slot, ByVal holes As List(Of Hole))

    Public Event PropertyChangedInsideBlastInActiveScenario(ByVal mdePropChanged As MultiDelayPropertyChangedEventArgs,
                                                   ByVal blast As Blast)
    Public Event PropertyChangedInsideChargeInActiveHole(ByVal mdePropChanged As MultiDelayPropertyChangedEventArgs,
                                                         ByVal charge As Charge)
    Public Event PropertyChangedInsideChargeInActiveRing(ByVal mdePropChanged As MultiDelayPropertyChangedEventArgs,
                                                         ByVal charge As Charge)
    Public Event PropertyChangedInsidePrimingPointInActiveRing(ByVal mdePropChanged As MultiDelayPropertyChangedEventArgs,
                                                           ByVal pp As DupontPrime)
    Public Event PropertyChangedInsideSlotInActiveRing(ByVal mdePropChanged As MultiDelayPropertyChangedEventArgs,
                                                       ByVal slot As Slot)
    Public Event PropertyChangedInsideChargeInActiveRingsSlot(ByVal mdePropChanged As MultiDelayPropertyChangedEventArgs,
                                                              ByVal charge As Charge)

    ''' <summary>
    ''' In VB, raising any of these events with no handler attached does nothing.
    ''' </summary>
    Public Event ActiveProject_DisplaySettingsPropertyChanged(ByVal mdePropChanged As MultiDelayPropertyChangedEventArgs)

#End Region 'Special event for AutoLay connectors

End Class
