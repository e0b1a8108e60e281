' Holds shared licensing state for LicenseRegistry and coordinates validation with event
' notifications. Reading Instance validates the license unless it is blocked or disabled, then
' calls InvokeMarkedMethods. On its first run, InvokeMarkedMethods scans the assembly by
' reflection and invokes marked methods, then raises Refreshing. Refreshing and LicenseChanged are
' raised at once when a handler is attached; otherwise a 2000 ms timer polls until one is, then
' stops itself and raises the event once. Timer and event state is changed under
' ActivationLicenseProvider.SyncRoot.
Imports System.ComponentModel
Imports System.Reflection
Imports Internal2
Imports Licensing

Namespace Diagnostics
Partial Friend Class LicenseRegistry

	' Fields
	Private Shared currentInstance As LicenseHolder
	Friend Shared IsBlocked As Boolean
	Friend Shared IsDisabled As Boolean
	Friend Shared RefreshTimer As System.Threading.Timer
	Friend Shared ValidationTimer As System.Threading.Timer
	Friend Shared IsInitialized As Boolean

	' Events
	Friend Shared Event Refreshing As RefreshHandler
	Friend Shared Event Initialized As RefreshHandler
	Public Shared Event LicenseChanged As LicenseChangedHandler

	Friend Delegate Sub RefreshHandler()
	Public Delegate Sub LicenseChangedHandler()

	' Methods
	Public Sub New()
		Initializer.Initialize()
	End Sub

	Shared Sub New()
		Initializer.Initialize()
		currentInstance = New LicenseHolder()
		IsBlocked = False
		IsDisabled = False
		RefreshTimer = Nothing
		ValidationTimer = Nothing
		IsInitialized = False
	End Sub

	Friend Shared Sub StopValidation()
		SyncLock ActivationLicenseProvider.SyncRoot
			' LicenseChangedEvent is Nothing while no handler is subscribed, so the timer below
			' keeps retrying and a late subscriber still gets one notification.
			If LicenseChangedEvent IsNot Nothing Then
				If ValidationTimer IsNot Nothing Then
					ValidationTimer.Change(-1, -1)
					ValidationTimer = Nothing
				End If
				RaiseEvent LicenseChanged()
			ElseIf ValidationTimer Is Nothing Then
				ValidationTimer = New System.Threading.Timer(AddressOf OnValidationTick, Nothing, 2000, 2000)
			End If
		End SyncLock
	End Sub

	Friend Shared Sub OnValidationTick(state As Object)
		SyncLock ActivationLicenseProvider.SyncRoot
			' Both checks are needed because a tick can arrive after StopValidation already raised
			' the event and cleared the timer; Change(-1, -1) stops further ticks.
			If LicenseChangedEvent IsNot Nothing AndAlso ValidationTimer IsNot Nothing Then
				ValidationTimer.Change(-1, -1)
				ValidationTimer = Nothing
				RaiseEvent LicenseChanged()
			End If
		End SyncLock
	End Sub

	Friend Shared Sub InvokeMarkedMethods()
		If Not ResourceStrings.GetFlag(120) Then Return
		' IsInitialized limits the reflection scan and the Initialized event to the first call,
		' even though every Instance read calls this method.
		If Not IsInitialized Then
			IsInitialized = True
			RaiseEvent Initialized()
			Dim attrFullName As String = ResourceStrings.GetString(1384)
			Dim attrFeature As String = ResourceStrings.GetString(1388)
			Try
				Dim types() As Type = GetType(LicenseRegistry).Assembly.GetTypes()
				For t As Integer = 0 To types.Length - 1
					'First find any class with the ObfuscationAttribute applied
					Dim attributes() As Object = types(t).GetCustomAttributes(False)
					Dim bIsInit As Boolean = False
					Dim i As Integer
					For i = 0 To attributes.Length - 1
						' A type qualifies only when one of its attributes has a full type name
						' and Feature equal to the two resource strings; the cast relies on that
						' name match.
						If attributes(i).GetType().FullName = attrFullName AndAlso DirectCast(attributes(i), ObfuscationAttribute).Feature = attrFeature Then
							bIsInit = True
							Exit For
						End If
					Next
					If bIsInit Then
						Dim methods() As MethodInfo = types(t).GetMethods()
						For Each method As MethodInfo In methods
							attributes = method.GetCustomAttributes(False)
							For i = 0 To attributes.Length - 1
								If attributes(i).GetType().FullName = attrFullName AndAlso
								DirectCast(attributes(i), ObfuscationAttribute).Feature = attrFeature Then
									' Matching methods are invoked with no target and no
									' arguments, so they must be static and parameterless; any
									' exception ends the whole scan through the outer Catch.
									method.Invoke(Nothing, New Object() {})
								End If
							Next
						Next
					End If
				Next
			Catch
			End Try
		End If
		SyncLock ActivationLicenseProvider.SyncRoot
			' This uses the same immediate-or-poll pattern as StopValidation, here for Refreshing.
			If RefreshingEvent IsNot Nothing Then
				If RefreshTimer IsNot Nothing Then
					RefreshTimer.Change(-1, -1)
					RefreshTimer = Nothing
				End If
				RaiseEvent Refreshing()
			ElseIf RefreshTimer Is Nothing Then
				RefreshTimer = New System.Threading.Timer(AddressOf OnRefreshTick, Nothing, 2000, 2000)
			End If
		End SyncLock
	End Sub

	Friend Shared Sub OnRefreshTick(state As Object)
		SyncLock ActivationLicenseProvider.SyncRoot
			If RefreshingEvent IsNot Nothing AndAlso RefreshTimer IsNot Nothing Then
				RefreshTimer.Change(-1, -1)
				RefreshTimer = Nothing
				RaiseEvent Refreshing()
			End If
		End SyncLock
	End Sub

	' Properties
	Public Shared ReadOnly Property Instance As LicenseHolder
		Get
			SyncLock ActivationLicenseProvider.SyncRoot
				' When blocked or disabled, validation and the marked-method pass are skipped, and
				' the existing holder is returned unchanged.
				If Not (IsBlocked OrElse IsDisabled) Then
					Call New ActivationLicenseProvider().Validate(LicenseManager.CurrentContext, Type.GetTypeFromHandle(TypeHandleResolver.Resolve(33554507)), Nothing, True, False, False, False, "", "", Nothing, False, False, False)
					InvokeMarkedMethods()
				End If
				Return currentInstance
			End SyncLock
		End Get
	End Property

End Class
End Namespace
