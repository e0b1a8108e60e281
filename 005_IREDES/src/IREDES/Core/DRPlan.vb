Imports System.Xml
Imports System.Xml.Linq

Namespace IREDES.Core

    ''' <summary>
    ''' A class to represent a drilling plan
    ''' </summary>
    <System.ComponentModel.LicenseProvider(GetType(Global.Licensing.ActivationLicenseProvider))>
    Public Class DRPlan
        Inherits IREDES_Base

        ''' <summary>
        ''' The current ring to drill
        ''' </summary>
        Public Property Ring As Ring

        ''' <summary>
        ''' Set to true to include the slot holes in the dr plan
        ''' </summary>
        Public Property IncludeSlotHoles As Boolean

        ''' <summary>
        ''' Set to true to make the holes to drill be the relative holes passed from the dr logic module
        ''' </summary>
        Public Property HolesToDrillCoordinateSystem As Boolean

        ''' <summary>
        ''' Set to true to make the hole start at the pivot point
        ''' </summary>
        Public Property IsHoleStartFromPivot As Boolean


        ''' <summary>
        ''' Set to true to include the site option data in the dr plan
        ''' </summary>
        Public Property IncludeSiteOptionData As Boolean

        ''' <summary>
        ''' The site option data
        ''' </summary>
        Public Property SiteOptionData As sSiteOptionData

        ''' <summary>
        ''' include the TunnelOutline in drill command
        ''' </summary>
        Public Property IncludeTunnelOutline As Boolean

        ''' <summary>
        ''' Runs once, before the first use of DRPlan. If the license check fails it throws, and
        ''' every later use of the type then fails with a TypeInitializationException.
        ''' </summary>
        Shared Sub New()
            System.ComponentModel.LicenseManager.Validate(GetType(DRPlan))
        End Sub

        ''' <summary>
        ''' The plan of the ring for the drill, with the ring's transformation to the drill's
        ''' coordinate system.
        ''' </summary>
        Public Sub New(ring As Ring, drill As Drill, coordinateSystemConvention As CoordinateSystemConvention)
            Me.Ring = ring
            Me.TransformationMatrix = ring.GetTransform()
            Me.EquipmentManufacturer = drill.Manufacturer
            Me.EquipmentType = drill.Name
            Me.CoordinateSystem = coordinateSystemConvention
        End Sub

        ''' <summary>
        ''' A class to represent the site option data
        ''' </summary>
        Public Structure sSiteOptionData

            ''' <summary>
            ''' The Stope name, if not used use an empty string
            ''' </summary>
            Public Property StopeName As String

            ''' <summary>
            '''  Site name, if not used use an empty string
            ''' </summary>
            Public Property SiteName As String

            ''' <summary>
            ''' Area name, if not used use an empty string
            ''' </summary>
            Public Property AreaName As String

            ''' <summary>
            ''' The level name, if not used use an empty string
            ''' </summary>
            Public Property LevelName As String

            ''' <summary>
            ''' The drift name, if not used use an empty string
            ''' </summary>
            Public Property DriftName As String

            ''' <summary>
            ''' The structure runs its own license check on first use, separate from the one in
            ''' DRPlan.
            ''' </summary>
            Shared Sub New()
                System.ComponentModel.LicenseManager.Validate(GetType(sSiteOptionData))
            End Sub
        End Structure

        ''' <summary>
        ''' outline XL Node
        ''' </summary>
        ''' <param name="outline">The line</param>
        ''' <param name="r">the precision to round the numbers</param>
        Private Function getTunnelOutlineXLNode(outline As Line, r As UUBase.Common.Math.Rounding) As XElement
            Dim xl_outline As New XElement(IREDES_V2_02_Namespace + "Outline")
            xl_outline.Add(New XElement(gml_namespace + "OutlineID", outline.LineID.ToString))
            ' start point
            Dim xl_start As XElement = New XElement(gml_namespace + "StartPoint")
            With xl_start
                ' The three pos elements are written in x, y, z order, each rounded with r.
                .Add(New XElement(gml_namespace + "pos", Round(outline.StartPoint.x, r)))
                .Add(New XElement(gml_namespace + "pos", Round(outline.StartPoint.y, r)))
                .Add(New XElement(gml_namespace + "pos", Round(outline.StartPoint.z, r)))
            End With
            xl_outline.Add(xl_start)
            ' end point
            Dim xl_end As XElement = New XElement(gml_namespace + "EndPoint")
            With xl_end
                .Add(New XElement(gml_namespace + "pos", Round(outline.EndPoint.x, r)))
                .Add(New XElement(gml_namespace + "pos", Round(outline.EndPoint.y, r)))
                .Add(New XElement(gml_namespace + "pos", Round(outline.EndPoint.z, r)))
            End With
            xl_outline.Add(xl_end)
            ' usage
            xl_outline.Add(New XElement(gml_namespace + "UsageID", "1"))
            ' NextOutlineID
            xl_outline.Add(New XElement(gml_namespace + "NextOutlineID", outline.NextLineID.ToString))
            ' Each element declares its own namespaces so it is valid on its own. GetDocument
            ' hoists these declarations to the root.
            xl_outline.Add(New XAttribute(XNamespace.Xmlns + "gml32", gml_namespace.NamespaceName))
            xl_outline.Add(New XAttribute("xmlns", IREDES_V2_02_Namespace.NamespaceName))
            Return xl_outline

        End Function

        ''' <summary>
        ''' Drilling hole xl node
        ''' </summary>
        ''' <param name="h">The hole to drill</param>
        ''' <param name="r">the precision to round the numbers</param>
        ''' <returns>The xl node or null if the hole was null or the collar or toe was null</returns>
        Private Function getDrillHoleNode(h As Hole, r As UUBase.Common.Math.Rounding) As XElement
            ' Returning Nothing lets the caller pass the result straight to Add, which skips it.
            If h Is Nothing Then Return Nothing
            If h.Collar Is Nothing Then Return Nothing
            If h.Toe Is Nothing Then Return Nothing

            Dim xlhole As New XElement(IREDES_V2_02_Namespace + "Hole")
            xlhole.Add(New XElement(IREDES_V2_02_Namespace + "Name", h.Name))
            xlhole.Add(New XElement(IREDES_V2_02_Namespace + "HoleID", h.Name))

            ' Start Point
            Dim xlstart As New XElement(IREDES_V2_02_Namespace + "StartPoint")
            With xlstart
                ' The pivot replaces the collar only when the flag is set and the hole has a
                ' pivot. Otherwise the collar is used, so each of x, y and z falls back
                ' independently by the same test.
                .Add(New XElement(gml_namespace + "pos", Round(If(IsHoleStartFromPivot AndAlso h.Pivot IsNot Nothing, h.Pivot.x, h.Collar.x), r)))
                .Add(New XElement(gml_namespace + "pos", Round(If(IsHoleStartFromPivot AndAlso h.Pivot IsNot Nothing, h.Pivot.y, h.Collar.y), r)))
                .Add(New XElement(gml_namespace + "pos", Round(If(IsHoleStartFromPivot AndAlso h.Pivot IsNot Nothing, h.Pivot.z, h.Collar.z), r)))
            End With
            xlhole.Add(xlstart)

            ' End Point
            Dim xlend As New XElement(IREDES_V2_02_Namespace + "EndPoint")
            With xlend
                ' The end point is always the toe, whatever start point was chosen.
                .Add(New XElement(gml_namespace + "pos", Round(h.Toe.x, r)))
                .Add(New XElement(gml_namespace + "pos", Round(h.Toe.y, r)))
                .Add(New XElement(gml_namespace + "pos", Round(h.Toe.z, r)))
            End With
            xlhole.Add(xlend)

            ' The diameter uses the same rounding precision as the coordinates.
            xlhole.Add(New XElement(IREDES_V2_02_Namespace + "RequestedDia", Round(h.Diameter, r)))
            ' nothing set for prev hole
            xlhole.Add(New XElement(IREDES_V2_02_Namespace + "PrevHoleID", "0"))
            ' nothing set for next hole
            xlhole.Add(New XElement(IREDES_V2_02_Namespace + "NextHoleID", "0"))
            xlhole.Add(New XAttribute(XNamespace.Xmlns + "gml32", gml_namespace.NamespaceName))
            xlhole.Add(New XAttribute("xmlns", IREDES_V2_02_Namespace.NamespaceName))
            Return xlhole
        End Function

        ''' <summary>
        ''' Get the drill plan document
        ''' </summary>
        ''' <returns>the XDocument</returns>
        Public Overrides Function GetDocument() As System.Xml.Linq.XDocument
            ' Without a ring there is nothing to export, so no document is built.
            If Me.Ring Is Nothing Then Return Nothing
            Dim holes As List(Of Hole) = If(getHoles(), New List(Of Hole))

            Dim tunnels = New List(Of Line)
            If Me.IncludeTunnelOutline Then
                tunnels = If(Me.getTunnelOutlines, New List(Of Line))
            End If

            Dim TM = TransformationMatrix
            ' When holes and outlines are already mapped into drill coordinates, the header gets
            ' the identity matrix so the transform is not applied a second time.
            If HolesToDrillCoordinateSystem = True Then
                TM = UUBase.Matrix4.Identity.Rows
            End If

            'time holder for file creation and expiration
            Dim t = DateTime.UtcNow()
            ' The invariant culture keeps the timestamp format the same on every machine locale.
            ' The same string goes to both the header and the trailer.
            Dim creationTime = t.ToString(CREATIONTIMEFORMAT, System.Globalization.CultureInfo.InvariantCulture)

            'Instantiate document and set the encoding to UTF8
            Dim doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing))

            'Instantiate head/trailer transmittal tag
            Dim xlTransmittal As New XElement(IREDES_V2_02_Namespace + "Transmittal")
            ' add the version attributes
            xlTransmittal.Add(New XAttribute("Version", "2.0"))
            xlTransmittal.Add(New XAttribute("CompatibleVersion", "2.0"))
            xlTransmittal.Add(New XAttribute("PlanVersion", "2.0"))
            xlTransmittal.Add(New XAttribute("CompatiblePlanVersion", "2.0"))

            'create the transmittal header tag
            xlTransmittal.Add(GenHeadTag(creationTime, "2.0", "2.0", EquipmentManufacturer, EquipmentType))

            'Add the plan header
            Dim xlDRPlan = New XElement(gml_namespace + "DRPlan")
            Dim xlPlanSite = New XElement(gml_namespace + "PlanSite")
            xlPlanSite.Add(New XElement(gml_namespace + "SiteVersion", "V1"))
            ' add the site option data if required
            xlPlanSite.Add(If(Me.IncludeSiteOptionData,
                GetSiteOptionNode(Me.Ring.Name),
                New XElement(gml_namespace + "SiteOption", New XAttribute(XNamespace.Xmlns + "gml32", gml_namespace.NamespaceName))))
            xlDRPlan.Add(xlPlanSite)
            xlTransmittal.Add(xlDRPlan)

            ' The ring name serves as plan ID, plan name and, in GetSiteOptionNode, as the site
            ' option PlanID.
            xlTransmittal.Add(PlanIDTag(Me.Ring.Name))
            xlTransmittal.Add(PlanNameTag(Me.Ring.Name))
            ' add the comments if any
            xlTransmittal.Add(If(String.IsNullOrEmpty(Me.Comments), Nothing, New XElement(gml_namespace + "Comments", Me.Comments, New XAttribute(XNamespace.Xmlns + "gml32", gml_namespace.NamespaceName))))

            Dim xlPlanHeader = New XElement(IREDES_V2_02_Namespace + "PlanHeader")
            ' add the coordinate system
            xlPlanHeader.Add(CoordinateSystemTag(TM, CoordinateSystemConventionString, round_to_three))
            ' HoleDiameter may not be defined so deliberately set as empty here
            xlPlanHeader.Add(New XElement(IREDES_V2_02_Namespace + "HoleDiameter"))
            ' PlanStatusID is not defined
            xlPlanHeader.Add(New XElement(IREDES_V2_02_Namespace + "PlanStatusID", "4"))
            xlTransmittal.Add(xlPlanHeader)

            Dim xlPlanHoles = New XElement(IREDES_V2_02_Namespace + "PlanHoles")
            ' getDrillHoleNode returns Nothing for a hole without a collar or toe: such a hole
            ' produces no Hole element and is not counted.
            Dim xlHoles = (From drillHole In holes Let xlHole = getDrillHoleNode(drillHole, round_to_three) Where xlHole IsNot Nothing Select xlHole).ToList()
            ' add THE TOTAL hole count
            xlPlanHoles.Add(New XElement(IREDES_V2_02_Namespace + "NumberOfHoles", xlHoles.Count))
            xlPlanHoles.Add(xlHoles)

            ' add the tunnel outlines
            xlPlanHoles.Add(If(IncludeTunnelOutline AndAlso tunnels.Count > 0,
                New XElement(IREDES_V2_02_Namespace + "Outlines",
                    (From outline In tunnels Select getTunnelOutlineXLNode(outline, round_to_three)),
                    New XAttribute("xmlns", IREDES_V2_02_Namespace.NamespaceName)),
                Nothing))
            xlTransmittal.Add(xlPlanHoles)

            'Add the trailer to the Transmittal Tag
            xlTransmittal.Add(GenTrailerTag(creationTime))

            ' Add the namespace attributes to the root element
            xlTransmittal.Add(New XAttribute(XNamespace.Xmlns + "gml32", gml_namespace.NamespaceName))
            xlTransmittal.Add(New XAttribute("xmlns", IREDES_V2_02_Namespace.NamespaceName))

            ' Auto Add the namespace attributes to the root element and remove them from child elements
            For Each nsAttribute In (From child In xlTransmittal.Descendants From a In child.Attributes Where a.IsNamespaceDeclaration Select a).ToList
                Dim rootAttribute As XAttribute = xlTransmittal.Attribute(nsAttribute.Name)
                If rootAttribute Is Nothing Then
                    xlTransmittal.Add(New XAttribute(nsAttribute.Name, nsAttribute.Value))
                    nsAttribute.Remove()
                ElseIf rootAttribute.Value = nsAttribute.Value Then
                    nsAttribute.Remove()
                End If
            Next

            doc.Add(xlTransmittal)

            'now insert the checksum
            Dim digest As String = Calculatehash(doc)
            SetCheckSum(digest, doc)
            Return doc
        End Function

        ''' <summary>
        ''' Get teh site option tage
        ''' </summary>
        ''' <param name="DRPlanID">The dr plan ID</param>
        ''' <returns>the xelement</returns>
        Private Function GetSiteOptionNode(DRPlanID As String) As XElement
            Dim siteoption As XElement = New XElement(gml_namespace + "SiteOption")
            Dim siteoptionID As XElement = New XElement(IREDES_V2_02_Namespace + "SiteOptionID")
            With siteoptionID
                .Add(New XElement(IREDES_V2_02_Namespace + "SiteID", SiteOptionData.SiteName))
                .Add(New XElement(IREDES_V2_02_Namespace + "AreaID", SiteOptionData.AreaName))
                .Add(New XElement(IREDES_V2_02_Namespace + "LevelID", SiteOptionData.LevelName))
                .Add(New XElement(IREDES_V2_02_Namespace + "DriftID", SiteOptionData.DriftName))
                .Add(New XElement(IREDES_V2_02_Namespace + "StopeID", SiteOptionData.StopeName))
                .Add(New XElement(IREDES_V2_02_Namespace + "PlanID", DRPlanID))
            End With
            siteoption.Add(siteoptionID)

            siteoption.Add(New XAttribute("xmlns", IREDES_V2_02_Namespace.NamespaceName))
            siteoption.Add(New XAttribute(XNamespace.Xmlns + "gml32", gml_namespace.NamespaceName))
            Return siteoption
        End Function

        ''' <summary>
        ''' Gets the holes to drill
        ''' </summary>
        Private Function getHoles() As List(Of Hole)
            ' Nothing signals that there is no ring or no hole list at all, as opposed to an empty
            ' list.
            If Me.Ring Is Nothing Then Return Nothing
            If Me.Ring.Holes Is Nothing Then Return Nothing

            ' Create a holes lists
            Dim holes As List(Of Hole) = New List(Of Hole)
            ' Copying into a new list keeps the slot holes below from being appended to Ring.Holes
            ' itself. The order is ring holes first, then slot holes.
            holes.AddRange(Me.Ring.Holes)

            ' Slot holes are included only when requested and present. A null SlotHoles is treated
            ' as none.
            If Me.IncludeSlotHoles AndAlso Not Me.Ring.SlotHoles Is Nothing Then
                holes.AddRange(Me.Ring.SlotHoles)
            End If

            If Me.HolesToDrillCoordinateSystem Then
                ' map the holes to the drill coordinate system
                Dim transformedHoles As List(Of Hole) = New List(Of Hole)
                For Each drillHole In holes
                    ' Each hole is passed through the current TransformationMatrix, and the
                    ' results are collected into a separate list.
                    transformedHoles.Add(drillHole.transform(Me.TransformationMatrix))
                Next

                ' use the transformed holes
                holes = transformedHoles
            End If

            Return holes
        End Function

        ''' <summary>
        ''' Get the outline
        ''' </summary>
        Private Function getTunnelOutlines() As List(Of Line)
            ' Nothing signals that there is no ring or no outline list, as opposed to an empty
            ' list.
            If Me.Ring Is Nothing Then Return Nothing
            If Me.Ring.TunnelOutLines Is Nothing Then Return Nothing

            ' Create an outline list
            Dim outlines As List(Of Line) = New List(Of Line)
            outlines.AddRange(Me.Ring.TunnelOutLines)

            If Me.HolesToDrillCoordinateSystem Then
                ' map the outlines to the drill coordinate system
                Dim transformedOutlines As List(Of Line) = New List(Of Line)
                For Each outline In outlines
                    ' Outlines use the same matrix as the holes, so both stay in one coordinate
                    ' system.
                    transformedOutlines.Add(outline.transform(Me.TransformationMatrix))
                Next

                ' use the transformed outlines
                outlines = transformedOutlines
            End If

            Return outlines
        End Function
    End Class

End Namespace
