Imports Aegis.Licensing.Managers

''' <summary>
''' Plain-text summaries of the licence state for the about box and the log: which licence system
''' the program uses and whether the third-party locks hold their feature. It only reads the
''' licence managers; it checks, grants or changes nothing.
''' </summary>
Public NotInheritable Class LicenseHelper

    Private Sub New()
    End Sub

    ''' <summary>The licence system in use, with the machine and user it runs for.</summary>
    Public Shared ReadOnly Property LicenseInformation As String
        Get
            Dim sb As New Text.StringBuilder()
            sb.AppendFormat("License type: {0}", AegisLicenseManager.LicenseType).AppendLine()
            sb.AppendFormat("Machine: {0}", Environment.MachineName).AppendLine()
            sb.AppendFormat("User: {0}", Environment.UserName)
            Return sb.ToString()
        End Get
    End Property

    ''' <summary>Whether the SelneVia lock holds the designer feature (Nothing: no lock was made).</summary>
    Public Shared Function SelneViaLicensingInformation(licenseLock As UUBase.Licensing.Interfaces.ISelneViaLicense) As String
        If licenseLock Is Nothing Then Return "SelneVia designer licence: none"
        Return String.Format("SelneVia designer licence: {0}", If(licenseLock.IsFeatureLocked, "locked", "not locked"))
    End Function

    ''' <summary>Whether the Synelin (Datamine) lock holds the designer feature (Nothing: no lock was made).</summary>
    Public Shared Function SynelinLicensingInformation(licenseLock As UUBase.Licensing.Entities.Synelin.DmLicense) As String
        If licenseLock Is Nothing Then Return "Synelin designer licence: none"
        Return String.Format("Synelin designer licence: {0}", If(licenseLock.Locked, "locked", "not locked"))
    End Function

End Class
