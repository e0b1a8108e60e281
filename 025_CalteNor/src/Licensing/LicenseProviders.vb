' The licence providers that the part's classes name; they were not among the sources. They are the
' part's own provider, a.ca, under the names and in the namespaces its callers give.

Friend Class AegisControlLicenseProviderEx : Inherits Global.a.ca : End Class
''' <summary>
''' Each line declares an empty class, so a caller gets whatever licence the GetLicense of a.ca
''' returns, unchanged; Friend keeps these names inside this assembly.
''' </summary>
Friend Class AltLicenseProvider : Inherits Global.a.ca : End Class
Friend Class AlternateLicenseProvider : Inherits Global.a.ca : End Class
Friend Class AutoCADLicenser : Inherits Global.a.ca : End Class
Friend Class calmeZoLicenseProvider : Inherits Global.a.ca : End Class
Friend Class ComponentLicenseProvider : Inherits Global.a.ca : End Class
Friend Class ControlLicenseProvider : Inherits Global.a.ca : End Class
Friend Class ControlLicenser : Inherits Global.a.ca : End Class
Friend Class CustomLicenseProvider : Inherits Global.a.ca : End Class
Friend Class DebuggingProtection_Provider : Inherits Global.a.ca : End Class
Friend Class DockingLicenseProvider : Inherits Global.a.ca : End Class
Friend Class LicenseProviderExt : Inherits Global.a.ca : End Class
Friend Class Licenser : Inherits Global.a.ca : End Class
Friend Class LocalizedLicenseProvider : Inherits Global.a.ca : End Class
Friend Class MyLicenseProvider : Inherits Global.a.ca : End Class
Friend Class ProductLicenseProvider : Inherits Global.a.ca : End Class
Friend Class UnitNumericDisplayTextboxLicenseProvider : Inherits Global.a.ca : End Class
Friend Class VisualLicenseProvider : Inherits Global.a.ca : End Class

Namespace Licensing
    ''' <summary>
    ''' These share names with classes declared outside any namespace block, such as
    ''' ComponentLicenseProvider above, yet they are separate types; code inside the Licensing
    ''' namespace finds this one first.
    ''' </summary>
    Friend Class ComponentLicenseProvider : Inherits Global.a.ca : End Class
    Friend Class SoftwareLicenseProvider : Inherits Global.a.ca : End Class
End Namespace

Namespace My.Licensing
    Friend Class CustomLicenseProvider : Inherits Global.a.ca : End Class
End Namespace

Namespace LanvoRix
    ''' <summary>
    ''' Global makes a.ca resolve from the outermost namespace, so a namespace or type named a
    ''' nested under this one cannot capture the reference.
    ''' </summary>
    Friend Class LicenseProviderExipre : Inherits Global.a.ca : End Class
End Namespace

Namespace Common.Classes
    Friend Class VisualLicenseProvider : Inherits Global.a.ca : End Class
End Namespace
