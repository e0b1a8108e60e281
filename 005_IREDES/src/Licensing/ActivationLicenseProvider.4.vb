' Builds machine-bound licence keys from hardware identifiers, and provides helpers for the
' licence provider that read assembly attribute text, locate the running program and show messages
' with fallbacks. GetLicenseKey chooses one of two key builders by a resource string. Each builder
' joins six hex segments with hyphens, one segment per hardware source. When new style is
' requested, BuildLicenseKey and BuildLicenseKeyAlt instead copy the segments from a stored
' 29-character key through FormatKeySegments. The builders take the shared StateLock before
' reading the stored key fields, and GetEntryAssemblyPath caches its result in the shared FilePath
' field.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms

Namespace Licensing
Partial Friend Class ActivationLicenseProvider
    Inherits LicenseProvider

#Region "Friend Methodes"

    ''' <summary>
    ''' Gets attribute of Assembly Informations.
    ''' </summary>
    ''' <param name="pAssembly">Assembly to Read.</param>
    ''' <param name="pType">Type to Read.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetAssemblyAttribute(ByVal pAssembly As System.Reflection.Assembly, ByVal pType As Type) As String
        ' Any failure is caught and yields an empty string, including an assembly with no
        ' attribute of the requested type, where element 0 of an empty array is read. A type not
        ' in the list falls through to the final empty return.
        Try
            ' Types are compared by reference, so only these exact types are recognised and a
            ' subclass passed as pType matches nothing.
            If pType Is GetType(AssemblyCompanyAttribute) Then
                ' Attributes are read with inherit set to False, and the first match is used.
                Dim i As AssemblyCompanyAttribute = _
                       DirectCast(pAssembly.GetCustomAttributes(pType, False)(0), _
                           AssemblyCompanyAttribute)
                Return i.Company.ToString
            ElseIf pType Is GetType(AssemblyCopyrightAttribute) Then
                Dim i As AssemblyCopyrightAttribute = _
                       DirectCast(pAssembly.GetCustomAttributes(pType, False)(0), _
                           AssemblyCopyrightAttribute)
                Return i.Copyright.ToString
            ElseIf pType Is GetType(AssemblyDescriptionAttribute) Then
                Dim i As AssemblyDescriptionAttribute = _
                       DirectCast(pAssembly.GetCustomAttributes(pType, False)(0), _
                           AssemblyDescriptionAttribute)
                Return i.Description.ToString
            ElseIf pType Is GetType(AssemblyProductAttribute) Then
                Dim i As AssemblyProductAttribute = _
                        DirectCast(pAssembly.GetCustomAttributes(pType, False)(0), _
                           AssemblyProductAttribute)
                Return i.Product.ToString
            ElseIf pType Is GetType(AssemblyTitleAttribute) Then
                Dim i As AssemblyTitleAttribute = _
                        DirectCast(pAssembly.GetCustomAttributes(pType, False)(0), _
                           AssemblyTitleAttribute)
                Return i.Title.ToString
            ElseIf pType Is GetType(AssemblyTrademarkAttribute) Then
                Dim i As AssemblyTrademarkAttribute = _
                        DirectCast(pAssembly.GetCustomAttributes(pType, False)(0), _
                           AssemblyTrademarkAttribute)
                Return i.Trademark.ToString
            ElseIf pType Is GetType(Version) Then
                Dim i As Version = pAssembly.GetName.Version
                ' The version text goes through two plain string replacements, first of "0.0" and
                ' then of ".0.". Each removes every non-overlapping match, scanning from left to
                ' right.
                Return i.ToString.Replace("0.0", "").Replace(".0.", "")
            ElseIf pType Is GetType(System.Reflection.AssemblyName) Then
                ' AssemblyName serves only as a selector here, and the simple name of the assembly
                ' is returned.
                Return pAssembly.GetName.Name
            End If
        Catch
            Return ""
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Shows a Message. Suitable for use without an Imports Statement.
    ''' </summary>
    ''' <param name="message">The Text to Display.</param>
    ''' <remarks></remarks>
    Friend Shared Sub ShowMessage(ByVal message As String)
        Try
            ' A failure while scanning or invoking is swallowed, so the message then goes to a
            ' message box. This covers a type that cannot be loaded and a handler that lacks the
            ' method.
            Try
                ' The assembly containing this class is scanned for a type that carries an
                ' attribute whose type full name is "Annotations.SingleUseAttribute". The first
                ' such type handles the message, and the search stops there.
                For Each tt As System.Type In GetType(ActivationLicenseProvider).Assembly.GetTypes
                    For Each ob As Object In tt.GetCustomAttributes(False)
                        If ob.GetType.FullName = "Annotations.SingleUseAttribute" Then
                            ' A target of Nothing with InvokeMethod calls a Shared method named
                            ' ShowMessage on that type, passing the message as its single
                            ' argument.
                            tt.InvokeMember("ShowMessage", BindingFlags.InvokeMethod, Nothing, Nothing, New Object() {message})
                            Exit Sub
                        End If
                    Next
                Next
            Catch
            End Try
            Try
                ' If the message box cannot be shown, the text goes to LogFallback, wrapped as a
                ' call description and followed by two line breaks. The outer Try stops even that
                ' step from throwing to the caller.
                MessageBox.Show(message)
            Catch
                LogFallback("ShowMessage(""" & message & """)" & vbCrLf & vbCrLf)
            End Try
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Write The Message where the System should display, if Console Applications and Windows Services can override this
    ''' </summary>
    ''' <param name="message">The Message to write.</param>
    ''' <remarks></remarks>
    Friend Shared Sub LogFallback(ByVal message As String)
    End Sub

    ''' <summary>
    ''' Returns the path of the running program.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetEntryAssemblyPath() As String
        Try
            ' FilePath acts as a shared cache, so once it is set, later calls return it without
            ' any lookup.
            If FilePath Is Nothing Then
                Dim entry = Assembly.GetEntryAssembly
                ' GetEntryAssembly returns Nothing when the process was not started from a managed
                ' executable, so the path is then read through GetModuleFileName.
                If entry Is Nothing Then
                    Try
                        Dim sbuilder As New StringBuilder(260)
                        ' A zero module handle asks Windows for the file of the process's own
                        ' executable. The buffer holds up to 260 characters, and the builder's
                        ' text is taken as is, without using the returned length.
                        GetModuleFileName(IntPtr.Zero, sbuilder, sbuilder.Capacity)
                        FilePath = Path.GetFullPath(sbuilder.ToString())
                        Return FilePath
                    Catch
                        Dim ca As String = entry.EscapedCodeBase
                        Dim q As New Uri(ca)
                        If q.Scheme = "file://" Then
                            FilePath = ConvertUriToPath(ca)
                        Else
                            FilePath = q.ToString
                        End If
                        Return FilePath
                    End Try
                End If

                ' EscapedCodeBase is a URI, and for other schemes the URI text itself is stored as
                ' the path.
                Dim b As String = entry.EscapedCodeBase
                Dim q1 As New Uri(b)
                If q1.Scheme = "file://" Then
                    FilePath = ConvertUriToPath(b)
                Else
                    FilePath = q1.ToString
                End If

            End If
            Return FilePath
        Catch
            ' Any failure returns an empty string and leaves FilePath as it was, so a later call
            ' tries the lookup again.
            Return ""
        End Try
    End Function

    Friend Shared Function ConvertUriToPath(ByVal ps As String) As String
        Dim q As New Uri(ps)
        Return q.LocalPath & q.Fragment
    End Function

    ''' <summary>
    ''' Builds the licence key from the hardware information of the System.
    ''' </summary>
    ''' <returns>Returns the licence key.</returns>
    ''' <remarks></remarks>
    Friend Shared Function BuildLicenseKey(ByVal pProcessor As Boolean, ByVal pAdapter As Boolean, ByVal pBoardSerial As Boolean, ByVal pDisk As Boolean, ByVal pBoard As Boolean, ByVal pCpu As Boolean, ByVal pNewStyle As Boolean) As String
        ' StateLock serialises reads of the stored key fields, which the three builders share.
        SyncLock StateLock
            ' A stored UserName of at least 29 characters is treated as a complete key of six
            ' four-character groups, and its groups are copied instead of reading any hardware.
            If pNewStyle AndAlso UserName IsNot Nothing AndAlso UserName.Length >= 29 Then Return FormatKeySegments(UserName, pProcessor, pAdapter, pBoardSerial, pDisk, pBoard, pCpu)
            Dim x As String = ""

            ' Each enabled source adds two hex digits from its text encoded as UTF-16
            ' little-endian. Byte 3 is the high byte of the second character and byte 11 the high
            ' byte of the sixth. ToString("X") does not pad, so a byte below 16 gives one digit. A
            ' source shorter than six characters throws IndexOutOfRangeException, which is not
            ' caught here.
            If pBoard Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetBoardIdentifier())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                ' With the board source off, the key starts with the fixed text "X4-".
                x = "X4-"
            End If

            If pProcessor Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetProcessorId())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                ' A disabled source takes its digits from the UTF-16 bytes of the key built so
                ' far, so its segment depends on the earlier segments. Each character gives two
                ' bytes, so reading byte 6 or 7 needs at least four characters of x, and byte 15
                ' needs eight.
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(6).ToString("X")
                x &= tc(7).ToString("X") & "-"
            End If

            If pAdapter Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetAdapterMacAddress())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(15).ToString("X")
                x &= tc(7).ToString("X") & "-"
            End If

            If pBoardSerial Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetBoardSerial())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(2).ToString("X")
                x &= tc(14).ToString("X") & "-"
            End If

            If pDisk Then
                ' In this builder the fifth segment comes from the disk serial, whereas the other
                ' two builders read a network address there.
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetDiskSerial())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(1).ToString("X")
                x &= tc(9).ToString("X") & "-"
            End If

            ' The last segment has no trailing hyphen, so a key has six segments and five hyphens.
            If pCpu Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetCpuIdentifier())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X")
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(6).ToString("X")
                x &= tc(8).ToString("X")
            End If

            Return x
        End SyncLock
    End Function

    Friend Shared Function GetKeyPrefix() As String
        Return Internal2.ResourceStrings.hn(560)
    End Function

    ''' <summary>
    ''' GetLicenseKey compares the returned text with a literal to decide which builder to call.
    ''' </summary>
    Friend Shared Function GetKeyVariant() As String
        Return Internal2.ResourceStrings.hn(652)
    End Function

    ''' <summary>
    ''' Returns the licence key. It chooses the key variant to build.
    ''' </summary>
    ''' <returns>Returns the licence key.</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetLicenseKey(ByVal pProcessor As Boolean, ByVal pAdapter As Boolean, ByVal pBoardSerial As Boolean, ByVal pNetwork As Boolean, ByVal pBoard As Boolean, ByVal pCpu As Boolean) As String
        ' Only a value equal to "[Win, VITA]" selects BuildLicenseKeyAlt, and any other value
        ' selects BuildLicenseKeyLegacy. Both are called with new style on, and pNetwork controls
        ' their fifth segment.
        If GetKeyVariant() = "[Win, VITA]" Then
            Return BuildLicenseKeyAlt(pProcessor, pAdapter, pBoardSerial, pNetwork, pBoard, pCpu, True)
        Else
            Return BuildLicenseKeyLegacy(pProcessor, pAdapter, pBoardSerial, pNetwork, pBoard, pCpu, True)
        End If
    End Function

    ''' <summary>
    ''' Builds the licence key from the hardware information of the System.
    ''' </summary>
    ''' <returns>Returns the licence key.</returns>
    ''' <remarks></remarks>
    Friend Shared Function BuildLicenseKeyAlt(ByVal pProcessor As Boolean, ByVal pAdapter As Boolean, ByVal pBoardSerial As Boolean, ByVal pNetwork As Boolean, ByVal pBoard As Boolean, ByVal pCpu As Boolean, ByVal pNewStyle As Boolean) As String
        SyncLock StateLock
            ' This builder works like BuildLicenseKey, except that its stored key is CompanyName
            ' and its fifth segment comes from GetNetworkMacAddress.
            If pNewStyle AndAlso CompanyName IsNot Nothing AndAlso CompanyName.Length >= 29 Then Return FormatKeySegments(CompanyName, pProcessor, pAdapter, pBoardSerial, pNetwork, pBoard, pCpu)
            Dim x As String = ""

            If pBoard Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetBoardIdentifier())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                x = "X4-"
            End If

            If pProcessor Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetProcessorId())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(6).ToString("X")
                x &= tc(7).ToString("X") & "-"
            End If

            If pAdapter Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetAdapterMacAddress())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(15).ToString("X")
                x &= tc(7).ToString("X") & "-"
            End If

            If pBoardSerial Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetBoardSerial())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(2).ToString("X")
                x &= tc(14).ToString("X") & "-"
            End If

            If pNetwork Then
                ' The network address bytes are read at the same positions 3 and 11 as every other
                ' source, so the address text also needs at least six characters.
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetNetworkMacAddress())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(1).ToString("X")
                x &= tc(9).ToString("X") & "-"
            End If

            If pCpu Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetCpuIdentifier())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X")
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(6).ToString("X")
                x &= tc(8).ToString("X")
            End If

            Return x
        End SyncLock
    End Function

    ''' <summary>
    ''' Builds the licence key from the segments of a stored key.
    ''' </summary>
    ''' <returns>Returns the licence key.</returns>
    ''' <remarks></remarks>
    Friend Shared Function FormatKeySegments(ByVal key As String, ByVal pProcessor As Boolean, ByVal pAdapter As Boolean, ByVal pBoardSerial As Boolean, ByVal pDevice As Boolean, ByVal pBoard As Boolean, ByVal pCpu As Boolean) As String
        ' Groups are read at offsets 0, 5, 10, 15, 20 and 25, four characters each, so the key
        ' needs at least 29 characters, a limit the callers check. The separators in the key are
        ' not copied, and groups are joined with "-" again. For example,
        ' "AAAA.BBBB.CCCC.DDDD.EEEE.FFFF" with every flag on returns
        ' "AAAA-BBBB-CCCC-DDDD-EEEE-FFFF".
        Dim x As String = ""

        If pBoard Then
            ' Enabled groups are copied as text, without hex conversion, so the output keeps the
            ' stored key's characters.
            x = key.Substring(0, 4) & "-"
        Else
            x = "X4-"
        End If

        If pProcessor Then
            x &= key.Substring(5, 4) & "-"
        Else
            ' A disabled group is derived from the bytes of the output built so far, using the
            ' same byte positions as in the hardware builders.
            Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
            x &= tc(6).ToString("X")
            x &= tc(7).ToString("X") & "-"
        End If

        If pAdapter Then
            x &= key.Substring(10, 4) & "-"
        Else
            Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
            x &= tc(15).ToString("X")
            x &= tc(7).ToString("X") & "-"
        End If

        If pBoardSerial Then
            x &= key.Substring(15, 4) & "-"
        Else
            Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
            x &= tc(2).ToString("X")
            x &= tc(14).ToString("X") & "-"
        End If

        If pDevice Then
            x &= key.Substring(20, 4) & "-"
        Else
            Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
            x &= tc(1).ToString("X")
            x &= tc(9).ToString("X") & "-"
        End If

        If pCpu Then
            ' The last group has no trailing hyphen, which gives the same layout as the
            ' hardware-built keys.
            x &= key.Substring(25, 4)
        Else
            Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
            x &= tc(6).ToString("X")
            x &= tc(8).ToString("X")
        End If

        Return x
    End Function

    ''' <summary>
    ''' Builds the licence key from the hardware information of the System.
    ''' </summary>
    ''' <returns>Returns the licence key.</returns>
    ''' <remarks></remarks>
    Friend Shared Function BuildLicenseKeyLegacy(ByVal pProcessor As Boolean, ByVal pAdapter As Boolean, ByVal pBoardSerial As Boolean, ByVal pNetwork As Boolean, ByVal pBoard As Boolean, ByVal pCpu As Boolean, ByVal pNewStyle As Boolean) As String
        SyncLock StateLock
            If pNewStyle AndAlso ProductCode IsNot Nothing AndAlso ProductCode.Length >= 29 Then FormatKeySegments(ProductCode, pProcessor, pAdapter, pBoardSerial, pNetwork, pBoard, pCpu)
            Dim x As String = ""

            ' From here on the key is built from hardware, with the same byte positions and
            ' fallbacks as the other two builders.
            If pBoard Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetBoardIdentifier())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                x = "X4-"
            End If

            If pProcessor Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetProcessorId())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(6).ToString("X")
                x &= tc(7).ToString("X") & "-"
            End If

            If pAdapter Then
                ' This builder reads GetPhysicalMacAddress for the third segment, whereas the
                ' others use GetAdapterMacAddress.
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetPhysicalMacAddress())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(15).ToString("X")
                x &= tc(7).ToString("X") & "-"
            End If

            If pBoardSerial Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetBoardSerial())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(2).ToString("X")
                x &= tc(14).ToString("X") & "-"
            End If

            If pNetwork Then
                ' The fifth segment comes from GetMacAddressFromMap, and that text needs at least
                ' six characters so that byte 11 exists.
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetMacAddressFromMap())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X") & "-"
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(1).ToString("X")
                x &= tc(9).ToString("X") & "-"
            End If

            If pCpu Then
                Dim tc() As Byte = Encoding.Unicode.GetBytes(GetCpuIdentifier())
                x &= tc(3).ToString("X")
                x &= tc(11).ToString("X")
            Else
                Dim tc() As Byte = Encoding.Unicode.GetBytes(x)
                x &= tc(6).ToString("X")
                x &= tc(8).ToString("X")
            End If

            Return x
        End SyncLock
    End Function
#End Region

End Class
End Namespace
