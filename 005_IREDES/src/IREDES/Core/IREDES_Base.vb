Imports UUBase.Common.Math
Imports UUBase.Common.Mining
Imports UUBase.Common.General
Imports UUBase.Common.Mining.Coordinate_Systems

Namespace IREDES.Core
    ''' <summary>
    ''' Provides common capabilities to  IREDES Drill/Design Plan classes
    ''' </summary>
    Public MustInherit Class IREDES_Base
        ''' <summary>
        ''' Defines the coordinate system used
        ''' </summary>
        Public Enum CoordinateSystemConvention
            ''' <summary>
            ''' A Right Handed System
            ''' </summary>
            RHS
            ''' <summary>
            '''  A Left Handed System
            ''' </summary>
            LHS
        End Enum

        ''' <summary>
        ''' Gets the <see cref="XDocument"/> of the produced DesignPlan
        ''' </summary>
        Public MustOverride Function GetDocument() As XDocument

        ''' <summary>
        ''' The namespaces, formats and declaration values of the documents the plans write.
        ''' </summary>
        Protected Shared ReadOnly IREDES_V2_02_Namespace As XNamespace = "IREDES"
        Protected Shared ReadOnly gml_namespace As XNamespace = "http://www.opengis.net/gml/3.2"
        Protected Const CREATIONTIMEFORMAT As String = "yyyy-MM-dd'T'HH:mm:ss'Z'"
        Protected Const namespace_empty As String = "IREDES"
        Protected Const namespace_1 As String = "http://www.w3.org/2001/XMLSchema-instance"
        Protected Const namespace_3 As String = "https://iredes.sharepoint.com/sites/Iredes/Standard/1.9.5.36.xsd"
        Protected Const _tf As String = CREATIONTIMEFORMAT
        Protected Const _version As String = "1.0"
        Protected Const _encoding As String = "utf-8"

        ''' <summary>
        ''' The Name of the Drill Plan
        ''' </summary>
        Public Property PlanName As String

        ''' <summary>
        ''' PlanID 
        ''' </summary>
        Public Property PlanID As String

        ''' <summary>
        ''' EquipmentManufacturer 
        ''' </summary>
        Public Property EquipmentManufacturer As String

        ''' <summary>
        ''' EquipmentType 
        ''' </summary>
        Public Property EquipmentType As String

        ''' <summary>
        ''' The transformation of the holes from the machine coordinate system to the tunnel coordinate system
        ''' </summary>
        Public Property TransformationMatrix As Double(,)

        ''' <summary>
        ''' Comments
        ''' </summary>
        Public Property Comments As String

        ''' <summary>
        ''' Holds the <see cref="CoordinateSystemConvention"/> used 
        ''' </summary>
        ''' <returns></returns>
        Public Property CoordinateSystem As CoordinateSystemConvention

        ''' <summary>
        ''' returns the coordinate system convention used
        ''' </summary>
        ''' <returns></returns>
        Public ReadOnly Property CoordinateSystemConventionString As String
            Get
                ' Only RHS maps to the first resource; LHS and any other value fall through to the
                ' second.
                Select Case CoordinateSystem
                    Case CoordinateSystemConvention.RHS
                        Return My.Resources.elhs
                    Case Else
                        Return My.Resources.uu
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Defines the rounder to be used
        ''' </summary>
        ''' <returns></returns>
        Protected ReadOnly Property round_to_three As Rounding
            Get
                ' Created on first use and then reused for the lifetime of this instance.
                If _round_to_three Is Nothing Then
                    _round_to_three = New Rounding(Rounding.RoundingOptions.NumberOfDigits, 0.001)
                End If
                Return _round_to_three
            End Get
        End Property
        Private _round_to_three As Rounding

        ''' <summary>
        ''' Generates the head of an IREDES file as an Xelement
        ''' </summary>
        ''' <param name="creation_date"></param>
        ''' <param name="DownwCompat"></param>
        ''' <param name="IRVersion"></param>
        ''' <param name="EqpManufact"></param>
        ''' <param name="EqpType"></param>
        ''' <param name="EqpModel"></param>
        ''' <param name="EqpSerNo"></param>
        ''' <param name="EqpSysVer"></param>
        ''' <param name="EqPInfo"></param>
        ''' <param name="EqpName"></param>
        ''' <returns></returns>
        Protected Function GenHeadTag(creation_date As String, DownwCompat As String, IRVersion As String, EqpManufact As String, EqpType As String, Optional EqpModel As String = "", Optional EqpSerNo As String = "", Optional EqpSysVer As String = "", Optional EqPInfo As String = "", Optional EqpName As String = "") As XElement
            ' Values are inserted exactly as given, with no validation or formatting.
            Return <Head
                       xmlns="IREDES">
                       <CreationDate><%= creation_date %></CreationDate>
                       <IRVersion DownwCompat=<%= DownwCompat %>><%= IRVersion %></IRVersion>
                       <EquipInfo>
                           <EqpManufact><%= EqpManufact %></EqpManufact>
                           <EqpType><%= EqpType %></EqpType>
                           <EqpModel><%= EqpModel %></EqpModel>
                           <EqpSerNo><%= EqpSerNo %></EqpSerNo>
                           <EqpSysVer><%= EqpSysVer %></EqpSysVer>
                           <EqPInfo><%= EqPInfo %></EqPInfo>
                           <EqpName><%= EqpName %></EqpName>
                       </EquipInfo>
                   </Head>
        End Function

        ''' <summary>
        ''' Creates the plan id tag
        ''' </summary>
        ''' <param name="PlanID"></param>
        ''' <returns></returns>
        Protected Function PlanIDTag(PlanID As String) As XElement
            Return <PlanID xmlns="IREDES"><%= PlanID %></PlanID>
        End Function

        ''' <summary>
        ''' Creates the plan name tag
        ''' </summary>
        ''' <param name="PlanName"></param>
        ''' <returns></returns>
        Protected Function PlanNameTag(PlanName As String) As XElement
            Return <PlanName xmlns="IREDES"><%= PlanName %></PlanName>
        End Function

        Protected Function CoordinateSystemTag(transformation_matrix As Double(,), coordinate_system_convention As String, rounder As Rounding) As XElement
            ' The default xmlns makes every unprefixed child part of the IREDES namespace; vector
            ' and elt are built in the lambda, outside its scope, so vector repeats it.
            Return <xsi:ITransControl
                       xmlns="IREDES"
                       xmlns:xsi="http://www.w3.org/2001/XMLSchema-instance">
                       <BaseElements/>
                       <M0>
                           <%= Enumerable.Range(0, 4).Select(Function(i) <vector xmlns="IREDES">
                                                                             <elt><%= Round(transformation_matrix(0, i), rounder) %></elt>
                                                                             <elt><%= Round(transformation_matrix(1, i), rounder) %></elt>
                                                                             <elt><%= Round(transformation_matrix(2, i), rounder) %></elt>
                                                                             <elt><%= Round(transformation_matrix(3, i), rounder) %></elt>
                                                                         </vector>) %>
                       </M0>
                       <WorkToMachine><%= coordinate_system_convention %></WorkToMachine>
                   </xsi:ITransControl>
        End Function

        ''' <summary>
        ''' Creates the trailer tag.
        ''' </summary>
        ''' <param name="creation_date"></param>
        ''' <returns></returns>
        Protected Function GenTrailerTag(creation_date As String) As XElement
            Return <Trailer xmlns="IREDES">
                       <SourceIRCreateDate><%= creation_date %></SourceIRCreateDate>
                       <CheckSum></CheckSum>
                   </Trailer>
        End Function

        ''' <summary>
        ''' Calculates the hash of the initial xdocument without namespace duplication
        ''' </summary>
        ''' <param name="doc"></param>
        ''' <returns></returns>
        Protected Function Calculatehash(doc As XDocument) As String
            Dim crc As UInteger
            If doc IsNot Nothing Then
                ' The CRC covers the whole serialized text, including whatever the CheckSum
                ' element holds at that moment, so it must be taken while that element is still
                ' empty and before SetCheckSum. Filling it in afterwards changes the text, and a
                ' reader can only check the value by blanking the element again.
                crc = Hash.CRC32.CalculateHash(doc.ToString(SaveOptions.OmitDuplicateNamespaces))
                ' "X2" gives uppercase hex with a minimum of two digits, e.g. 5 becomes "05" and
                ' 439041101 becomes "1A2B3C4D".
                Return crc.ToString("X2")
            Else
                ' A missing document yields an empty hash rather than an exception.
                Return String.Empty
            End If
        End Function

        ''' <summary>
        ''' inserts the hash to the XDocument
        ''' </summary>
        ''' <param name="hash"></param>
        ''' <param name="doc"></param>
        Protected Sub SetCheckSum(hash As String, doc As XDocument)

            ' Must match the xmlns used in GenTrailerTag, or the lookup finds nothing.
            Dim NS As XNamespace = "IREDES"
            If doc IsNot Nothing Then
                ' The root must contain an IREDES Trailer with a CheckSum child, as built by
                ' GenTrailerTag. Otherwise Element returns Nothing and this line throws. A missing
                ' document is silently ignored.
                doc.Root.Element(NS + "Trailer").Element(NS + "CheckSum").Value = hash
            End If

        End Sub

        ''' <summary>
        ''' Rounds the value with the supplied rounder
        ''' </summary>
        ''' <param name="value"></param>
        ''' <param name="rounder"></param>
        ''' <returns></returns>
        Protected Function Round(value As Double, rounder As Rounding) As String
            ' The invariant culture keeps the decimal separator as "." whatever the machine locale
            ' is.
            Return rounder.RoundToString(value, True, System.Globalization.CultureInfo.InvariantCulture)
        End Function

    End Class

    ''' <summary>
    ''' Defines the factory to produce the designed plans
    ''' </summary>
    Public NotInheritable Class DRPlanFactory
        ''' <summary>
        ''' Defines the version details
        ''' </summary>
        Public Enum DRPPLanVersion
            ''' <summary>
            ''' Each new version needs its own branch in GetDRPLan, because unmatched versions
            ''' return Nothing. The callers' other names stand for the same version.
            ''' </summary>
            v1
            One = v1
            [Default] = v1
            Version_2_Dot_0 = v1
            DRP1_V04 = v1
        End Enum

        ''' <summary>
        ''' Private so the factory is used only through its shared method.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Returns a designed plan
        ''' </summary>
        ''' <returns></returns>
        Public Shared Function GetDRPLan(version As DRPPLanVersion, ring As Ring, transformPointsBeforeXMlCreation As Boolean, drill As Drill, comment As String, coordinateSystemConvention As IREDES_Base.CoordinateSystemConvention, include_slot_holes As Boolean, Optional is_hole_start_pivot As Boolean = False, Optional is_include_tunnel_profile As Boolean = False, Optional is_include_site_option_data As Boolean = False, Optional site_option_data As DRPlan.sSiteOptionData = Nothing) As XDocument
            Dim xdoc As XDocument
            If version = DRPPLanVersion.v1 Then
                Dim drp As DRPlan = New DRPlan(ring, drill, coordinateSystemConvention)
                drp.IncludeSlotHoles = include_slot_holes
                drp.HolesToDrillCoordinateSystem = transformPointsBeforeXMlCreation
                drp.Comments = comment
                drp.IsHoleStartFromPivot = is_hole_start_pivot
                drp.IncludeTunnelOutline = is_include_tunnel_profile
                drp.IncludeSiteOptionData = is_include_site_option_data
                ' The supplied site data is assigned only when the include flag is set; otherwise
                ' it is ignored.
                If drp.IncludeSiteOptionData Then drp.SiteOptionData = site_option_data
                xdoc = drp.GetDocument

            Else
                ' Callers must handle Nothing for any version other than v1.
                xdoc = Nothing
            End If
            Return xdoc
        End Function

    End Class

End Namespace
