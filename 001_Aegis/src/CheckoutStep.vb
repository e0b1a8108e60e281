' Lets the user pick which licensed modules to check out and keeps that choice in step with the
' shared client-server license manager. Assigning a new GlobalSettings fills cbo_checkout from the
' manager's current ModulesToMaintain. CheckoutLicenses writes the selection back and raises
' LicenseCheckoutRequested so a handler can run the checkout.
Imports System.ComponentModel
Imports Aegis.Licensing
Imports Aegis.Licensing.LicensingEnums
Imports Aegis.Licensing.Managers
Imports calmeZo.Licensing.Api
Imports calmeZo.Utilities.Logging
Imports Serilog

Public Class CheckoutStep

#Region " Logging "
    Private Shared _logger As ILogger
    ''' <summary>
    ''' The logger is created on first use and then cached for all instances.
    ''' </summary>
    Private Shared ReadOnly Property Logger As ILogger
        Get
            If (_logger Is Nothing) Then
                _logger = LogManager.GetLogger(Of CheckoutStep)()
            End If
            Return _logger
        End Get
    End Property
#End Region

#Region " Events "
    Public Event LicenseCheckoutRequested As EventHandler(Of EventArgs)
    Public Event LicenseCheckoutCompleted()
    Public Event SetupCheckoutLicensesRequested As EventHandler(Of EventArgs)
#End Region

#Region " Properties "
    Private _lessModules As calmeZo.Licensing.Common.Models.LicenseModules
    Private _globalSettings As GlobalSettings
    Public Property GlobalSettings() As GlobalSettings
        Get
            Return _globalSettings
        End Get
        Set(ByVal value As GlobalSettings)
            ' This is a reference comparison, so assigning the same instance again does not
            ' re-read the manager or reset the user's selection.
            If Not _globalSettings Is value Then
                _globalSettings = value
                InitializeCheckoutSection()
            End If
        End Set
    End Property
#End Region

#Region " Support methods "
    Public Sub CheckoutLicenses()
        Logger.Debug("User login")
        Dim module1 As Modules = CType(cbo_checkout.SelectedEnumValue, Modules)
        ' For example, DesignerAndAnalyzer becomes Designer Or Analyzer, and any other value
        ' becomes Designer alone.
        AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain = If(module1 = Modules.DesignerAndAnalyzer, AegisLicenseModules.Designer Or AegisLicenseModules.Analyzer, AegisLicenseModules.Designer)
        ' The manager is updated before the event is raised, so handlers see the new modules.
        RaiseEvent LicenseCheckoutRequested(Me, New EventArgs())
    End Sub

    Private Sub InitializeCheckoutSection()
        Dim modulesToMaintain As AegisLicenseModules = AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain
        Dim selectedModule As Modules
        ' The Analyzer flag alone decides the choice, so Designer Or Analyzer round-trips to
        ' DesignerAndAnalyzer.
        If modulesToMaintain.HasFlag(AegisLicenseModules.Analyzer) Then
            selectedModule = Modules.DesignerAndAnalyzer
        Else
            selectedModule = Modules.Designer
        End If
        cbo_checkout.Initialize(GetType(Modules), selectedModule, 0)
    End Sub

#End Region

    Public Enum Modules
        <LocalizableDescription("str_Designer")> Designer
        <LocalizableDescription("str_Designer_and_Analyzer")> DesignerAndAnalyzer
    End Enum
End Class
