Imports UUBase.Common.Classes
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Data.Core.Files

Namespace DefaultDatabase

    ''' <summary>
    ''' The database a new machine starts with, in its plainest form: a few generic explosives,
    ''' rocks, primers, detonators and drill rigs, a mine and a supplier. The file shipped in
    ''' Data/Default is this content written by CompressedFlatFileRepositoryService.Save.
    ''' </summary>
    Public Module DefaultDatabaseContent

        ''' <summary>The name of the database file shipped with the program.</summary>
        Public Const FileName As String = "Aegis.aegisdata"

        ''' <summary>A database at the path holding the default content (not yet saved).</summary>
        Public Function Create(repositoryPath As String) As CompressedFlatFileRepositoryService
            ' The content is built in memory only. Because no repository has been marked clean,
            ' the returned database reports IsDirty until it is saved.
            Dim db As New CompressedFlatFileRepositoryService(repositoryPath)

            Dim supplier As New Supplier() With {.ID = "Generic supplier", .Name = "Generic explosives supplier"}
            ' Add gives each item the next free number of its own repository, so the supplier and
            ' the mine both get 1.
            Add(db.Suppliers, supplier)

            Dim mine As New Mine() With {.ID = "Example mine", .Name = "Example underground mine"}
            Dim location As New MineLocation() With {.Name = "Main level", .MineLevel = "1200", .Stope = "Stope A", .OreBody = "North lens"}
            mine.Locations.Add(location)
            mine.Contacts.Add(New MineContact() With {.Title = "Drill and blast engineer", .Name = "Site engineer"})
            ' The active location is the same object that was added to Locations.
            mine.ActiveLocation = location
            Add(db.Mines, mine)

            ' After the names come density, energy and the VODParameters curve, then whether the
            ' product is bulk and water resistant, then the primer weight. The helper sets
            ' IsPrimerRequired on every explosive made here.
            Add(db.Explosives, Explosive("ANFO", "ANFO, poured", 0.8, 3.8, VODParameters.ANFO_LD, True, False, 0.15))
            ' GetDefaults is indexed by position, at 2 here and at 3 below, so a change in the
            ' order of that list changes which curve these products get.
            Add(db.Explosives, Explosive("EMU-115", "Bulk emulsion, gassed to 1.15 g/cc", 1.15, 3.2, VODParameters.GetDefaults()(2), True, True, 0.15))
            Dim packaged = Explosive("PEM-32", "Packaged emulsion, 32 mm", 1.2, 3.3, VODParameters.GetDefaults()(3), False, True, 0.0)
            ' Only the packaged product gets charge diameters, three of them, rising in both
            ' values.
            packaged.ChargeDiameters.Add(New ExplosiveChargeDiameter(0.025, 4200))
            packaged.ChargeDiameters.Add(New ExplosiveChargeDiameter(0.032, 4700))
            packaged.ChargeDiameters.Add(New ExplosiveChargeDiameter(0.04, 5000))
            Add(db.Explosives, packaged)

            ' Strengths in MPa: static compressive and tensile, then dynamic (under blast loading) compressive and tensile.
            Add(db.Rocks, Rock("Granite", "Granite", 2.65, 5500, 3200, 180, 12, 360, 36, 70))
            ' The arguments follow the helper's order: density, vp, vs, the two static strengths,
            ' the two dynamic strengths, then RMR.
            Add(db.Rocks, Rock("Limestone", "Limestone", 2.6, 4800, 2700, 100, 8, 200, 24, 60))
            Add(db.Rocks, Rock("Sulphide ore", "Massive sulphide ore", 3.8, 5800, 3300, 140, 10, 280, 30, 65))

            ' Each primer's DetonationVelocity and Capwells are set after construction, and the
            ' larger booster gets two capwells.
            Add(db.Primers, New Primer("CB-150", "Cast booster 150 g", 0.09, 0.035, 0.15) With {.DetonationVelocity = 7000, .Capwells = 1})
            Add(db.Primers, New Primer("CB-400", "Cast booster 400 g", 0.12, 0.05, 0.4) With {.DetonationVelocity = 7000, .Capwells = 2})

            ' The electronic detonator gets no pyrotechnic delays, only five leg lengths, all
            ' shown in yellow.
            Dim electronic As New Detonator("EDET", "Electronic detonator", False, 20.0) With {.DelayScatter = 0.0001, .DetonatorDisplayColor = Color.Red}
            For Each leg In {10.0, 15.0, 20.0, 30.0, 40.0}
                electronic.LegLengths.Add(New DetonatorLegLength(leg, Color.Yellow))
            Next
            Add(db.Detonators, electronic)
            Dim longPeriod As New Detonator("NONEL-LP", "Non-electric long period series", True, 0.0) With {.DelayScatter = 0.05, .DetonatorDisplayColor = Color.Orange}
            ' The long-period series gets twelve delays, number n at n × 0.5, so delay 1 is 0.5
            ' and delay 12 is 6.0.
            For n = 1 To 12
                longPeriod.PyrotechnicDelays.Add(New DetonatorDelay(n, n * 0.5))
            Next
            ' Its four leg lengths share the detonator's orange display colour.
            For Each leg In {12.0, 18.0, 24.0, 30.0}
                longPeriod.LegLengths.Add(New DetonatorLegLength(leg, Color.Orange))
            Next
            Add(db.Detonators, longPeriod)

            ' The two rigs differ only in their hole diameters; every other size comes from Rig.
            Add(db.DrillRigs, Rig("LH-89", "Longhole rig, 89 mm", {89.0}))
            Add(db.DrillRigs, Rig("LH-102", "Longhole rig, 102 and 115 mm", {102.0, 115.0}))
            Return db
        End Function

        ''' <summary>
        ''' The number is taken before the item is added, so within a repository the items get 1, 2,
        ''' 3 in the order they are added. The IDs stay as given, with no "(n)" suffix from
        ''' GetUniqueName.
        ''' </summary>
        Private Sub Add(Of T As {CoreEntity, New})(repository As Data.Core.PersistableRepository(Of T), item As T)
            item.SetUniqueID(repository.NextUniqueID())
            repository.Add(item)
        End Sub

        Private Function Explosive(id As String, name As String, density As Double, energy As Double, curve As VODParameters,
                                   bulk As Boolean, waterResistant As Boolean, primerWeight As Double) As Explosive
            Return New Explosive(id, name, density, energy, curve) With {
                .IsBulkProduct = bulk, .IsWaterResistant = waterResistant, .IsPrimerRequired = True, .RequiredPrimerWeight = primerWeight}
        End Function

        ''' <summary>
        ''' UpdateCalculations runs after the With block, so it sees the dynamic strengths and RMR
        ''' as well as the constructor's values.
        ''' </summary>
        Private Function Rock(id As String, name As String, density As Double, vp As Double, vs As Double, ucs As Double, uts As Double, dcs As Double, dts As Double, rmr As Double) As Rock
            Dim r As New Rock(id, name, density, vp, vs, ucs, uts) With {.DynamicCompressiveStrength = dcs, .DynamicTensileStrength = dts, .RMR = rmr}
            Common.Core.Rock.UpdateCalculations(r)
            Return r
        End Function

        Private Function Rig(id As String, name As String, diameters As Double()) As DrillRig
            ' Every rig gets the same body, mast and wall-offset sizes and the first default
            ' rotation and dump conventions; First throws if either default list is empty.
            Dim r As New DrillRig(id, name, 1.8, 20, 1.6) With {.Width = 2.2, .Height = 3.0, .Length = 12.0, .LeftWallOffset = 0.5, .RightWallOffset = 0.5,
                                                              .MastLength = 3.5, .MastWidth = 0.4,
                                                              .RotationAngularConvention = AngularConverter.GetDefaultRotationConventions().First(),
                                                              .DumpAngularConvention = AngularConverter.GetDefaultDumpConventions().First()}
            ' Diameters are numbered from 1 in the order given, so {102, 115} gives entries 1 and
            ' 2, and both get the same 0.8.
            For i = 0 To diameters.Length - 1
                r.AvailableHoleDiameters.Add(New DrillRigHoleDiameter(i + 1, diameters(i), 0.8))
            Next
            Return r
        End Function

    End Module

End Namespace
