Imports System.ComponentModel

Namespace Licensing.Interfaces

    ''' <summary>
    ''' A licence check that runs on a background thread. BeginRunningAsyncWorker starts it with a
    ''' period: below zero it checks once; otherwise it checks again every period milliseconds until
    ''' the licence it watches is lost or changes, or until it is cancelled. WorkerCompleted reports
    ''' the end, as RunWorkerCompleted does.
    ''' </summary>
    Public Interface IBackgroundWorker
        Event WorkerCompleted As RunWorkerCompletedEventHandler
        Sub BeginRunningAsyncWorker(period As Integer)
    End Interface

    ''' <summary>A licence of the Milarex Vulcan host, held by the host's licensing system.</summary>
    Public Interface IVulcanLicense
        ReadOnly Property ErrorMessage As String
        Sub InitializeAPI()
        Function IsSystemValid() As Boolean
        Function IsValidDesignerLicenseAvailable() As Boolean
        Function IsValidAnalyzerLicenseAvailable() As Boolean
    End Interface

    ''' <summary>A seat of a Synelin (Datamine) network licence, locked for a window and a feature.</summary>
    Public Interface IDMLicense
        ReadOnly Property Locked As Boolean
        Function Find(window_handle As IntPtr, feature As Entities.Synelin.DmLicense.AegisFeature) As Boolean
        Sub Lock(window_handle As IntPtr, feature As Entities.Synelin.DmLicense.AegisFeature)
        Sub Unlock()
    End Interface

    ''' <summary>A seat of a SelneVia network licence, locked for a feature.</summary>
    Public Interface ISelneViaLicense
        ReadOnly Property IsFeatureLocked As Boolean
        Sub Lock(feature As Entities.SelneViaLicense.AegisFeature)
    End Interface

End Namespace

Namespace Licensing.Interfaces.Dongle

    ''' <summary>What a read of the dongle found: whether it is there, its serial number and what its memory holds.</summary>
    Public Interface IKeyState
        Property IsDonglePresent As Boolean
        ReadOnly Property SerialNumber As UShort
        ''' <summary>The licence type code held by the key.</summary>
        ReadOnly Property LicenseCode As UShort
        ReadOnly Property Version As Integer
        ReadOnly Property ExpiryDate As Date?
        ReadOnly Property TrialDaysLeft As Integer
        ''' <summary>The licensed features, one bit each.</summary>
        ReadOnly Property Features As UInteger
        ''' <summary>What went wrong while the key was read.</summary>
        ReadOnly Property Exceptions As List(Of Exception)
    End Interface

    ''' <summary>A dongle's state read as an AEGIS licence.</summary>
    Public Interface IAegisKeyState
        Property IsDonglePresent As Boolean
        ReadOnly Property SerialNumber As UShort
        ReadOnly Property LicenseType As Entities.Dongle.AegisKeyState.LicenseTypeOptions
        ReadOnly Property AegisVersion As Integer
        ReadOnly Property ExpiryDate As Date?
        ReadOnly Property IsExpired As Boolean
        ReadOnly Property TrialDaysLeft As Integer
        ReadOnly Property DongleExceptions As List(Of Exception)
        ReadOnly Property HasBasicDesigner As Boolean
        ReadOnly Property HasBlockModelViewing As Boolean
        ReadOnly Property HasBlockModelEvaluation As Boolean
        ReadOnly Property HasComparison As Boolean
        ReadOnly Property HasFitFields As Boolean
        ReadOnly Property HasAdvancedIsosurface As Boolean
        ReadOnly Property HasAdvancedCosting As Boolean
        ReadOnly Property HasBreak As Boolean
        Sub DecrementTrialDays()
        Function BasicString() As String
    End Interface

    ''' <summary>A background check of the dongle (see <see cref="IBackgroundWorker"/>).</summary>
    Public Interface IKeyCheckerWorker
        Inherits IBackgroundWorker
    End Interface

End Namespace
