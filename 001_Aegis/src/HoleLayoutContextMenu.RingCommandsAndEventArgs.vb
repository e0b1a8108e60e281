' Context-menu part that turns menu actions into events for other code to handle. Its private
' handlers take a sender and EventArgs and raise ring, slot and hole events in response. The
' nested event-args classes carry the clicked point and, where relevant, a charge, hole or slot
' pattern to subscribers. The delegate types at the end set the signature of each event.
Imports DevComponents.DotNetBar
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.SDC
Imports UUBase.Common.SDC.Charges
Imports UUBase.Common.SDC.Holes
Imports UUBase.Common.Utils
Imports UUBase.CoreLayer
Imports UUBase.CoreLayer.Resources
Imports UUBase.CoreLayer.SDC.Charges
Imports UUBase.CoreLayer.SDC.Holes
Imports UUBase.CoreLayer.SDC.Misc
Imports UUBase.IO.BlastCSV
Imports UUCAD.Common.Core.BlastDesign

Partial Public Class HoleLayoutContextMenu
    Inherits ButtonItem

    ''' <summary>
    ''' The point is forwarded as is into the CopyHoles event args, so subscribers see whatever
    ''' value it holds when the handler runs.
    ''' </summary>
    Private contextPoint As Point3

    ''' <summary>
    ''' Takes the standard (sender, EventArgs) shape so it can be wired to a menu item's click. Its
    ''' own arguments are ignored, and a fresh empty EventArgs is raised with this menu as sender.
    ''' </summary>
    Private Sub IsoSurface(ByVal a As Object, ByVal b As System.EventArgs)
        RaiseEvent IsoSurfaceRing(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Raises a parameterless event that matches SlotExplodedEventHandler, so subscribers get no
    ''' sender or data.
    ''' </summary>
    Private Sub SlotExplode(ByVal a As Object, ByVal b As System.EventArgs)
        RaiseEvent SlotExploded()
    End Sub

    ''' <summary>
    ''' loc must be in screen coordinates, which is what Popup is given here.
    ''' </summary>
    Public Sub ShowStandalone(ByVal ctrl As Control, ByVal loc As Point, dummy As Boolean)
        ' The popup's position depends only on loc.
        Me.Popup(loc)
    End Sub

    Private Sub MoveExistingRings(ByVal a As Object, ByVal b As EventArgs)
        RaiseEvent MoveRings(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Only the point is filled in here. Charge and Hole arrive as Nothing, so CopyHoles
    ''' subscribers must not dereference them.
    ''' </summary>
    Private Sub HandleCopyHoles(ByVal a As Object, ByVal b As EventArgs)
        RaiseEvent CopyHoles(Me, New HoleLayoutContextEventArgs(contextPoint, Nothing, Nothing))
    End Sub

    ''' <summary>
    ''' Immutable carrier: values are stored exactly as passed, Nothing included, and exposed
    ''' through read-only properties.
    ''' </summary>
    Public Class HoleLayoutContextEventArgs
        Inherits EventArgs
        Private contextPoint As Point3
        Private contextCharge As Charge
        Private contextHole As Hole

        Public Sub New(ByVal point As Point3, ByVal charge As Charge, ByVal hole As Hole)
            contextPoint = point
            contextCharge = charge
            contextHole = hole
        End Sub

        Public ReadOnly Property Point() As Point3
            Get
                Return contextPoint
            End Get
        End Property

        Public ReadOnly Property Charge() As Charge
            Get
                Return contextCharge
            End Get
        End Property

        Public ReadOnly Property Hole() As Hole
            Get
                Return contextHole
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Always passes Nothing for charge and hole to the base, so only Point and Pattern carry data
    ''' for slot events.
    ''' </summary>
    Public Class NewSlotHoleLayoutContextEventArgs
        Inherits HoleLayoutContextEventArgs
        Private slotPattern As SlotPattern

        Public Sub New(ByVal point As Point3, ByVal pattern As SlotPattern)
            MyBase.New(point, Nothing, Nothing)
            slotPattern = pattern
        End Sub

        Public ReadOnly Property Pattern() As SlotPattern
            Get
                Return slotPattern
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Events taking HoleLayoutContextEventArgs get context data. Those typed System.EventArgs
    ''' carry none, and the slot-pattern and add-slot events need the derived slot args.
    ''' </summary>
    Public Delegate Sub AddNewChargeEventHandler(ByVal sender As Object, ByVal e As HoleLayoutContextEventArgs)
    Public Delegate Sub AddNewPrimingPointEventHandler(ByVal sender As Object, ByVal e As HoleLayoutContextEventArgs)
    Public Delegate Sub AddNewRingOnTheLeftEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub AddNewRingOnTheRightEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub AddSlotEventHandler(ByVal sender As Object, ByVal e As NewSlotHoleLayoutContextEventArgs)
    Public Delegate Sub CopyHolesEventHandler(ByVal sender As Object, ByVal e As HoleLayoutContextEventArgs)
    Public Delegate Sub DeleteMultipleChargesEventHandler(ByVal sender As Object, ByVal e As HoleLayoutContextEventArgs)
    Public Delegate Sub DeleteMultipleHolesEventHandler(ByVal sender As Object, ByVal e As HoleLayoutContextEventArgs)
    Public Delegate Sub DeleteSelectedRingsEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub ExtendContractHolesEventHandler(ByVal sender As Object, ByVal e As HoleLayoutContextEventArgs)
    Public Delegate Sub IsoSurfaceRingEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub MoreParametersActivatedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub MoveRingsEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub NewHoleEventHandler(ByVal sender As Object, ByVal e As HoleLayoutContextEventArgs)
    Public Delegate Sub NewOrEditSlotPatternEventHandler(ByVal sender As Object, ByVal e As NewSlotHoleLayoutContextEventArgs)
    Public Delegate Sub ReDrillRingEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub SlotExplodedEventHandler()
    Public Delegate Sub SplitChargeActivatedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

End Class
