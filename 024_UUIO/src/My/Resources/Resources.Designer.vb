Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("UU_IO.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Aegis.
        '</summary>
        Friend ReadOnly Property AegisRingHeadings_Aegis() As String
            Get
                Return ResourceManager.GetString("AegisRingHeadings_Aegis", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to PTN.
        '</summary>
        Friend ReadOnly Property AegisRingHeadings_PTN() As String
            Get
                Return ResourceManager.GetString("AegisRingHeadings_PTN", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to XORIG.
        '</summary>
        Friend ReadOnly Property AegisRingHeadings_XORIG() As String
            Get
                Return ResourceManager.GetString("AegisRingHeadings_XORIG", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to YORIG.
        '</summary>
        Friend ReadOnly Property AegisRingHeadings_YORIG() As String
            Get
                Return ResourceManager.GetString("AegisRingHeadings_YORIG", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to ZORIG.
        '</summary>
        Friend ReadOnly Property AegisRingHeadings_ZORIG() As String
            Get
                Return ResourceManager.GetString("AegisRingHeadings_ZORIG", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Degrees clockwise of slope.
        '</summary>
        Friend ReadOnly Property ConfigDegreeClockwiseOfSlope() As String
            Get
                Return ResourceManager.GetString("ConfigDegreeClockwiseOfSlope", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to The data format of the file is not valid: no delimiter was found..
        '</summary>
        Friend ReadOnly Property CSVReannotator_ErrorInvalidDataFormat() As String
            Get
                Return ResourceManager.GetString("CSVReannotator_ErrorInvalidDataFormat", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to The format of the ring file was not recognised..
        '</summary>
        Friend ReadOnly Property CSVRingReader_Error_UnrecognizedFormat() As String
            Get
                Return ResourceManager.GetString("CSVRingReader_Error_UnrecognizedFormat", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to {0} is not a valid results file..
        '</summary>
        Friend ReadOnly Property ErrInvalidResultsFile() As String
            Get
                Return ResourceManager.GetString("ErrInvalidResultsFile", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Deswik.
        '</summary>
        Friend ReadOnly Property format_CVS_Deswik() As String
            Get
                Return ResourceManager.GetString("format_CVS_Deswik", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to A group code has no value after it..
        '</summary>
        Friend ReadOnly Property RESX_ErrGroupCode() As String
            Get
                Return ResourceManager.GetString("RESX_ErrGroupCode", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to AZIMUTH.
        '</summary>
        Friend ReadOnly Property RingListingHeadings_AZIMUTH() As String
            Get
                Return ResourceManager.GetString("RingListingHeadings_AZIMUTH", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to DIP.
        '</summary>
        Friend ReadOnly Property RingListingHeadings_DIP() As String
            Get
                Return ResourceManager.GetString("RingListingHeadings_DIP", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to The ring file "{0}" was not found..
        '</summary>
        Friend ReadOnly Property RingReader_InvalidFile() As String
            Get
                Return ResourceManager.GetString("RingReader_InvalidFile", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Datamine file, single precision.
        '</summary>
        Friend ReadOnly Property String100() As String
            Get
                Return ResourceManager.GetString("String100", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Datamine file, extended precision.
        '</summary>
        Friend ReadOnly Property String101() As String
            Get
                Return ResourceManager.GetString("String101", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Specified file was not found in "{0}"..
        '</summary>
        Friend ReadOnly Property String77() As String
            Get
                Return ResourceManager.GetString("String77", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to FileName.
        '</summary>
        Friend ReadOnly Property String78() As String
            Get
                Return ResourceManager.GetString("String78", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to DatabaseName.
        '</summary>
        Friend ReadOnly Property String79() As String
            Get
                Return ResourceManager.GetString("String79", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Description.
        '</summary>
        Friend ReadOnly Property String80() As String
            Get
                Return ResourceManager.GetString("String80", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Date.
        '</summary>
        Friend ReadOnly Property String81() As String
            Get
                Return ResourceManager.GetString("String81", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to LocCrid.
        '</summary>
        Friend ReadOnly Property String82() As String
            Get
                Return ResourceManager.GetString("String82", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Type.
        '</summary>
        Friend ReadOnly Property String83() As String
            Get
                Return ResourceManager.GetString("String83", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Computational.
        '</summary>
        Friend ReadOnly Property String84() As String
            Get
                Return ResourceManager.GetString("String84", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Vertex {0}: {1}.
        '</summary>
        Friend ReadOnly Property UUException1204() As String
            Get
                Return ResourceManager.GetString("UUException1204", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to The file format is not as expected: {0} at {1}..
        '</summary>
        Friend ReadOnly Property String_FileFormat_UnknownE1_E2() As String
            Get
                Return ResourceManager.GetString("String_FileFormat_UnknownE1_E2", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to X is already defined in the node coordinate at {0}..
        '</summary>
        Friend ReadOnly Property String_Error_XAlreadyDefinedInNodeCoord_E1_SurveyedHolesIREDESFileReader_ReadNodeCoord() As String
            Get
                Return ResourceManager.GetString("String_Error_XAlreadyDefinedInNodeCoord_E1_SurveyedHolesIREDESFileReader_ReadNodeCoord", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Y is already defined in the node coordinate at {0}..
        '</summary>
        Friend ReadOnly Property String_Error_YAlreadyDefinedInNodeCoord_E1_SurveyedHolesIREDESFileReader_ReadNodeCoord() As String
            Get
                Return ResourceManager.GetString("String_Error_YAlreadyDefinedInNodeCoord_E1_SurveyedHolesIREDESFileReader_ReadNodeCoord", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Z is already defined in the node coordinate at {0}..
        '</summary>
        Friend ReadOnly Property String_Error_ZAlreadyDefinedInNodeCoord_E1_SurveyedHolesIREDESFileReader_ReadNodeCoord() As String
            Get
                Return ResourceManager.GetString("String_Error_ZAlreadyDefinedInNodeCoord_E1_SurveyedHolesIREDESFileReader_ReadNodeCoord", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to The node coordinate at {0} is incomplete..
        '</summary>
        Friend ReadOnly Property String_Error_IncompleteNodeCoord_E1_SurveyedHolesIREDESFileReader_ReadNodeCoord() As String
            Get
                Return ResourceManager.GetString("String_Error_IncompleteNodeCoord_E1_SurveyedHolesIREDESFileReader_ReadNodeCoord", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
