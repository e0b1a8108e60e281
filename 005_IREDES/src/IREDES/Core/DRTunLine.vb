' Builds an XML drill plan for a tunnel line, where each ring of a stope becomes a Ring element
' that shares one contour name and one pair of widths. The constructor stores these values.
' GetDocument then builds the root in a fixed order: header, plan ID, plan name, coordinate
' system, ring collection and trailer, with MakeRingElement producing each ring. One timestamp is
' shared by the header and the trailer. The checksum is computed last, over the finished document.
Option Explicit On
Imports UUBase.Common.Math

Namespace IREDES.Core
Public Class DRTunLine
    Inherits IREDES_Base

    ''' <summary>
    ''' Only the origin of each ring is read from here, and the rings are written in the order the
    ''' stope enumerates them.
    ''' </summary>
    Public Property Stope As Stope
    Public Property TunnelContourName As String
    ''' <summary>
    ''' Every ring gets the same left and right value, written into its LeftHeight and RightHeight
    ''' elements.
    ''' </summary>
    Public Property TunnelContourLeftWidth As Double
    Public Property TunnelContourRightWidth As Double

    ''' <summary>
    ''' The ring origins are written as they stand, so the plan starts with the identity
    ''' transformation.
    ''' </summary>
    Public Sub New(stope As Stope, tunnelContourName As String, tunnelContourLeftWidth As Double, tunnelContourRightWidth As Double)
        Me.Stope = stope
        Me.TunnelContourName = tunnelContourName
        Me.TunnelContourLeftWidth = tunnelContourLeftWidth
        Me.TunnelContourRightWidth = tunnelContourRightWidth
        Me.TransformationMatrix = UUBase.Matrix4.Identity.Rows
    End Sub

    ''' <summary>
    ''' All numeric values pass through Round with the caller's mode, so the caller decides the
    ''' precision of origins and shape sizes alike.
    ''' </summary>
    Private Function MakeRingElement(ByVal x As Double, y As Double, z As Double,
                                     shape As String,
                                     leftHeight As Double, rightHeight As Double,
                                     roundingMode As Rounding) As XElement
        'Define Ring
        Dim elem_ring As New XElement(XName.Get("Ring", namespace_empty))

        '======== <Ring>
        'Define <Origin>,<Normal>
        Dim elem_Origin As New XElement(XName.Get("Origin", namespace_1))
        Dim elem_x As New XElement(XName.Get("x", namespace_1))
        elem_x.Add(Round(x, roundingMode))
        elem_Origin.Add(elem_x)
        Dim elem_y As New XElement(XName.Get("y", namespace_1))
        elem_y.Add(Round(y, roundingMode))
        elem_Origin.Add(elem_y)
        Dim elem_z As New XElement(XName.Get("z", namespace_1))
        elem_z.Add(Round(z, roundingMode))
        elem_Origin.Add(elem_z)
        elem_ring.Add(elem_Origin)

        Dim elem_Normal As New XElement(XName.Get("Normal", namespace_1))
        elem_Normal.Add("awz")

        elem_ring.Add(elem_Normal)

        ' The comment node goes after Normal and before Shape, so it appears between them in the
        ' output.
        elem_ring.Add(New XComment("the direction that is in the positive x direction (slightly left of vertical)"))

        '======== <Shape>
        Dim elem_Shape As New XElement(XName.Get("Shape", namespace_1))
        Dim elem_ShapeName As New XElement(XName.Get("Name", namespace_1))
        elem_ShapeName.Add(shape)
        elem_Shape.Add(elem_ShapeName)
        Dim elem_leftHeight As New XElement(XName.Get("LeftHeight", namespace_1))
        elem_leftHeight.Add(Round(leftHeight, roundingMode))
        elem_Shape.Add(elem_leftHeight)
        Dim elem_rightHeight As New XElement(XName.Get("RightHeight", namespace_1))
        elem_rightHeight.Add(Round(rightHeight, roundingMode))
        elem_Shape.Add(elem_rightHeight)
        elem_ring.Add(elem_Shape)

        '======== end <Shape>
        elem_ring.Add(My.InternalXmlHelper.CreateNamespaceAttribute(XName.Get("xsi", XNamespace.Xmlns.NamespaceName), XNamespace.Get(namespace_1)))
        elem_ring.Add(My.InternalXmlHelper.CreateNamespaceAttribute(XName.Get("xmlns", ""), XNamespace.Get(namespace_empty)))
        Return elem_ring
    End Function
    Public Overrides Function GetDocument() As XDocument
        Dim nullableResult As XDocument

        ' The time is read once so the header and trailer carry the same value.
        Dim timestamp As DateTime = DateTime.UtcNow
        ' The invariant culture keeps the text the same whatever the machine's regional settings
        ' are.
        Dim timestamp_str = timestamp.ToString(_tf, System.Globalization.CultureInfo.InvariantCulture)

        Dim document As New XDocument(New XDeclaration(_version, _encoding, Nothing))

        '----------------------------------------
        Dim root As New XElement(XName.Get("DRTunLine", namespace_empty))
        ' Every RemoveNamespaceAttributes call below gets this same list, and the list is added to
        ' the root last.
        Dim namespaceAttributes As New List(Of XAttribute)
        ' This array and the namespaces array are matched by index, so each prefix pairs with the
        ' namespace at the same position.
        Dim prefixes As String() = {
            "xsi", "xmlns", "schemaLocation",
            "xsi", "xmlns", "schemaLocation"
        }
        Dim namespaces As XNamespace() = {
            XNamespace.Get(namespace_1),
            XNamespace.Get(namespace_empty),
            XNamespace.Get(namespace_3),
            XNamespace.Get(namespace_1),
            XNamespace.Get(namespace_empty),
            XNamespace.Get(namespace_3)
        }

        root.Add(New XAttribute(XName.Get("version"), "1.9.5.36"))
        root.Add(New XAttribute(XName.Get("schemaLocation"), "https://iredes.sharepoint.com/sites/Iredes/Standard/1.9.5.36.xsd"))
        root.Add(New XAttribute(XName.Get("noNamespaceSchemaLocation"), "1.9.5.36"))
        root.Add(New XAttribute(XName.Get("attribute4"), "https://iredes.sharepoint.com/sites/Iredes/Standard/1.9.5.36.xsd"))
        root.Add(My.InternalXmlHelper.RemoveNamespaceAttributes(prefixes, namespaces, namespaceAttributes, GenHeadTag(timestamp_str, "https://iredes.sharepoint.com/sites/Iredes/Standard/1.9.5.36.xsd", "1.9.5.36", EquipmentManufacturer, EquipmentType, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)))
        root.Add(My.InternalXmlHelper.RemoveNamespaceAttributes(prefixes, namespaces, namespaceAttributes, PlanIDTag(PlanID)))
        root.Add(My.InternalXmlHelper.RemoveNamespaceAttributes(prefixes, namespaces, namespaceAttributes, PlanNameTag(PlanName)))

        root.Add(My.InternalXmlHelper.RemoveNamespaceAttributes(prefixes, namespaces, namespaceAttributes, CoordinateSystemTag(TransformationMatrix, CoordinateSystemConventionString, round_to_three)))
        ' The collection is attached to the root before it is filled. The root holds this same
        ' element, so rings added later still appear in the document.
        Dim ringCollection As New XElement(XName.Get("RingCollection", namespace_empty))
        ringCollection.Add("drtun")

        root.Add(ringCollection)

        ' One Ring is produced per stope ring, all with the same contour values and three-place
        ' rounding. If the stope has no rings, the collection holds only its text.
        ringCollection.Add(My.InternalXmlHelper.RemoveNamespaceAttributes(prefixes, namespaces, namespaceAttributes, From r In Stope.Rings
                                                                                                          Select MakeRingElement(r.Origin.x, r.Origin.y, r.Origin.z,
                                                                                                                 TunnelContourName, TunnelContourLeftWidth, TunnelContourRightWidth,
                                                                                                                 round_to_three)))

        ' The trailer reuses the header's timestamp and is the last child element added.
        root.Add(My.InternalXmlHelper.RemoveNamespaceAttributes(prefixes, namespaces, namespaceAttributes, GenTrailerTag(timestamp_str)))

        ' These explicit declarations are added before the collected list, so they come first
        ' among the root's attributes.
        root.Add(My.InternalXmlHelper.CreateNamespaceAttribute(XName.Get("schemaLocation", XNamespace.Xmlns.NamespaceName), XNamespace.Get(namespace_3)))
        root.Add(My.InternalXmlHelper.CreateNamespaceAttribute(XName.Get("xmlns", ""), XNamespace.Get(namespace_empty)))
        root.Add(My.InternalXmlHelper.CreateNamespaceAttribute(XName.Get("xsi", XNamespace.Xmlns.NamespaceName), XNamespace.Get(namespace_1)))
        root.Add(namespaceAttributes)

        '----------------------------------------

        document.Add(root)

        nullableResult = document

        ' The hash is taken over the complete document, so anything changed after this point would
        ' not be reflected in the checksum.
        SetCheckSum(Calculatehash(nullableResult), nullableResult)

        Return nullableResult
    End Function

End Class
End Namespace
