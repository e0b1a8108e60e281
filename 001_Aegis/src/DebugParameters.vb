''' <summary>
''' The program's switches for calculations under trial. The detonation pattern calculator works
''' its figures out (VOD, pressures, energies at the design, critical and ideal diameters) only
''' while UseO2CalcVodMppCorrections is on; it is on unless a tester turns it off.
''' </summary>
Public NotInheritable Class DebugParameters

    Private Sub New()
    End Sub

    Public Shared Property UseO2CalcVodMppCorrections As Boolean = True

End Class
