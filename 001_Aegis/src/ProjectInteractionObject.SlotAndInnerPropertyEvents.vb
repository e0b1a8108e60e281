Option Explicit On
Option Infer Off
Imports System.Drawing
Imports System.Web
Imports Aegis.Prompts
Imports Ionic.Zip
Imports calmeZo.Drawing
Partial Public Class ProjectInteractionObject

#Region "Special event for AutoLay connectors"

    ''' <summary>
    ''' Reloaded and Removed carry only the slot (as the sender) and no change details, so
    ''' handlers must read the slot's current state themselves.
    ''' </summary>
    Public Event ActiveRingEntitySlotReloaded As ActiveRingEntitySlotReloadedEventHandler
    Public Event ActiveRingEntitySlotRemoved As ActiveRingEntitySlotRemovedEventHandler

    ''' <summary>
    ''' The slot of the active ring whose holes were updated, as the sender.
    ''' </summary>
    Public Event ActiveRingentitySlotHolesUpdated As ActiveRingentitySlotHolesUpdatedEventHandler

    Public Event PropertyChangedInsideBlastInActiveScenario As PropertyChangedInsideBlastInActiveScenarioEventHandler
    Public Event PropertyChangedInsideChargeInActiveHole As PropertyChangedInsideChargeInActiveHoleEventHandler
    Public Event PropertyChangedInsideChargeInActiveRing As PropertyChangedInsideChargeInActiveRingEventHandler
    Public Event PropertyChangedInsidePrimingPointInActiveRing As PropertyChangedInsidePrimingPointInActiveRingEventHandler
    Public Event PropertyChangedInsideSlotInActiveRing As PropertyChangedInsideSlotInActiveRingEventHandler
    Public Event PropertyChangedInsideChargeInActiveRingsSlot As PropertyChangedInsideChargeInActiveRingsSlotEventHandler

    ''' <summary>
    ''' In VB, raising any of these events with no handler attached does nothing.
    ''' </summary>
    Public Event ActiveProject_DisplaySettingsPropertyChanged As ActiveProject_DisplaySettingsPropertyChangedEventHandler

#End Region 'Special event for AutoLay connectors

End Class
