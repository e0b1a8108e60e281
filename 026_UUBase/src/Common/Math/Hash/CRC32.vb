Imports System.Text

Namespace Common.Math.Hash

    ''' <summary>The CRC-32 checksum (IEEE 802.3 polynomial) of a text, as the drill-plan files carry it.</summary>
    Public NotInheritable Class CRC32

        Private Shared ReadOnly Table As UInteger() = BuildTable()

        Private Sub New()
        End Sub

        ''' <summary>The checksum of the text's UTF-8 bytes.</summary>
        Public Shared Function CalculateHash(text As String) As UInteger
            Dim crc As UInteger = &HFFFFFFFFUI
            For Each b As Byte In Encoding.UTF8.GetBytes(text)
                crc = Table(CInt((crc Xor b) And &HFFUI)) Xor (crc >> 8)
            Next
            Return crc Xor &HFFFFFFFFUI
        End Function

        Private Shared Function BuildTable() As UInteger()
            Dim t(255) As UInteger
            For i As UInteger = 0 To 255
                Dim c As UInteger = i
                For k As Integer = 0 To 7
                    c = If((c And 1UI) <> 0, &HEDB88320UI Xor (c >> 1), c >> 1)
                Next
                t(CInt(i)) = c
            Next
            Return t
        End Function

    End Class

End Namespace
