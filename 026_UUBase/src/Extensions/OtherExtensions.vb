Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Text

Namespace Extensions

    Public Module IListExtensions

        ''' <summary>Disposes every item that can be disposed, then empties the list.</summary>
        <Extension()>
        Public Sub DisposeItemsAndClearList(list As IList)
            ' A null list is accepted and left alone instead of raising an error.
            If list Is Nothing Then Return
            ' Items that are not IDisposable, and null items, fail the TryCast and are skipped.
            ' Everything is disposed before Clear runs, because clearing a list while For Each
            ' enumerates it makes the enumeration fail.
            For Each item In list
                Dim d = TryCast(item, IDisposable)
                If d IsNot Nothing Then d.Dispose()
            Next
            list.Clear()
        End Sub

    End Module

    Public Module StringBuilderExtensions

        ''' <summary>Puts the text on the clipboard (as text and as CSV), or clears it for an empty text.</summary>
        <Extension()>
        Public Sub CopyDataToClipboard(data As StringBuilder)
            ' A null or empty builder clears the clipboard rather than placing an empty string on
            ' it, so text from an earlier copy does not stay behind.
            If data Is Nothing OrElse data.Length = 0 Then
                Clipboard.Clear()
                Return
            End If
            ' One DataObject carries the same text under two formats, so the program that receives
            ' the paste can take the form it accepts.
            Dim obj As New DataObject()
            obj.SetData(DataFormats.UnicodeText, data.ToString())
            obj.SetData(DataFormats.CommaSeparatedValue, data.ToString())
            ' Passing True keeps the data on the clipboard after this program exits.
            Clipboard.SetDataObject(obj, True)
        End Sub

    End Module

    Public Module ObjectExtensions

        ''' <summary>
        ''' Attaches handler to source and to every object below it, reached through its readable
        ''' properties, that raises PropertyChanged; each object once.
        ''' </summary>
        <Extension()>
        Public Sub AddNestedPropertyChangedHandlers(source As Object, handler As PropertyChangedEventHandler)
            ' Each call builds a new visited set that compares by reference. Cycles and shared
            ' children are therefore handled at most once per call. Calling Add twice still
            ' attaches the handler twice.
            SetNested(source, handler, True, New HashSet(Of Object)(New SameObject()))
        End Sub

        ''' <summary>Detaches handler from source and from every object below it (the pair of AddNestedPropertyChangedHandlers).</summary>
        <Extension()>
        Public Sub RemoveNestedPropertyChangedHandlers(source As Object, handler As PropertyChangedEventHandler)
            SetNested(source, handler, False, New HashSet(Of Object)(New SameObject()))
        End Sub

        ''' <summary>
        ''' This is a depth-first walk. The visited test runs before anything else, so a child that
        ''' refers back to its parent stops the recursion at that point.
        ''' </summary>
        Private Sub SetNested(source As Object, handler As PropertyChangedEventHandler, add As Boolean, visited As HashSet(Of Object))
            ' HashSet.Add returns False for an object already seen. Because SameObject compares
            ' identity, two distinct objects that override Equals to be equal are both visited.
            If source Is Nothing OrElse Not visited.Add(source) Then Return
            Dim npc = TryCast(source, INotifyPropertyChanged)
            If npc IsNot Nothing Then
                If add Then AddHandler npc.PropertyChanged, handler Else RemoveHandler npc.PropertyChanged, handler
            End If
            For Each p In source.GetType().GetProperties(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
                ' Indexers are skipped because GetValue with no index arguments cannot read them,
                ' and write-only properties cannot be read at all.
                If Not p.CanRead OrElse p.GetIndexParameters().Length > 0 Then Continue For
                ' Value types and strings are skipped without calling their getters. A struct that
                ' implements the interface would come back as a boxed copy, so a handler attached
                ' to it would never see changes to the stored value.
                If p.PropertyType.IsValueType OrElse p.PropertyType Is GetType(String) Then Continue For
                Dim child As Object
                ' Reflection wraps an exception thrown by a getter in a TargetInvocationException.
                ' That property is skipped and the walk goes on. Any other exception type still
                ' propagates.
                Try
                    child = p.GetValue(source, Nothing)
                Catch ex As Reflection.TargetInvocationException
                    Continue For
                End Try
                ' The walk only descends into children that raise PropertyChanged. An object that
                ' does not raise it hides any notifying objects beneath it. The items of a
                ' collection are never enumerated, because indexers are skipped.
                If TypeOf child Is INotifyPropertyChanged Then SetNested(child, handler, add, visited)
            Next
        End Sub

        Private Class SameObject
            Implements IEqualityComparer(Of Object)
            Public Overloads Function Equals(x As Object, y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
                Return x Is y
            End Function
            Public Overloads Function GetHashCode(obj As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
                ' RuntimeHelpers.GetHashCode ignores any GetHashCode override, which matches the
                ' Is test in Equals. An object whose own hash changes with its state can still be
                ' found in the set.
                Return Runtime.CompilerServices.RuntimeHelpers.GetHashCode(obj)
            End Function
        End Class

    End Module

End Namespace
