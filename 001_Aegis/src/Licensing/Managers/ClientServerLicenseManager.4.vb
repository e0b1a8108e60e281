' Works out which Aegis license modules are usable or missing from two async queries on
' _licensingService: one that reports an analyzer-or-designer-only license and one that reports
' whether the analyzer is available. Each method runs both queries again on every call and keeps
' no cached result. The two missing-module methods read the class's ModulesToMaintain flags to
' decide which failed queries count as missing. One returns them as enum flags and the other as a
' LicenseModules object.
Imports calmeZo
Imports calmeZo.Licensing.Client
Imports calmeZo.Licensing.Common
Imports calmeZo.Licensing.Common.Models
Imports calmeZo.Utilities.Extensions
Imports Serilog
Imports UUBase.Licensing.Entities

Namespace Licensing.Managers
Partial Public Class ClientServerLicenseManager


    ''' <summary>
    ''' Returns Nothing when the first query is false, whatever the analyzer result. Otherwise all
    ''' five analyzer flags copy the analyzer query, and developer mode and BlockModelEvaluation
    ''' stay false. Example: first query true and analyzer false gives a license whose analyzer
    ''' flags are all false.
    ''' </summary>
    Public Async Function GetCurrentAegisLicense() As Task(Of AegisLicense)

        Dim designerLicenseOptions As New AegisLicense.DesignerOptions
        Dim developerLicenseOptions As New AegisLicense.DeveloperOptions With {.DeveloperMode = False}

        ' Both queries are awaited one after the other before the branch, so the analyzer query
        ' runs even when the result will be Nothing.
        Dim hasValidDesignerLicense = Await _licensingService.HasAnalyzerOrDesignerOnlyLicenseAsync()

        Dim hasValidAnalyzerLicense = Await _licensingService.IsAnalyzerAvailableAsync()

        If hasValidDesignerLicense Then

            Dim analyzerLicenseOptions = New AegisLicense.AnalyzerOptions

            analyzerLicenseOptions.AdvancedCosting = hasValidAnalyzerLicense
            analyzerLicenseOptions.Break = hasValidAnalyzerLicense
            analyzerLicenseOptions.AdvancedIsosurface = hasValidAnalyzerLicense
            analyzerLicenseOptions.Comparisons = hasValidAnalyzerLicense
            analyzerLicenseOptions.Fields = hasValidAnalyzerLicense

            ' Inside this branch hasValidDesignerLicense is True, so these two designer flags
            ' always end up True.
            designerLicenseOptions.Basic = hasValidDesignerLicense
            designerLicenseOptions.BlockModelView = hasValidDesignerLicense
            designerLicenseOptions.BlockModelEvaluation = False


            Return New AegisLicense With {.CurrentDeveloperLicense = developerLicenseOptions, .CurrentAnalyzerLicense = analyzerLicenseOptions, .CurrentDesignerLicense = designerLicenseOptions}

        Else
            Return Nothing
        End If



    End Function
    ''' <summary>
    ''' Returns the service result unchanged and only adds debug logging around it.
    ''' </summary>
    Public Async Function HasValidDesignerLicense() As Task(Of Boolean)

        Log.Debug("Licensing: HasValidDesignerLicense debugger attached or not EXE, returing true")
        Dim activated As Boolean = Await _licensingService.HasAnalyzerOrDesignerOnlyLicenseAsync()
        Log.Debug("Licensing: HasValidDesignerLicense Returning {activated}", activated)
        Return activated

    End Function
    ''' <summary>
    ''' Example: with ModulesToMaintain set to Designer Or Analyzer and both queries false, the
    ''' result is Designer Or Analyzer.
    ''' </summary>
    Public Async Function GetMissingOrExpiredModules() As Task(Of LicensingEnums.AegisLicenseModules)

        Dim missingModule As LicensingEnums.AegisLicenseModules = LicensingEnums.AegisLicenseModules.None

        Dim isDesignerModuleValid = Await _licensingService.HasAnalyzerOrDesignerOnlyLicenseAsync()
        Dim isAnalyzerModuleValid = Await _licensingService.IsAnalyzerAvailableAsync()

        ' Both service queries have already run before this early return.
        If ModulesToMaintain = LicensingEnums.AegisLicenseModules.None Then
            Return missingModule
        Else


            If Not isDesignerModuleValid AndAlso ModulesToMaintain.HasFlag(LicensingEnums.AegisLicenseModules.Designer) Then
                ' A plain assignment works here because missingModule is still None, and the
                ' analyzer step ORs its bit onto it.
                missingModule = LicensingEnums.AegisLicenseModules.Designer
            End If


            If Not isAnalyzerModuleValid AndAlso ModulesToMaintain.HasFlag(LicensingEnums.AegisLicenseModules.Analyzer) Then
                missingModule = missingModule Or LicensingEnums.AegisLicenseModules.Analyzer
            End If

            Return missingModule
        End If

    End Function
    ''' <summary>
    ''' Applies the same checks as GetMissingOrExpiredModules but reports each missing module by
    ''' setting the matching property on a LicenseModules object.
    ''' </summary>
    Public Async Function GetMissingOrExpiredServerModules() As Task(Of LicenseModules)

        Dim isDesignerModuleValid = Await _licensingService.HasAnalyzerOrDesignerOnlyLicenseAsync()
        Dim isAnalyzerModuleValid = Await _licensingService.IsAnalyzerAvailableAsync()


        ' Properties stay at their defaults for modules that are valid or not listed in
        ' ModulesToMaintain.
        Dim lm = New LicenseModules

        If ModulesToMaintain.HasFlag(LicensingEnums.AegisLicenseModules.Designer) AndAlso Not isDesignerModuleValid Then
            lm.DesignerModule = calmeZo.Licensing.Common.Extensions.DesignerModule.DesignerModule
        End If

        If ModulesToMaintain.HasFlag(LicensingEnums.AegisLicenseModules.Analyzer) AndAlso Not isAnalyzerModuleValid Then
            lm.AnalyzerModule = calmeZo.Licensing.Common.Extensions.AnalyzerModule.AnalyzerModule
        End If

        Return lm

    End Function

End Class
End Namespace
