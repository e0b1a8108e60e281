' Shows one ring, chosen by index, from either the current ring set or the current blast,
' depending on the item's context. Changing the index, ring set, blast or context runs setupRing,
' which picks the ring or clears it. Draw then either draws the ring through the base class or
' shows a red box explaining why no ring can be shown. While the item is read from a stream,
' _loading holds ring selection back until the context and index are both read.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports calmeZo.Utilities.Serialization.Binary
Imports calmeZo.Utilities.Extensions.SystemGraphics

Partial Public Class RingSetRingViewItem
 Inherits RingViewItem

#Region "Declarations"
 Private _ringIndex As Integer?
 Public Const PI_RING_INDEX As String = "RingIndex"
 Dim _context As IReportItem.ItemContext
 ''' <summary>Set while the item is read from a stream, so that its ring is chosen once all of it is read.</summary>
 Private _loading As Boolean
#End Region

#Region "Properties"
 Public Sub New()
 End Sub

 ''' <summary>The view read from the stream (as the report page reads its items).</summary>
 Public Sub New(ByVal inputStream As Stream)
   MyBase.New(inputStream)
 End Sub

 Public Property RingIndex As Integer?
   Get
     Return _ringIndex
   End Get
   Set(ByVal value As Integer?)
     ' The comparison is lifted, so if either side is Nothing the result is Nothing,
     ' GetValueOrDefault gives False and the update runs. For example, changing 3 to 3 is skipped,
     ' but Nothing to Nothing still runs.
     If Not (value = _ringIndex).GetValueOrDefault() Then
       _ringIndex = value
       ' The context is assigned first because setupRing picks its source by _context.
       assignContext()
       setupRing()

       OnPropertyChanged(PI_RING_INDEX)
     End If
   End Set
 End Property

 Public Overrides WriteOnly Property RingSet() As RingSet
   Set(ByVal value As RingSet)
     MyBase.RingSet = value

     ' While loading, the context comes from the stream, so it is not reassigned here.
     If Not _loading Then
       assignContext()
     End If
     setupRing()
   End Set
 End Property

 Public Overrides WriteOnly Property Blast() As Blast
   Set(ByVal value As Blast)
     ' Both branches set the blast, but only outside loading is the context reassigned.
     If Not _loading Then
       MyBase.Blast = value
       assignContext()
     Else
       MyBase.Blast = value
     End If

     setupRing()
   End Set
 End Property

 Public Overrides ReadOnly Property Context As IReportItem.ItemContext
   Get
     Return _context
   End Get
 End Property
#End Region

#Region " Property Browser "
 Protected Overrides Sub buildPropertySettingsList()
   Dim ringPS As DevComponents.DotNetBar.PropertySettings

   MyBase.buildPropertySettingsList()

   ringPS = New DevComponents.DotNetBar.PropertySettings(PI_RING_INDEX)
   ringPS.DisplayName = My.Resources.UI_Strings.str_Index

   ringPS.Description = My.Resources.UI_Strings.str_The_index_of_the_ring_in_the_current
   ringPS.Category = My.Resources.UI_Strings.str_Ring
   _propertySettingsList.Add(ringPS)
 End Sub
#End Region

#Region " Methods "
 Private Sub setupRing()


   ' While loading, the ring is left untouched; ReadFromStream calls this again once loading ends.
   If Not _loading Then
     ' Integer.MinValue is used when there is no index, so the index >= 0 tests fail and the ring
     ' is cleared.
     Dim index As Integer = If(RingIndex.HasValue, RingIndex.Value, Integer.MinValue)

     ' The valid range runs from 0 to RingCount - 1. For example, with RingCount 5, indexes 0 to 4
     ' select a ring, and 5 clears it.
     If _context = IReportItem.ItemContext.RingSet AndAlso _ringSet IsNot Nothing AndAlso index >= 0 AndAlso RingIndex < _ringSet.RingCount Then
       _ring = _ringSet.RingEntities(index)
       setup2dRing()
     ElseIf _context = IReportItem.ItemContext.Blast AndAlso _blast IsNot Nothing AndAlso index >= 0 AndAlso RingIndex < _blast.RingCount Then
       _ring = _blast.RingEntities(index)
       setup2dRing()
     Else
       _ring = Nothing
     End If

   End If
 End Sub


 Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics)
   If Not _loading Then
     If _ring IsNot Nothing Then
       MyBase.Draw(g)
     Else
       Dim index As Integer = If(RingIndex.HasValue, RingIndex.Value, Integer.MinValue), text As String = String.Empty

       If RingIndex Is Nothing Then
         text = My.Resources.UI_Strings.str_ring_cannot_be_displayed_because_no
       Else
         If _ringSet IsNot Nothing AndAlso (index < 0 OrElse index >= _ringSet.RingCount) Then
           text = My.Resources.UI_Strings.str_No_ring_exists_at_this_index
         End If
       End If

       ' Later checks overwrite earlier messages, so a missing ring set or blast takes priority
       ' over an out-of-range index. If no check applies, the text stays empty and only the box is
       ' drawn.
       If _context = IReportItem.ItemContext.Blast AndAlso _blast IsNot Nothing Then
         If index < 0 OrElse index >= _blast.RingCount Then
           text = My.Resources.UI_Strings.str_No_ring_exists_at_this_index
         End If
       End If

       If _context = IReportItem.ItemContext.RingSet AndAlso _ringSet Is Nothing Then
         text = My.Resources.UI_Strings.str_There_is_not_an_active_ringset_in_the
       End If

       If _context = IReportItem.ItemContext.Blast AndAlso _blast Is Nothing Then
         text = My.Resources.UI_Strings.str_There_is_not_an_active_blast_in_the
       End If


       g.MeasureString(text, Me.Font)
       ' The origin moves to the item's center so the box and text are laid out around 0,0; the
       ' last TranslateTransform moves it back.
       g.TranslateTransform(Location.X + Size.Width / 2, Location.Y + Size.Height / 2)
       g.DrawSafeRectangle(Pens.Red, New Rectangle(-(_size.Width / 2), -(_size.Height / 2), _size.Width, _size.Height))

       ' The text is measured wrapped to the item's width, then centered on the origin.
       Dim textSize As SizeF = g.MeasureString(text, Font, Size.Width)

       g.DrawString(text, Font, Brushes.Red, New Rectangle(-Math.Ceiling(textSize.Width / 2), -Math.Ceiling(textSize.Height / 2), textSize.Width, textSize.Height))
       g.TranslateTransform(0 - Location.X - Size.Width / 2, 0 - Location.Y - Size.Height / 2)
     End If

   End If
 End Sub

 Protected Overrides Sub ContextChanged()
   MyBase.ContextChanged()

   setupRing()
 End Sub
#End Region

#Region " Serialization "

 ''' <summary>
 ''' Reads what writeToStream writes: the base data, then the context, a flag and, when it is set,
 ''' the ring index; the ring is chosen once all is read.
 ''' </summary>
 Public Overrides Sub ReadFromStream(ByVal inputStream As System.IO.Stream)
   ' The flag stays set for the whole read and is cleared in Finally even if a read throws.
   _loading = True
   Try
     MyBase.ReadFromStream(inputStream)
     Dim br As New BinaryReader(inputStream)
     ' The context and index follow the base data, in the same order writeToStream uses.
     _context = CType(br.ReadInt32(), IReportItem.ItemContext)
     If br.ReadBoolean() Then
       _ringIndex = br.ReadInt32()
     Else
       _ringIndex = Nothing
     End If
   Finally
     _loading = False
   End Try
   ' The ring is chosen only now, when both the context and the index are known.
   setupRing()
 End Sub

 Public Overrides Sub writeToStream(ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
   Dim bw As BinaryWriter
   MyBase.writeToStream(outputStream, saveAsReleaseVersion)

   bw = New BinaryWriter(outputStream)
   bw.Write(CInt(_context))
   ' A flag tells the reader whether an index Int32 follows, which keeps a Nothing index distinct
   ' from every integer.
   bw.Write(RingIndex.HasValue)
   If RingIndex.HasValue Then
     bw.Write(RingIndex.Value)
   End If
   bw.Flush()

 End Sub
#End Region

End Class
