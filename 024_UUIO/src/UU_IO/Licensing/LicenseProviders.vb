Namespace UU_IO
    ''' <summary>
    ''' The licence providers that the part's classes name; they were not among the sources. They
    ''' are the part's own provider, a.bn, under the names its callers give.
    ''' </summary>
    Friend Class ComponentLicenseProvider
        Inherits Global.a.bn
    End Class

    Friend Class EntitiesLicenseProvider
        Inherits Global.a.bn
    End Class

    Friend Class WriterLicenseProvider
        Inherits Global.a.bn
    End Class

    Friend Class FreeLicenseProvider
        Inherits Global.a.bn
    End Class

    Friend Class AegisLicenseProvider
        Inherits Global.a.bn
    End Class
End Namespace

Namespace UU_IO.Core
    Friend Class ProductLicenseProvider
        Inherits Global.a.bn
    End Class
End Namespace

Namespace calmeZo.Aegis.Base
    Friend Class UberbaseProvider
        Inherits Global.a.bn
    End Class
End Namespace
