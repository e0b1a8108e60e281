Imports System.IO
Imports System.Text
Imports UUBase.Common.Core

''' <summary>
''' The reflection calculator's bulk export (Ctrl+Shift+L): every rock and explosive its pickers offer, with the
''' properties the reflection is calculated from, the scaling and attenuation slope in use, and the current
''' calculation's report, to a CSV file the user picks.
''' </summary>
Public Module BreakBulkExport

    Public Sub BulkCSVSave(rocks As IEnumerable(Of Rock), explosives As IEnumerable(Of Explosive), isWeightScaled As Boolean, attenuationSlope As Double, report As Func(Of Char, StringBuilder))
        Using dialog As New SaveFileDialog() With {.Filter = "CSV (*.csv)|*.csv", .OverwritePrompt = True}
            If dialog.ShowDialog() <> DialogResult.OK Then Return
            Dim sb As New StringBuilder()
            sb.AppendLine(String.Join(";", "Scaling", If(isWeightScaled, "Charge weight", "Charge energy"), "Attenuation slope", attenuationSlope))
            sb.AppendLine(String.Join(";", "Rock", "Density", "P-wave velocity", "S-wave velocity", "Static compressive strength", "Static tensile strength", "Dynamic compressive strength", "Dynamic tensile strength"))
            For Each rock In rocks.Where(Function(r) r IsNot Nothing)
                sb.AppendLine(String.Join(";", rock.Name, rock.Density, rock.PWaveVelocity, rock.SWaveVelocity, rock.StaticCompressiveStrength, rock.StaticTensileStrength, rock.DynamicCompressiveStrength, rock.DynamicTensileStrength))
            Next
            sb.AppendLine(String.Join(";", "Explosive", "Density", "Thermochemical energy", "Critical diameter"))
            For Each explosive In explosives.Where(Function(x) x IsNot Nothing)
                sb.AppendLine(String.Join(";", explosive.Name, explosive.Density, explosive.ThermoChemicalEnergy, explosive.CriticalDiameter))
            Next
            sb.Append(report(";"c))
            File.WriteAllText(dialog.FileName, sb.ToString())
        End Using
    End Sub

End Module
