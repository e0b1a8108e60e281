Namespace My.Resources

    Partial Public Class UI_Strings

        Public Shared ReadOnly Property str_RequiredLicenseCouldNotBeFound() As String
            Get
                Return ResourceManager.GetString("8CE6D383BFB1BD189F0548296D71656A977317181D67875EC2B3EC3641285719E755E1521BC09DF" &
                        "6CF0F35EA47867EAA5A87984341195CBE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RequiredLicenseCouldNotBeFoundThisOptionHasBeenDisabled() As String
            Get
                Return ResourceManager.GetString("8CE6D383BFB1BD189F0548296D71656ADA0A659B703B01EE4AC4A62BDDA5EE01D06D79B813FF90A" &
                        "0CD658DD8F0DCB91BFC8CB5FEA22A916F4B01A5373E111DF55DC608B519038", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reset_Original_Marker() As String
            Get
                Return ResourceManager.GetString("1A2B8CEAD9F0D628F6AB32E9A93F960585B5413E04B7A071E37B7E62673B30D2506AC9BD2EE914B8" &
                        "7817F23FA727E790429BB34061", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reset_Settings_to_Default() As String
            Get
                Return ResourceManager.GetString("1A2B8CEAD9F0D628F6AB32E9A93F960574097038F40BC3CC24D996693A05EE8B506AC9BD2EE914B8" &
                        "7817F23FA727E790429BB34061", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reset_the_current_settings_to_default() As String
            Get
                Return ResourceManager.GetString("7452A8D93D559765F3BF6F819B9408FCCCF1BAB05409AFBDBBEECD654145C94A88C27ED9D51FB30C" &
                        "BA801B1D013037371D1615FC8E8D0D8ACC77A7CA1902E3D65DC008895B30DFAEA41EE594206C902" &
                        "17", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reset_User_Settings() As String
            Get
                Return ResourceManager.GetString("1A2B8CEAD9F0D628F6AB32E9A93F96058D7EC290879E2A126C7C03AC1BA690E62D279D82E3C4C4F6" &
                        "C4D340BEB19A877527EADF5455", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reset_Zoom() As String
            Get
                Return ResourceManager.GetString("1A2B8CEAD9F0D628F6AB32E9A93F96058A3AA9F38E72DF59B47AC221D4A7651D395EFCDFC8B4472A" &
                        "64F35B8DCC861FEA73596651BECC", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Resolution() As String
            Get
                Return ResourceManager.GetString("3D013A3CF62E2BC6BC4E47DF01B716E44FE3ED06318FEECD67C5186F409F1776", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Resolution1() As String
            Get
                Return ResourceManager.GetString("D1B5B1FFCFFB40E4ACA350D31473050F57F2F29B38E331D08476EF9AC12DE1C7C07E42B7A396FD5" &
                        "2B29D46CA4AB98B2716C31F11D18", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Resolution2() As String
            Get
                Return ResourceManager.GetString("170576A93EC039106193CA67C20ABE19173BB1A47AEBA166E1488CBAE936708A8B29B0EFEF436D2C" &
                        "3358D140C88E80150FA00188792C", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Resolution3() As String
            Get
                Return ResourceManager.GetString("844383F1CABAF6E2A2A1FCE9D18AFD47B747773CA61D30DCA3F6A8ACAC6DE2D02CF3C6D831893F4C" &
                        "ACF36A6FA341C22A9D3445D40E89", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Restarting() As String
            Get
                Return ResourceManager.GetString("5D8EA0143C09D3E2002DBB14E979C8762EB76B085DD2E2B352220AE27E7A7597F545DA207E837856" &
                        "8A0AF715D5B3D873DCC4ACB793D0B036D39298EF62B40CB4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Restarting1() As String
            Get
                Return ResourceManager.GetString("4641AE0BCCA5DD33DD5B5AE20AF649A2A0090233A9C62907C1D6C4AB8FF20B5A", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Restoration_Complete() As String
            Get
                Return ResourceManager.GetString("FB7C6C7BECA7EE922C6113A2082589F2CC20D3EC394351C27A1400093A892843DFB0C3B15402E58E" &
                        "C5C4D1F8E563B508B582DA7D7C346D", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Restore_Settings() As String
            Get
                Return ResourceManager.GetString("A1DC6D9CDC854E7BFE5FBFACBB20AA3AEEE6EC7A7D4CCBEC61B856F0E58187CE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Restore_the_settings_from_saved() As String
            Get
                Return ResourceManager.GetString("6B952100E4CA9E15890551E21CBF76B6C4032767A4E8CBC717566C6678DE1A1F0A3B67FB3BA0A95B" &
                        "D6458DB48D554F52C9273D984374", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Restore_User_Settings() As String
            Get
                Return ResourceManager.GetString("9C9709327B3C51C1966D015689DA701EA2C25E851B502D524D3E8CF40EEDD1DB", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Restoring_Automatic_Drill_Region() As String
            Get
                Return ResourceManager.GetString("DCE42EF9F973A74F4A34ABB8CB9168772EAB761AE25A8B232BD13AE95446BFD2FD6B669C3E4867BB" &
                        "52E7DE8C356F424AEC71C8D29A98AD77EAF7415AF65B72C9", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Result() As String
            Get
                Return ResourceManager.GetString("282E86E605FE70979C4540A485C239F351E98F45C82DC6F31046AFC2CC1ACC08", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Retrieve_Analyzer_License() As String
            Get
                Return ResourceManager.GetString("51A2B75F3BCC26D7FAFD8F20FF3707B0B2874D49F2F0AB1110A87E135B973C60EAD1BE40BC4590B9" &
                        "C8B6C48C10405AC62B", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Retrieve0Analyzer() As String
            Get
                Return ResourceManager.GetString("A1DC6D9CDC854E7BFE5FBFACBB20AA3A8E1A6BB229043A60293476F31594B8770A868A1459028786", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Retrieving_version_information() As String
            Get
                Return ResourceManager.GetString("28EC19B214C18A8E4FB3D02CB137CE459301101EFC67F4AE2B11DB250276315A898563C71495E29F" &
                        "23A9AB06AB0297", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Retry() As String
            Get
                Return ResourceManager.GetString("2e8d999e8f71d8d0eefb156cf9b17f85", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Return_to_the_database_to_update_the() As String
            Get
                Return ResourceManager.GetString("18FC390SYNOLOR9A63FAFE15E115CD339B4B3AAB0E2DCDB7C5FC9B0E339ED6F40B9F975713A488B7F94F" &
                        "C035515C9E976A121505EAC24674BEED51389D606C69BC03855114C2DB601D8DFFA6B8C0090065DC" &
                        "91B66A0F766A9FBCF5EB8CFF078D9353D11C459D", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Return_to_the_database_to_update_the1() As String
            Get
                Return ResourceManager.GetString("18FC390SYNOLOR9A63FAFE15E115CD339B4B3AAB0E2DCDB7C5FC9B0E339ED6F40B9F975713A488B7F94F" &
                        "C035515C9E976A121505EAC24674BEED51389D606C69BC03855114C2DB601D8DFFA6B8C0090065DC" &
                        "91B667D2BACE0703D73BA3F69E0D5AE4DD9A98D8DC3C8A3D370E53CB99772731C5F3D8037AFE0199" &
                        "DC1E8CA82DA60BDAC32D35043F9245B3E0DF151515C0FAA7EAA5760C6EFA3C5E", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reverse() As String
            Get
                Return ResourceManager.GetString("0A663F217B7B39CA5FDC86B81840274E5D5B4A9CD38E03FC6A2C640CA6C933E5068654D3B1A8950" &
                        "1120F3C00EDA2DC8", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Reverse_Sequence() As String
            Get
                Return ResourceManager.GetString("0A663F217B7B39CAEBA41E450701F6D69C8CDC3736E254CEC7FB487A323C6346FE93A9EF16DB84AC" &
                        "E0DEC72482CCD3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_RGB() As String
            Get
                Return ResourceManager.GetString("70CFBF62F44806FC3483257A92F60DB5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ribbon_Renderer() As String
            Get
                Return ResourceManager.GetString("A1DC6D9CDC854E7BFE5FBFACBB20AA3AA1E34C5DA53FF5C63AB049CE843AF63C73AB92C8216C425E" &
                        "7B812B3AE888D1BC", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ribbon_Style() As String
            Get
                Return ResourceManager.GetString("A1DC6D9CDC854E7BFE5FBFACBB20AA3AA6CF67025495A251D19F7842A902ABB6", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Rich_Text() As String
            Get
                Return ResourceManager.GetString("318AC992852B7B58EF07888111F127FCCE94144C4B70C8C2605B1EBF3EA6EACC", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right() As String
            Get
                Return ResourceManager.GetString("CAB90A55F8D5ED1FFA62CD961A1599FBCAB90A55F8D5ED1F", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Blast_Host_Rock_Tonnage() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955370B7E23E73E43ECCA66D29E52B07AA3A873F365F6E8A37B" &
                        "291EC8BB1F52E282344BF0E3BC7EECAAEDF5DFA497794B2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Blast_Host_Rock_Volume() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B095505A323F7D996C71713463AB56523321ED63B573E30488841", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Blast_IDs() As String
            Get
                Return ResourceManager.GetString("1BCBBB175C68298BAE922379269AE7D82CEBAFD509E7A5C7EA01FC4D2E5C6C82E9E9D82618DC3245" &
                        "54256175085799E8B357263048", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Blast_Ore_Tonnage() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955CF57CD32018D14C8DE122EDE052847A6A873F365F6E8A37B" &
                        "291EC8BB1F52E282344BF0E3BC7EECAAEDF5DFA497794B2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Blast_Ore_Volume() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955CF57CD32018D14C83F3A49982D1AFFA1ED63B573E30488841", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Blast_Total_Tonnage() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B095589A6C635C47F87C604E5BC6F8CB13CC1873F365F6E8A37B" &
                        "291EC8BB1F52E282344BF0E3BC7EECAAEDF5DFA497794B2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Blast_Total_Volume() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B095589A6C635C47F87C61110664308BEC0BFED63B573E30488841", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Blasts_Must_Contain_at_Least_One() As String
            Get
                Return ResourceManager.GetString("1BCBBB175C68298BAE922379269AE7D80FA86738333D129990F0FC00F3F9AAAA2CB2C0CCF99A1" &
                        "2B22506E87F50D145DC147AED008DCF58759746B51D2021FD0B4E7F0DFF50E38078DA68D04D6706F" &
                        "EDE2E1990FAA539C1FC1803FC5859D3F22B739373B58", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Break_Meshes() As String
            Get
                Return ResourceManager.GetString("87CCF2FA01F80CCD3AC006CB20B0F7B463594D46E0D44C7FC4B4194FA4C84A8C", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_center() As String
            Get
                Return ResourceManager.GetString("A1DC6D9CDC854E7BFE5FBFACBB20AA3A0F05BCBB8F0F37F3E9DEBBC5F6CF5B72", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Left() As String
            Get
                Return ResourceManager.GetString("CAB90A55F8D5ED1FCAB90A55F8D5ED1F", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Left_Host() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955CAB90A55F8D5ED1F", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Left_Host_Rock_Tonnage() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955CAB90A55F8D5ED1FCC5AB365A2A7FA7C688CE3E878226D2C" &
                        "0B743C7C6C4E928EE88E33BB87FC8C9F61DA994EED1DB0C100", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Left_Host_Voxel_Count() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955CAB90A55F8D5ED1FDC80422D8D45164750C969560BC7D322", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Left_Ore() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955CAB90A55F8D5ED1F", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Left_Ore_Tonnage() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955CAB90A55F8D5ED1FCC5AB365A2A7FA7C688CE3E878226D2C" &
                        "0B743C7C6C4E928EE88E33BB87FC8C9F61DA994EED1DB0C100", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Left_Ore_Voxel_Count() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955CAB90A55F8D5ED1FDC80422D8D45164750C969560BC7D322", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Left_Tonnage() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955CCD11E59B966908288D6FD1F4FFDACBEA02498A77DE3009F" &
                        "6988548D6384B", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Left_Volume() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955DC80422D8D45164750C969560BC7D322", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Left_Volume_of_Host_Rock() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955DC80422D8D45164750C969560BC7D322F8514D230EC90EFA" &
                        "0CB379D68718004B8CC40CED6DC84AB4FC08EE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Left_Volume_of_Ore() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955DC80422D8D45164750C969560BC7D322FA3A534D3C1B7CC6" &
                        "BAF574D97CF893", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Left_Voxel_Count() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955DC80422D8D45164750C969560BC7D322DC80422D8D451647", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Minus_Left_Host_Rock_Tonnage() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B09557B7BE4F8985486813D1C52CC3A4EBAEE884EA5465AFBACF8A4AD28C27CDB31B59A34C1D370C9DD59DCCCE9B4054D396", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Minus_Left_Host_Rock_Voxel_Count() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B09557B7BE4F8985486810D8282744C96658D884EA5465AFBACF80" &
                        "C2150D79E474CE5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Minus_Left_Host_Volume() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B09557B7BE4F8985486810D8282744C96658D", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Minus_Left_Ore_Tonnage() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B09557B7BE4F8985486813D1C52CC3A4EBAEECC5AB365A2A7FA7C" &
                        "688CE3E878226D2C0B743C7C6C4E928EE88E33BB87FC8C9F61DA994EED1DB0C100", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Minus_Left_Ore_Volume() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B09557B7BE4F8985486810D8282744C96658DDC80422D8D4516475" &
                        "0C969560BC7D322", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Minus_Left_Ore_Voxel_Count() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B09557B7BE4F8985486810D8282744C96658DDC80422D8D4516475" &
                        "0C969560BC7D322DC80422D8D451647", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Minus_Left_Tonnage() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B09557B7BE4F8985486812D528562745DD0AFA02498A77DE3009F6" &
                        "988548D6384B", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Minus_Left_Volume() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B09557B7BE4F8985486810D8282744C96658DDC80422D8D451647", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Minus_Left_Voxel_Count() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B09557B7BE4F8985486810D8282744C96658DDC80422D8D4516475" &
                        "0C969560BC7D322DC80422D8D451647", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_of_hole() As String
            Get
                Return ResourceManager.GetString("A1DC6D9CDC854E7BFE5FBFACBB20AA3AC1197718A2C3CC98A16F770E9945E278", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Scenario_ID() As String
            Get
                Return ResourceManager.GetString("0FB5776A64B8FBB6B8EDC5A8AC8B0955FF055A53A3645A986474C8359B05DD94", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right_Side() As String
            Get
                Return ResourceManager.GetString("A1DC6D9CDC854E7BFE5FBFACBB20AA3AC622DC9855A51A5A781E821494995AB8", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Right1() As String
            Get
                Return ResourceManager.GetString("28D63BE1C7EE4BD431233C2FD7FF9CC55FC6CA04A22705CBC2AC72B5C124AF3E", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_All_Costs() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F20269265485489DC347BC3FF0259A7838CC1687E589D17489", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Azimuth() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F26276F246E84B58AFDA6C016050890AE77AC8DBFFE46AA7" &
                        "A3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_ring_cannot_be_displayed_because_no() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F234265256EA99BC10BCCDFCB58DC0D75042DB7BBAC6073E4D" &
                        "C0E532403D25FA15EE22EB462E23F84DBEBF06B300ABEEF5C957D1B67E86D8AD5873A5DBCF9892E0" &
                        "E6E8E046001911F349197FDC012BFA81AD804E2C9FCED8D0EEEB2D43D1DA3DB951", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Costs() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F2E6F2A5B1AFA73B4D092E702CF2A2D8D8", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Costs_Ringset() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F20D3E7F3BDB9B1972A219A63B317BB0213C231138CCFD0B49", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Costs_Scenario() As String
            Get
                Return ResourceManager.GetString("52E93C4AFA069D1CEF279D4E326F741F67E147EC48F072406922D1EE20B59BDAEC9E0EF3AC5B937B" &
                        "96BCB02F48492080", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Count() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F298435320249D1878DF40FD110B3F4DA3", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Data() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F23CBAF5469A597ACD7D6908CB54108755", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Dump() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F26092636253A6F576D68D0C41E8469B9E", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Failed_Maximum_hole_length_is() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F2DC0F5B54B01EAE132FDB20A83AF24E217527E82FA8705385" &
                        "9CC5351A32B66E9A71A87F3D64604123340A672EB10549DE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Failed_No_holes_could_be() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F21C7295FECE25945E08BC11FFC0A64F1F3635FEF3FF2CEE3C" &
                        "0859283F1BF64A0F1602CFDEE7CAC4A4D2BA8308812B9A7441339A8714069AC9291092A9364A670D" &
                        "D8C2C91A6A6D2F4D269A89494781937A886508BE1539A0859F2CD681EFD8EFFE8A1CBD71EC9BB972" &
                        "B552C042BE0B705252A64B96B8B0E7F3BC383A76F462052F9FCAABFDDCC58C0BF6C407068DCDAB6E" &
                        "7C95FE03428473B9AD0D4CCE7461920BC4B88739F4DBC9678A0B90A7D051D51003905A56DFEC55D0" &
                        "B2C55C2FBA2EFFE5DBE7FB271A907F8F87934F0394BECD5A63ABCFB1A374BC4708A", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_generation_complete() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F2B3935C07E2F2D8AC25B54AB5283674BF28FF4ED08B9B7E695" &
                        "E2F230386FAF3F", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_generation_complete_amount_rings() As String
            Get
                Return ResourceManager.GetString("8FEC2204ADE22804DBF892BB06B12E72", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_generation_complete_rings() As String
            Get
                Return ResourceManager.GetString("2BF95121E5DDD3B7B3DAD00B572C52EC6D751F8E6F2DCF6FA8BA0DAA5D896F7C", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Hole_Costs() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F241D93AF8F89354C430939FBFCA9174D4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Id() As String
            Get
                Return ResourceManager.GetString("95411B831049B137975F4DB447EF278B", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_is_locked_due_to_being_associated() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F2B8838F2B34FDE52FDE3432A19790AD8C85BE7B6BAFE4F18" &
                        "11E0BF818771CB1B8ADC753826F57BEA59F774A6FED7038CFB1C9AD362FBD23095B7AFAB19D57B0F" &
                        "BBBECE22B59A318FD31F18AD289F38E5A1FA26F517E6F2753A27B8345A490D98C", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_is_locked_due_to_being_associated1() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F2B8838F2B34FDE52FDE3432A19790AD8C85BE7B6BAFE4F18" &
                        "11E0BF818771CB1B8ADC753826F57BEA59F774A6FED7038CFB1C9AD362FBD2309ADD17DE48353DE5" &
                        "57191D0D417A6A9E", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_is_locked_due_to_being_associated2() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F2B8838F2B34FDE52FDE3432A19790AD8C85BE7B6BAFE4F18" &
                        "11E0BF818771CB1B8ADC753826F57BEA59F774A6FED7038CFB1C9AD362FBD2309ADD17DE48353DE5" &
                        "57191D0D417A6A9ED9510AD9CE2E0A7650D4A5EC757171B28FFD12B226F473D880D54429A96DB35B" &
                        "D2", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_is_locked_due_to_being_associated3() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F2B8838F2B34FDE52FDE3432A19790AD8C85BE7B6BAFE4F18" &
                        "11E0BF818771CB1B8ADC753826F57BEA59F774A6FED7038CFB1C9AD362FBD2309ADD17DE48353DE5" &
                        "57191D0D417A6A9ED9510AD9CE2E0A7650D4A5EC757171B28FFD12B226F473D880D54429A96DB35B" &
                        "D2DF735ED3B71D214639089C8D6B45C80209EC39DC9C719BD54B18C8691F6E8ABB", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Line_Style() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F2273839452A1FE2B3EAF7F06DA9119DDE6F4D4D8BE8297338", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Loading_Parameters() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F29BF4429568F4D6C53FF15C12CE178622C14D8624BBC8EBD0" &
                        "DE99531EC8BE18B", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Locked() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F20B3D4AAB2328EBED3DB13A54A1988F4B", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Marker_Line_Color() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F29B989EB382A101FE314B512A86A2C91E8D305C4B13A245EC", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Marker_Line_Style() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F29B989EB382A101FE2737588E31C9764155D0FE76EEEC1CEF", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Marker_Line_Width() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F29B989EB382A101FE2E242221D4A00B2DAE8CF746C8777ECD", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Markers() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F2645AE9C46A7C73027753E863DE921509", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Name_Header_Font() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F216C38C89C60277F797E152DFE69059C369E49E71052D3AE1" &
                        "75", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_number_added() As String
            Get
                Return ResourceManager.GetString("597BCB8E40958A84C6CFA09A6CB29897C1583E9BACCE3771FAE22D2DA251DDB9C46C8AA12F279FD779" &
                        "0A7736EB6525", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Outlines() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F231CB16750AC7825727482D8797C256D5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Points() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F23139BDB1097A51348A0A5CA7D3108965", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Product_Costs() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F26D926C3B3A8FC8584C88F9FA6053B3572D0B42A8EB9D26A7", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Properties() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F204C7486B3A19FA85EBCD2B71B690C0AC", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Properties_Table() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F204C7486B3A19FA856523E807F85892A4", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Report() As String
            Get
                Return ResourceManager.GetString("0C957EABEE06F9B2632ADC9AED5AA4321A02B16FB71621A977EB7DE59155C823", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Section_View() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F21C868B0E1B74998EBA8E7C230C902698", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Set() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F227804EA9350FFC4587366AB8EC3EC308", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Set_Cannot_be_Unlocked() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F219773E385A846363BCD8FC084B7D5198CC1687E589D17489", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Set_Count() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F227804EA9350FFC456BC1A18D3EC84EFEA90D808152BCB8B8", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_set_is_associated_with_blast() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F227804EA9350FFC451CFCE7B9E7B65DA027D40C5F847533C5" &
                        "16B0EFFD2F9D28C286E533EB6DD1DCFB5E5427DAF0BDA1D3309E7A641A314F281947DD61F027CA22" &
                        "1C3DBD9A0A4E7EDE77", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Set_Locked() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F227804EA9350FFC45EF82EDCE4AD6EFB68", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Set_Properties_Table() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F227804EA9350FFC454538F6577A8524A5306F4FF66D9D935F" &
                        "77BEA3383174E61C03527EFAD7", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_set1() As String
            Get
                Return ResourceManager.GetString("B5D53497C292DD2A4097099BC11CC9AA77C51BC650A06F33DC74AEB86D43B9D9", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Set2() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F227804EA9350FFC4587366AB8EC3EC3081DEF6B414050D4E7", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Sets() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F227804EA9350FFC45EF84FCEFE4359754", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Status() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F218470709E835CEA58B56E38A2B6B5EE5", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Summary_Table() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F22E448E21D196BCFB89C1BFEA50E7BE882183174005549A0" &
                        "CF", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property str_Ring_Table() As String
            Get
                Return ResourceManager.GetString("6AD5844F5C21269D03A59DC4D0F949F2F0D311D3F3D236E064BE0E94FC0CA23E", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
