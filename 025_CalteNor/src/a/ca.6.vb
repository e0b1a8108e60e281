' Checks a license blob by verifying its signature against verification data held in an encrypted
' resource embedded in the assembly. On the first call, dmq decrypts that resource with CBC and
' parses it into the shared dmn object, which is then reused by later calls. It then splits the
' license into a length-prefixed signature and the trailing data, and passes both to ca.dgh
' together with dmn.
Imports CalteNor
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography

Namespace Global.a
Partial Friend Class ca
    Inherits LicenseProvider

    Partial Friend Class cd
        ''' <summary>
        ''' Built on the first successful call to dmq and then cached; every later call reuses it
        ''' without reading the resource again.
        ''' </summary>
        Friend Shared dmn As GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL

        <MethodImpl(MethodImplOptions.NoInlining)> _
        Friend Shared Function dmq(ByVal licenseData As Byte()) As Boolean
            Try
                Try
                    ' Any exception while loading is swallowed by the inner Catch, so validation
                    ' still goes on with whatever dmn holds at that point.
                    If dmn Is Nothing Then
                        Using reader As New BinaryReader(Type.GetTypeFromHandle(j.bx.e53w34m968awCm9P85taUZe(33554813)).Assembly.GetManifestResourceStream(c.bs.czy(2736)))
                            reader.BaseStream.Position = 0

                            Dim encrypted As Byte() = reader.ReadBytes(CInt(reader.BaseStream.Length))
                            ' Key and IV of the embedded resource go here.
                            Dim key As Byte() = New Byte(31) {}
                            Dim iv As Byte() = New Byte(15) {}
                            Dim algorithm As SymmetricAlgorithm = c.bs.czu()
                            algorithm.Mode = CipherMode.CBC
                            Dim decryptor As ICryptoTransform = algorithm.CreateDecryptor(key, iv)

                            Using buffer As New MemoryStream()
                                Using cryptoStream As New CryptoStream(buffer, decryptor, CryptoStreamMode.Write)
                                    cryptoStream.Write(encrypted, 0, encrypted.Length)
                                    ' The final block must be flushed before buffer.ToArray, or
                                    ' the last padded block would be missing from plain.
                                    cryptoStream.FlushFinalBlock()
                                    Dim plain As Byte() = buffer.ToArray()
                                    buffer.Close()
                                    cryptoStream.Close()
                                    reader.Close()

                                    dmn = New GDCNOJIGBCPDNFFFIJKJMCFGJFNPPGOHLLEL(1024)
                                    Dim offset As Integer = 0
                                    ' Every value is read through the same offset variable, so the
                                    ' order of these assignments must match the layout of the
                                    ' decrypted bytes.
                                    dmn.MMPEKGDAMPBKKJHEMCDJPHOEENAMOHBGGNGP = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(dmp(offset, plain))
                                    dmn.EHFLELNHEFAOIMOAAELLNIHJDHIKCOFAFLBA = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(dmp(offset, plain))
                                    ' The next six values are read only if offset has not yet
                                    ' reached the last byte of plain.
                                    If offset < plain.Length - 1 Then
                                        dmn.CGABHBODEDJFMCEPFPCAFGIFHLILPFIECMLP = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(dmp(offset, plain))
                                        dmn.FMPCAKIFALHHILFEMMNELPDFDADMAACABOHI = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(dmp(offset, plain))
                                        dmn.ACNMENEGAFEANJJBNJAOGCCCDHMEJCINAENC = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(dmp(offset, plain))
                                        dmn.FLKDNFOIFHAFKJDANNEMBPOFCEMDNLLAPKHK = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(dmp(offset, plain))
                                        dmn.BFFLKHEHOIFAKNHNINPKBDNLHOOAIFNEALPP = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(dmp(offset, plain))
                                        dmn.MGAFJBKDDDDBIKJCHIHKCMGGNHOKJGCFMKGH = New HEDKLOLHBINFCADIPFPLHDEMJPBHMMADANLH(dmp(offset, plain))
                                    End If
                                End Using
                            End Using
                        End Using
                    End If
                Catch
                End Try

                If licenseData Is Nothing Then
                    Return False
                End If

                Dim input As New MemoryStream(licenseData)
                Dim inputReader As New BinaryReader(input)
                input.Position = 0
                ' The layout is an Int32 length L, then L signature bytes, then the data. For a
                ' 100-byte blob with L = 64, the signature is bytes 4 to 67 and the data is the
                ' last 100 - 4 - 64 = 32 bytes.
                Dim signature As Byte() = inputReader.ReadBytes(inputReader.ReadInt32())
                Dim data As Byte() = inputReader.ReadBytes(CInt(input.Length - 4 - signature.Length))
                inputReader.Close()
                If ca.dgh(dmn, data, signature) Then
                    Return True
                End If
                Return False
            Catch
                Return False
            End Try
        End Function
    End Class
End Class
End Namespace
