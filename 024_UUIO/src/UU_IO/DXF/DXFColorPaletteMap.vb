Imports calmeZo.Utilities.Colors

Namespace UU_IO.DXF
''' <summary>
''' Maps DXF colour indices to System.Drawing colours. The InitializeColorPalette override gives
''' ColorMap a new dictionary with one opaque RGB entry for each key from 0 to 255. The GetColor
''' override folds any Integer index into that range before the base lookup. Keys 10 to 249 come in
''' blocks of ten per hue: even keys hold the pure hue and odd keys a paler tint, and both dim in
''' steps of 255, 189, 129, 104 and 79. For example, 10 is (255,0,0), 11 is (255,170,170) and 12 is
''' (189,0,0). Keys 250 to 255 form a grey ramp.
''' </summary>
Public Class DXFColorPaletteMap
    Inherits calmeZo.Utilities.Colors.ColorPaletteMap

#Region "Initialize"
    'New ，用來初始化Color Palette
    Public Sub New()
        ' This constructor adds no state of its own. The colour table comes from the
        ' InitializeColorPalette override below, which replaces ColorMap with a new dictionary
        ' instead of adding to an existing one.
        MyBase.New()
    End Sub
#End Region

    ''' <summary>
    ''' DXF 顏色由256個索引顏色組成，前面10個和後231個，必須依賴圖層顏色表格，或物件的顏色表格
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeColorPalette()
        'DXF（Drawing Exchange Format，圖檔交換格式）圖檔

        'http://www.autodesk.com/us/autocad-mech/standard/autocadlt/03-demo/AutoCad/EN/help4/hid_index.html?hid=WS1a9193826455f5ffa23ce210c4a30acaf-7661

        'http://www.autodesk.com/us/autocad-mech/standard/autocadlt/03-demo/AutoCad/EN/help4/hid_index.html?hid=WS1a9193826455f5ffa23ce210c4a30acaf-7661


        '-----------------------------------------------------
        '   顏色索引值
        '-----------------------------------------------------
        'ACI 顏色
        '* via http://www.autodesk.com/techpubs/autocad/ 
        '* AutoCad manual
        '       1 – Red
        '       2 – Yellow
        '       3 – Green
        '       4 – Cyan
        '       5 – Blue
        '       6 – Magenta
        '       7 – White/Black
        '       8 – Dark gray
        '       9 – Light gray
        '       10 – Red
        '       ……
        '           250 – 255 – Gray tones

        '實心
        ColorMap = New Dictionary(Of Integer, System.Drawing.Color) From {
            {0, System.Drawing.Color.FromArgb(0, 0, 0)},
            {1, System.Drawing.Color.FromArgb(255, 0, 0)},
            {2, System.Drawing.Color.FromArgb(255, 255, 0)},
            {3, System.Drawing.Color.FromArgb(0, 255, 0)},
            {4, System.Drawing.Color.FromArgb(0, 255, 255)},
            {5, System.Drawing.Color.FromArgb(0, 0, 255)},
            {6, System.Drawing.Color.FromArgb(255, 0, 255)},
            {7, System.Drawing.Color.FromArgb(255, 255, 255)},
            {8, System.Drawing.Color.FromArgb(65, 65, 65)},
            {9, System.Drawing.Color.FromArgb(128, 128, 128)},
            {10, System.Drawing.Color.FromArgb(255, 0, 0)},
            {11, System.Drawing.Color.FromArgb(255, 170, 170)},
            {12, System.Drawing.Color.FromArgb(189, 0, 0)},
            {13, System.Drawing.Color.FromArgb(189, 126, 126)},
            {14, System.Drawing.Color.FromArgb(129, 0, 0)},
            {15, System.Drawing.Color.FromArgb(129, 86, 86)},
            {16, System.Drawing.Color.FromArgb(104, 0, 0)},
            {17, System.Drawing.Color.FromArgb(104, 69, 69)},
            {18, System.Drawing.Color.FromArgb(79, 0, 0)},
            {19, System.Drawing.Color.FromArgb(79, 53, 53)},
            {20, System.Drawing.Color.FromArgb(255, 63, 0)},
            {21, System.Drawing.Color.FromArgb(255, 191, 170)},
            {22, System.Drawing.Color.FromArgb(189, 46, 0)},
            {23, System.Drawing.Color.FromArgb(189, 141, 126)},
            {24, System.Drawing.Color.FromArgb(129, 31, 0)},
            {25, System.Drawing.Color.FromArgb(129, 96, 86)},
            {26, System.Drawing.Color.FromArgb(104, 25, 0)},
            {27, System.Drawing.Color.FromArgb(104, 78, 69)},
            {28, System.Drawing.Color.FromArgb(79, 19, 0)},
            {29, System.Drawing.Color.FromArgb(79, 59, 53)},
            {30, System.Drawing.Color.FromArgb(255, 127, 0)},
            {31, System.Drawing.Color.FromArgb(255, 212, 170)},
            {32, System.Drawing.Color.FromArgb(189, 94, 0)},
            {33, System.Drawing.Color.FromArgb(189, 157, 126)},
            {34, System.Drawing.Color.FromArgb(129, 64, 0)},
            {35, System.Drawing.Color.FromArgb(129, 107, 86)},
            {36, System.Drawing.Color.FromArgb(104, 52, 0)},
            {37, System.Drawing.Color.FromArgb(104, 86, 69)},
            {38, System.Drawing.Color.FromArgb(79, 39, 0)},
            {39, System.Drawing.Color.FromArgb(79, 66, 53)},
            {40, System.Drawing.Color.FromArgb(255, 191, 0)},
            {41, System.Drawing.Color.FromArgb(255, 234, 170)},
            {42, System.Drawing.Color.FromArgb(189, 141, 0)},
            {43, System.Drawing.Color.FromArgb(189, 173, 126)},
            {44, System.Drawing.Color.FromArgb(129, 96, 0)},
            {45, System.Drawing.Color.FromArgb(129, 118, 86)},
            {46, System.Drawing.Color.FromArgb(104, 78, 0)},
            {47, System.Drawing.Color.FromArgb(104, 95, 69)},
            {48, System.Drawing.Color.FromArgb(79, 59, 0)},
            {49, System.Drawing.Color.FromArgb(79, 73, 53)},
            {50, System.Drawing.Color.FromArgb(255, 255, 0)},
            {51, System.Drawing.Color.FromArgb(255, 255, 170)},
            {52, System.Drawing.Color.FromArgb(189, 189, 0)},
            {53, System.Drawing.Color.FromArgb(189, 189, 126)},
            {54, System.Drawing.Color.FromArgb(129, 129, 0)},
            {55, System.Drawing.Color.FromArgb(129, 129, 86)},
            {56, System.Drawing.Color.FromArgb(104, 104, 0)},
            {57, System.Drawing.Color.FromArgb(104, 104, 69)},
            {58, System.Drawing.Color.FromArgb(79, 79, 0)},
            {59, System.Drawing.Color.FromArgb(79, 79, 53)},
            {60, System.Drawing.Color.FromArgb(191, 255, 0)},
            {61, System.Drawing.Color.FromArgb(234, 255, 170)},
            {62, System.Drawing.Color.FromArgb(141, 189, 0)},
            {63, System.Drawing.Color.FromArgb(173, 189, 126)},
            {64, System.Drawing.Color.FromArgb(96, 129, 0)},
            {65, System.Drawing.Color.FromArgb(118, 129, 86)},
            {66, System.Drawing.Color.FromArgb(78, 104, 0)},
            {67, System.Drawing.Color.FromArgb(95, 104, 69)},
            {68, System.Drawing.Color.FromArgb(59, 79, 0)},
            {69, System.Drawing.Color.FromArgb(73, 79, 53)},
            {70, System.Drawing.Color.FromArgb(127, 255, 0)},
            {71, System.Drawing.Color.FromArgb(212, 255, 170)},
            {72, System.Drawing.Color.FromArgb(94, 189, 0)},
            {73, System.Drawing.Color.FromArgb(157, 189, 126)},
            {74, System.Drawing.Color.FromArgb(64, 129, 0)},
            {75, System.Drawing.Color.FromArgb(107, 129, 86)},
            {76, System.Drawing.Color.FromArgb(52, 104, 0)},
            {77, System.Drawing.Color.FromArgb(86, 104, 69)},
            {78, System.Drawing.Color.FromArgb(39, 79, 0)},
            {79, System.Drawing.Color.FromArgb(66, 79, 53)},
            {80, System.Drawing.Color.FromArgb(63, 255, 0)},
            {81, System.Drawing.Color.FromArgb(191, 255, 170)},
            {82, System.Drawing.Color.FromArgb(46, 189, 0)},
            {83, System.Drawing.Color.FromArgb(141, 189, 126)},
            {84, System.Drawing.Color.FromArgb(31, 129, 0)},
            {85, System.Drawing.Color.FromArgb(96, 129, 86)},
            {86, System.Drawing.Color.FromArgb(25, 104, 0)},
            {87, System.Drawing.Color.FromArgb(78, 104, 69)},
            {88, System.Drawing.Color.FromArgb(19, 79, 0)},
            {89, System.Drawing.Color.FromArgb(59, 79, 53)},
            {90, System.Drawing.Color.FromArgb(0, 255, 0)},
            {91, System.Drawing.Color.FromArgb(170, 255, 170)},
            {92, System.Drawing.Color.FromArgb(0, 189, 0)},
            {93, System.Drawing.Color.FromArgb(126, 189, 126)},
            {94, System.Drawing.Color.FromArgb(0, 129, 0)},
            {95, System.Drawing.Color.FromArgb(86, 129, 86)},
            {96, System.Drawing.Color.FromArgb(0, 104, 0)},
            {97, System.Drawing.Color.FromArgb(69, 104, 69)},
            {98, System.Drawing.Color.FromArgb(0, 79, 0)},
            {99, System.Drawing.Color.FromArgb(53, 79, 53)},
            {100, System.Drawing.Color.FromArgb(0, 255, 63)},
            {101, System.Drawing.Color.FromArgb(170, 255, 191)},
            {102, System.Drawing.Color.FromArgb(0, 189, 46)},
            {103, System.Drawing.Color.FromArgb(126, 189, 141)},
            {104, System.Drawing.Color.FromArgb(0, 129, 31)},
            {105, System.Drawing.Color.FromArgb(86, 129, 96)},
            {106, System.Drawing.Color.FromArgb(0, 104, 25)},
            {107, System.Drawing.Color.FromArgb(69, 104, 78)},
            {108, System.Drawing.Color.FromArgb(0, 79, 19)},
            {109, System.Drawing.Color.FromArgb(53, 79, 59)},
            {110, System.Drawing.Color.FromArgb(0, 255, 127)},
            {111, System.Drawing.Color.FromArgb(170, 255, 212)},
            {112, System.Drawing.Color.FromArgb(0, 189, 94)},
            {113, System.Drawing.Color.FromArgb(126, 189, 157)},
            {114, System.Drawing.Color.FromArgb(0, 129, 64)},
            {115, System.Drawing.Color.FromArgb(86, 129, 107)},
            {116, System.Drawing.Color.FromArgb(0, 104, 52)},
            {117, System.Drawing.Color.FromArgb(69, 104, 86)},
            {118, System.Drawing.Color.FromArgb(0, 79, 39)},
            {119, System.Drawing.Color.FromArgb(53, 79, 66)},
            {120, System.Drawing.Color.FromArgb(0, 255, 191)},
            {121, System.Drawing.Color.FromArgb(170, 255, 234)},
            {122, System.Drawing.Color.FromArgb(0, 189, 141)},
            {123, System.Drawing.Color.FromArgb(126, 189, 173)},
            {124, System.Drawing.Color.FromArgb(0, 129, 96)},
            {125, System.Drawing.Color.FromArgb(86, 129, 118)},
            {126, System.Drawing.Color.FromArgb(0, 104, 78)},
            {127, System.Drawing.Color.FromArgb(69, 104, 95)},
            {128, System.Drawing.Color.FromArgb(0, 79, 59)},
            {129, System.Drawing.Color.FromArgb(53, 79, 73)},
            {130, System.Drawing.Color.FromArgb(0, 255, 255)},
            {131, System.Drawing.Color.FromArgb(170, 255, 255)},
            {132, System.Drawing.Color.FromArgb(0, 189, 189)},
            {133, System.Drawing.Color.FromArgb(126, 189, 189)},
            {134, System.Drawing.Color.FromArgb(0, 129, 129)},
            {135, System.Drawing.Color.FromArgb(86, 129, 129)},
            {136, System.Drawing.Color.FromArgb(0, 104, 104)},
            {137, System.Drawing.Color.FromArgb(69, 104, 104)},
            {138, System.Drawing.Color.FromArgb(0, 79, 79)},
            {139, System.Drawing.Color.FromArgb(53, 79, 79)},
            {140, System.Drawing.Color.FromArgb(0, 191, 255)},
            {141, System.Drawing.Color.FromArgb(170, 234, 255)},
            {142, System.Drawing.Color.FromArgb(0, 141, 189)},
            {143, System.Drawing.Color.FromArgb(126, 173, 189)},
            {144, System.Drawing.Color.FromArgb(0, 96, 129)},
            {145, System.Drawing.Color.FromArgb(86, 118, 129)},
            {146, System.Drawing.Color.FromArgb(0, 78, 104)},
            {147, System.Drawing.Color.FromArgb(69, 95, 104)},
            {148, System.Drawing.Color.FromArgb(0, 59, 79)},
            {149, System.Drawing.Color.FromArgb(53, 73, 79)},
            {150, System.Drawing.Color.FromArgb(0, 127, 255)},
            {151, System.Drawing.Color.FromArgb(170, 212, 255)},
            {152, System.Drawing.Color.FromArgb(0, 94, 189)},
            {153, System.Drawing.Color.FromArgb(126, 157, 189)},
            {154, System.Drawing.Color.FromArgb(0, 64, 129)},
            {155, System.Drawing.Color.FromArgb(86, 107, 129)},
            {156, System.Drawing.Color.FromArgb(0, 52, 104)},
            {157, System.Drawing.Color.FromArgb(69, 86, 104)},
            {158, System.Drawing.Color.FromArgb(0, 39, 79)},
            {159, System.Drawing.Color.FromArgb(53, 66, 79)},
            {160, System.Drawing.Color.FromArgb(0, 63, 255)},
            {161, System.Drawing.Color.FromArgb(170, 191, 255)},
            {162, System.Drawing.Color.FromArgb(0, 46, 189)},
            {163, System.Drawing.Color.FromArgb(126, 141, 189)},
            {164, System.Drawing.Color.FromArgb(0, 31, 129)},
            {165, System.Drawing.Color.FromArgb(86, 96, 129)},
            {166, System.Drawing.Color.FromArgb(0, 25, 104)},
            {167, System.Drawing.Color.FromArgb(69, 78, 104)},
            {168, System.Drawing.Color.FromArgb(0, 19, 79)},
            {169, System.Drawing.Color.FromArgb(53, 59, 79)},
            {170, System.Drawing.Color.FromArgb(0, 0, 255)},
            {171, System.Drawing.Color.FromArgb(170, 170, 255)},
            {172, System.Drawing.Color.FromArgb(0, 0, 189)},
            {173, System.Drawing.Color.FromArgb(126, 126, 189)},
            {174, System.Drawing.Color.FromArgb(0, 0, 129)},
            {175, System.Drawing.Color.FromArgb(86, 86, 129)},
            {176, System.Drawing.Color.FromArgb(0, 0, 104)},
            {177, System.Drawing.Color.FromArgb(69, 69, 104)},
            {178, System.Drawing.Color.FromArgb(0, 0, 79)},
            {179, System.Drawing.Color.FromArgb(53, 53, 79)},
            {180, System.Drawing.Color.FromArgb(63, 0, 255)},
            {181, System.Drawing.Color.FromArgb(191, 170, 255)},
            {182, System.Drawing.Color.FromArgb(46, 0, 189)},
            {183, System.Drawing.Color.FromArgb(141, 126, 189)},
            {184, System.Drawing.Color.FromArgb(31, 0, 129)},
            {185, System.Drawing.Color.FromArgb(96, 86, 129)},
            {186, System.Drawing.Color.FromArgb(25, 0, 104)},
            {187, System.Drawing.Color.FromArgb(78, 69, 104)},
            {188, System.Drawing.Color.FromArgb(19, 0, 79)},
            {189, System.Drawing.Color.FromArgb(59, 53, 79)},
            {190, System.Drawing.Color.FromArgb(127, 0, 255)},
            {191, System.Drawing.Color.FromArgb(212, 170, 255)},
            {192, System.Drawing.Color.FromArgb(94, 0, 189)},
            {193, System.Drawing.Color.FromArgb(157, 126, 189)},
            {194, System.Drawing.Color.FromArgb(64, 0, 129)},
            {195, System.Drawing.Color.FromArgb(107, 86, 129)},
            {196, System.Drawing.Color.FromArgb(52, 0, 104)},
            {197, System.Drawing.Color.FromArgb(86, 69, 104)},
            {198, System.Drawing.Color.FromArgb(39, 0, 79)},
            {199, System.Drawing.Color.FromArgb(66, 53, 79)},
            {200, System.Drawing.Color.FromArgb(191, 0, 255)},
            {201, System.Drawing.Color.FromArgb(234, 170, 255)},
            {202, System.Drawing.Color.FromArgb(141, 0, 189)},
            {203, System.Drawing.Color.FromArgb(173, 126, 189)},
            {204, System.Drawing.Color.FromArgb(96, 0, 129)},
            {205, System.Drawing.Color.FromArgb(118, 86, 129)},
            {206, System.Drawing.Color.FromArgb(78, 0, 104)},
            {207, System.Drawing.Color.FromArgb(95, 69, 104)},
            {208, System.Drawing.Color.FromArgb(59, 0, 79)},
            {209, System.Drawing.Color.FromArgb(73, 53, 79)},
            {210, System.Drawing.Color.FromArgb(255, 0, 255)},
            {211, System.Drawing.Color.FromArgb(255, 170, 255)},
            {212, System.Drawing.Color.FromArgb(189, 0, 189)},
            {213, System.Drawing.Color.FromArgb(189, 126, 189)},
            {214, System.Drawing.Color.FromArgb(129, 0, 129)},
            {215, System.Drawing.Color.FromArgb(129, 86, 129)},
            {216, System.Drawing.Color.FromArgb(104, 0, 104)},
            {217, System.Drawing.Color.FromArgb(104, 69, 104)},
            {218, System.Drawing.Color.FromArgb(79, 0, 79)},
            {219, System.Drawing.Color.FromArgb(79, 53, 79)},
            {220, System.Drawing.Color.FromArgb(255, 0, 191)},
            {221, System.Drawing.Color.FromArgb(255, 170, 234)},
            {222, System.Drawing.Color.FromArgb(189, 0, 141)},
            {223, System.Drawing.Color.FromArgb(189, 126, 173)},
            {224, System.Drawing.Color.FromArgb(129, 0, 96)},
            {225, System.Drawing.Color.FromArgb(129, 86, 118)},
            {226, System.Drawing.Color.FromArgb(104, 0, 78)},
            {227, System.Drawing.Color.FromArgb(104, 69, 95)},
            {228, System.Drawing.Color.FromArgb(79, 0, 59)},
            {229, System.Drawing.Color.FromArgb(79, 53, 73)},
            {230, System.Drawing.Color.FromArgb(255, 0, 127)},
            {231, System.Drawing.Color.FromArgb(255, 170, 212)},
            {232, System.Drawing.Color.FromArgb(189, 0, 94)},
            {233, System.Drawing.Color.FromArgb(189, 126, 157)},
            {234, System.Drawing.Color.FromArgb(129, 0, 64)},
            {235, System.Drawing.Color.FromArgb(129, 86, 107)},
            {236, System.Drawing.Color.FromArgb(104, 0, 52)},
            {237, System.Drawing.Color.FromArgb(104, 69, 86)},
            {238, System.Drawing.Color.FromArgb(79, 0, 39)},
            {239, System.Drawing.Color.FromArgb(79, 53, 66)},
            {240, System.Drawing.Color.FromArgb(255, 0, 63)},
            {241, System.Drawing.Color.FromArgb(255, 170, 191)},
            {242, System.Drawing.Color.FromArgb(189, 0, 46)},
            {243, System.Drawing.Color.FromArgb(189, 126, 141)},
            {244, System.Drawing.Color.FromArgb(129, 0, 31)},
            {245, System.Drawing.Color.FromArgb(129, 86, 96)},
            {246, System.Drawing.Color.FromArgb(104, 0, 25)},
            {247, System.Drawing.Color.FromArgb(104, 69, 78)},
            {248, System.Drawing.Color.FromArgb(79, 0, 19)},
            {249, System.Drawing.Color.FromArgb(79, 53, 59)},
            {250, System.Drawing.Color.FromArgb(51, 51, 51)},
            {251, System.Drawing.Color.FromArgb(80, 80, 80)},
            {252, System.Drawing.Color.FromArgb(105, 105, 105)},
            {253, System.Drawing.Color.FromArgb(130, 130, 130)},
            {254, System.Drawing.Color.FromArgb(190, 190, 190)},
            {255, System.Drawing.Color.FromArgb(255, 255, 255)}
        }

    End Sub

    ''' <summary>
    ''' Accepts any Integer and folds it into 0 to 255 before the base lookup. Every result in that
    ''' range is a key filled by InitializeColorPalette, so no index falls outside the map except
    ''' the overflow case below.
    ''' </summary>
    Public Overrides Function GetColor(index As Integer) As System.Drawing.Color
        ' The sign is dropped before the remainder is taken because VB's Mod keeps the sign of the
        ' dividend: -1 Mod 256 is -1, which is not a key in ColorMap. Taking the absolute value
        ' first keeps the result in 0 to 255. Examples: -1 gives 1, 256 gives 0, 300 gives 44, and
        ' -300 also gives 44. So a negative index picks the same colour as its positive value.
        ' Integer.MinValue has no positive Int32 counterpart, so Math.Abs throws OverflowException
        ' for it instead of returning an index.
        Return MyBase.GetColor(Math.Abs(index) Mod &H100)

    End Function
End Class
End Namespace
