Namespace My.Resources

    ' Values that the database window's designers read from resources the program's resource
    ' files do not hold, in their plainest form.

    ''' <summary>The default text of a comments box: an empty rich-text document.</summary>
    Friend Module My_Project_Resources
        Friend ReadOnly Property CSharpRichTextbox_DefaultText As String = "{\rtf1\ansi }"
    End Module

    ''' <summary>The value the detonator form's electronic-delay check box holds when checked.</summary>
    Friend Module DetonatorForm3_Data
        Friend ReadOnly Property eletronic_delay As String = "Y"
    End Module

    ''' <summary>What a drill rig's grids show for a value that is not set.</summary>
    Friend Module DrillResources
        Friend ReadOnly Property Not_Defined As String = "Not Defined"
    End Module

    ''' <summary>The tooltips of the rock form's push buttons.</summary>
    Friend Module ImageResources
        Friend ReadOnly Property rock_masss_density_script3 As String = "Rock mass density"
        Friend ReadOnly Property geology_jrc_table_ex1 As String = "Joint roughness coefficient (JRC)"
        Friend ReadOnly Property rock_mass_rock_quality_designation_script1 As String = "Rock quality designation (RQD)"
        Friend ReadOnly Property rock_mass_classification_script2 As String = "Rock mass rating (RMR)"
    End Module

End Namespace
