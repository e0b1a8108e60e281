' Builds machine-bound license key strings from system and hardware identifiers, and supplies
' helpers for assembly attributes, message display and the application's own path. Each key
' builder walks six flags in a fixed order. An enabled flag turns one identifier's Unicode bytes
' into a segment through Features.StringLookup.TransformBytes. A disabled flag derives its segment
' from the key text built so far. When asked, a builder reuses a cached key of at least 29
' characters through SliceLicenseKey instead of querying the machine. The builders share the
' SyncRoot lock, and GetExecutablePath keeps its result in _cachedLocation.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.Text
Imports Microsoft.Win32
Imports System.Management
Imports System.Web
Imports System.IO
Imports System.Windows.Forms

Namespace Licensing2
    Partial Friend Class LicenseGuard
        Inherits LicenseProvider

        ''' <summary>
        ''' Lock object for BuildLicenseKey, BuildLicenseKeyPrimary and BuildLicenseKeySecondary. It
        ''' must be set to a non-null object before any of them runs, because SyncLock on Nothing
        ''' throws.
        ''' </summary>
        Friend Shared SyncRoot As Object
        ''' <summary>
        ''' Holds the resolved application path after the first successful GetExecutablePath call.
        ''' While it is Nothing, the next call resolves the path again.
        ''' </summary>
        Private Shared _cachedLocation As String

        ''' <summary>
        ''' Returns the text of the attribute picked by x. If the assembly lacks that attribute,
        ''' indexing (0) on the empty array throws, and the catch turns that into "". An unsupported
        ''' type also yields "".
        ''' </summary>
        Private Function GetAssemblyAttribute(ByVal e As Assembly, ByVal x As Type) As String

            Try
                If (x Is GetType(AssemblyCompanyAttribute)) Then
                    Return (CType(e.GetCustomAttributes(x, False)(0), AssemblyCompanyAttribute)).Company.ToString()
                End If

                If (x Is GetType(AssemblyCopyrightAttribute)) Then
                    Return (CType(e.GetCustomAttributes(x, False)(0), AssemblyCopyrightAttribute)).Copyright.ToString()
                End If

                If (x Is GetType(AssemblyDescriptionAttribute)) Then
                    Return (CType(e.GetCustomAttributes(x, False)(0), AssemblyDescriptionAttribute)).Description.ToString()
                End If
                If (x Is GetType(AssemblyProductAttribute)) Then
                    Return (CType(e.GetCustomAttributes(x, False)(0), AssemblyProductAttribute)).Product.ToString()
                End If

                If (x Is GetType(AssemblyTitleAttribute)) Then
                    Return (CType(e.GetCustomAttributes(x, False)(0), AssemblyTitleAttribute)).Title.ToString()
                End If
                If (x Is GetType(AssemblyTrademarkAttribute)) Then
                    Return (CType(e.GetCustomAttributes(x, False)(0), AssemblyTrademarkAttribute)).Trademark.ToString()
                End If
                ' Passing GetType(Version) returns the assembly version text with two lookup
                ' strings removed from it.
                If (x Is GetType(Version)) Then
                    Return e.GetName().Version.ToString().Replace(Features.StringLookup.GetString(616), "").Replace(Features.StringLookup.GetString(620), "")
                End If

                ' Passing GetType(String) returns the assembly's simple name rather than an
                ' attribute value.
                If (x Is GetType(String)) Then
                    Return e.GetName().Name
                End If

            Catch
                Return ""
            End Try

            Return ""

        End Function

        ''' <summary> 
        ''' 显示系统消息 
        ''' </summary> 
        ''' <param name="message">错误信息</param> 
        Friend Shared Sub ShowMessage(ByVal message As String)

            ' Tries three display routes in turn, and every failure is swallowed so the caller
            ' never sees an exception from showing a message.
            Try

                Try

                    ' Scans every type in this assembly for a marker attribute, matched by full
                    ' name so no compile-time reference to the attribute type is needed.
                    Dim allType() As Type = GetType(LicenseGuard).Assembly.GetTypes()
                    Dim i As Integer

                    For i = 0 To allType.Length - 1

                        For Each attribute As Object In allType(i).GetCustomAttributes(False)

                            If attribute.GetType().FullName = "Markers.MarkerAttribute" Then
                                Dim sourceType As Type = allType(i)
                                Dim memberName As String = Features.StringLookup.GetString(624)
                                Dim args(0) As Object
                                args(0) = message
                                ' Invokes the lookup-named method on the first marked type with
                                ' the message as its only argument, then returns. Any reflection
                                ' failure drops through to the message box below.
                                sourceType.InvokeMember(memberName, BindingFlags.InvokeMethod, Nothing, Nothing, args)
                                Exit Sub

                            End If

                        Next

                    Next i

                Catch
                End Try

                ' Reached only when no marked type was found or the reflective call threw.
                Try

                    MessageBox.Show(message)

                Catch
                    ' Used only if MessageBox.Show throws. The message is wrapped between two
                    ' lookup strings before it is handed on.
                    WriteFallbackMessage(Features.StringLookup.GetString(628) & message & Features.StringLookup.GetString(632))
                End Try


            Catch
            End Try

        End Sub


        Friend Shared Sub WriteFallbackMessage(ByVal message As String)

        End Sub


        ''' <summary> 
        ''' 获取Application所在的全路径 
        ''' </summary> 
        Private Shared Function GetExecutablePath() As String

            ' Any exception returns "" without touching the cache, so a later call tries again.
            Try

                ' The path is resolved only once per process, and later calls return the cached
                ' value. The check and the assignment are not under SyncRoot.
                If _cachedLocation Is Nothing Then

                    Dim entryAssembly As Assembly = Assembly.GetEntryAssembly()
                    Dim builder As StringBuilder
                    Dim codeBase As String
                    Dim uri As Uri

                    ' GetEntryAssembly is Nothing when the process was not started from a managed
                    ' executable. The Win32 GetModuleFileName with a null module handle then gives
                    ' the path of the process's executable file.
                    If (entryAssembly Is Nothing) Then
                        Try
                            builder = New StringBuilder(260)
                            ' 260 matches the classic Windows MAX_PATH buffer size, and the
                            ' capacity is passed as the buffer length.
                            GetModuleFileName(IntPtr.Zero, builder, builder.Capacity)
                            _cachedLocation = Path.GetFullPath(builder.ToString())

                        Catch
                            codeBase = entryAssembly.EscapedCodeBase
                            uri = New Uri(codeBase)

                            ' Only a URI whose scheme equals the lookup string is turned into a
                            ' local path. Any other scheme keeps the URI text as the location.
                            If uri.Scheme = Features.StringLookup.GetString(636) Then
                                _cachedLocation = ToLocalFilePath(codeBase)
                            Else
                                _cachedLocation = uri.ToString()
                            End If
                        End Try
                    Else
                        ' Managed entry point: the escaped code base is parsed as a URI so it can
                        ' be turned into a plain path.
                        Dim entryCodeBase As String = entryAssembly.EscapedCodeBase
                        Dim entryUri As Uri = New Uri(entryCodeBase)


                        If entryUri.Scheme = Features.StringLookup.GetString(636) Then
                            _cachedLocation = ToLocalFilePath(entryCodeBase)
                        Else
                            _cachedLocation = entryUri.ToString()
                        End If

                    End If
                End If

                Return _cachedLocation
            Catch
                Return ""
            End Try

        End Function


        ''' <summary> 
        ''' 获取Application所在的磁盘和全路径 
        ''' </summary> 
        Friend Shared Function ToLocalFilePath(ByVal e As String) As String

            ' The fragment is appended to LocalPath because a path containing '#' would otherwise
            ' lose everything after it when parsed as a URI.
            Dim uri As Uri = New Uri(e)
            Return uri.LocalPath & uri.Fragment

        End Function


        ''' <summary>
        ''' Builds a key of six segments joined by the lookup separator, in the order as, e, x, y,
        ''' z, by. An enabled flag takes bytes 3 and 11 of TransformBytes applied to one identifier.
        ''' A disabled flag takes two other bytes of TransformBytes applied to the message built so
        ''' far, so each such segment depends on every earlier one. With cm set, a cached key is
        ''' sliced instead.
        ''' </summary>
        Friend Shared Function BuildLicenseKey(ByVal e As Boolean, ByVal x As Boolean, ByVal y As Boolean, ByVal z As Boolean, ByVal [as] As Boolean, ByVal by As Boolean, ByVal cm As Boolean) As String
            SyncLock SyncRoot

                ' The 29-character minimum matches SliceLicenseKey's last read: Substring(25, 4)
                ' needs characters 25 to 28. The flags are shifted one place on the call because
                ' SliceLicenseKey's first flag parameter takes the first segment, which here is
                ' controlled by [as].
                If (cm AndAlso ((_cachedKeyOne IsNot Nothing) AndAlso (_cachedKeyOne.Length >= 29))) Then
                    Return SliceLicenseKey(_cachedKeyOne, e, x, y, z, [as], by)
                End If

                Dim message As String = ""

                ' The first segment starts the message from scratch. Every later branch appends to
                ' it.
                If [as] Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetSystemInfo()))
                    message = bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                Else
                    ' With [as] off, the first segment is a fixed lookup string and gets no
                    ' separator appended here.
                    message = Features.StringLookup.GetString(644)
                End If

                If e Then
                    Dim time As Date = Date.Now
                    Dim flag As Boolean = DateTime.Now > time
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetDiskSerial()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                Else
                    ' Derived segment: bytes 6 and 7 of the transformed current message. Those
                    ' indices must exist in the array TransformBytes returns for the text built so
                    ' far.
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(6).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(7).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                End If

                ' The x slot in this builder uses GetBoardUuid. The other two builders fill the
                ' same slot with BuildLicenseKeyPrimary's GetBoardUuid and
                ' BuildLicenseKeySecondary's GetMacAddress.
                If x Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetBoardUuid()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(15).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(7).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                End If

                If y Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetBiosInfo()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(2).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(14).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                End If

                ' The z slot here uses GetDiskSerial2, which is the one source that differs from
                ' BuildLicenseKeyPrimary.
                If z Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetDiskSerial2()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(1).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(9).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                End If

                ' The final segment has no trailing separator. Six 4-character segments give 6×4 +
                ' 5 = 29 characters, the length the cache check expects.
                If by Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetMotherboardSerial()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640))
                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(6).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(8).ToString(Features.StringLookup.GetString(640))
                End If

                ' The result is not stored in any cache by this method.
                Return message
            End SyncLock

        End Function

        ''' <summary>
        ''' Returns a fixed lookup string.
        ''' </summary>
        Friend Shared Function GetDefaultLicenseText() As String
            Return Features.StringLookup.GetString(552)
        End Function


        ''' <summary>
        ''' Returns a fixed lookup string that BuildLicenseKeyByMode compares against to choose a
        ''' builder.
        ''' </summary>
        Friend Shared Function GetLicenseMode() As String
            Return Features.StringLookup.GetString(648)
        End Function

        ''' <summary>
        ''' Picks BuildLicenseKeyPrimary when the mode string matches the lookup value, otherwise
        ''' BuildLicenseKeySecondary. Both calls pass cm as True, so a cached key is preferred.
        ''' </summary>
        Friend Shared Function BuildLicenseKeyByMode(ByVal e As Boolean, ByVal x As Boolean, ByVal y As Boolean, ByVal z As Boolean, ByVal [as] As Boolean, ByVal by As Boolean) As String


            If GetLicenseMode() = Features.StringLookup.GetString(652) Then
                Return BuildLicenseKeyPrimary(e, x, y, z, [as], by, True)
            End If

            Return BuildLicenseKeySecondary(e, x, y, z, [as], by, True)
        End Function

        ''' <summary>
        ''' Same segment layout and derived-segment byte indices as BuildLicenseKey. The z slot
        ''' reads GetFirstMacAddress, and the cache checked is _cachedKeyTwo.
        ''' </summary>
        Friend Shared Function BuildLicenseKeyPrimary(ByVal e As Boolean, ByVal x As Boolean, ByVal y As Boolean, ByVal z As Boolean, ByVal [as] As Boolean, ByVal by As Boolean, ByVal cm As Boolean) As String
            SyncLock SyncRoot
                ' The nested checks match the combined condition in BuildLicenseKey: a key shorter
                ' than 29 characters would make SliceLicenseKey's Substring calls go out of range,
                ' so a fresh key is built instead.
                If cm Then
                    If _cachedKeyTwo IsNot Nothing Then
                        If _cachedKeyTwo.Length >= 29 Then
                            Return SliceLicenseKey(_cachedKeyTwo, e, x, y, z, [as], by)
                        End If
                    End If
                End If

                Dim message As String = ""

                If [as] Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetSystemInfo()))
                    message = bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)
                Else
                    message = Features.StringLookup.GetString(644)
                End If

                If e Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetDiskSerial()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)
                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(6).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(7).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)
                End If

                If x Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetBoardUuid()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)
                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(15).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(7).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)
                End If

                If y Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetBiosInfo()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(2).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(14).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)
                End If

                ' This slot is the only one that differs from BuildLicenseKey: GetFirstMacAddress
                ' replaces GetDiskSerial2.
                If z Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetFirstMacAddress()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(1).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(9).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)
                End If

                ' The last segment ends without a separator, like every builder in this file.
                If by Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetMotherboardSerial()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640))
                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(6).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(8).ToString(Features.StringLookup.GetString(640))
                End If

                Return message
            End SyncLock
        End Function


        ''' <summary>
        ''' Rebuilds a key from the cached string e. Each flag that is set copies the 4 characters
        ''' at offsets 0, 5, 10, 15, 20 and 25 in turn. Each flag that is clear falls back to the
        ''' same derived bytes the builders use. For example, with every flag set, segments 1 to 6
        ''' of e are copied in order, and the separators after segments 1 to 5 are re-added from the
        ''' lookup rather than taken from e.
        ''' </summary>
        Friend Shared Function SliceLicenseKey(ByVal e As String, ByVal x As Boolean, ByVal y As Boolean, ByVal z As Boolean, ByVal [as] As Boolean, ByVal by As Boolean, ByVal cm As Boolean) As String

            Dim message As String = ""

            ' by controls the first segment. Callers pass their [as] flag here, keeping the cached
            ' layout aligned with the freshly built one.
            If by Then
                message = e.Substring(0, 4) & Features.StringLookup.GetString(528)

            Else
                message = Features.StringLookup.GetString(644)
            End If

            ' Offset 5 skips the first 4-character segment and its 1-character separator. The same
            ' step of 5 gives offsets 10, 15, 20 and 25 below.
            If x Then
                message = message & e.Substring(5, 4) & Features.StringLookup.GetString(528)

            Else
                Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                message = message & bytes(6).ToString(Features.StringLookup.GetString(640))
                message = message & bytes(7).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

            End If

            If y Then
                message = message & e.Substring(10, 4) & Features.StringLookup.GetString(528)

            Else
                Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                message = message & bytes(15).ToString(Features.StringLookup.GetString(640))
                message = message & bytes(7).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

            End If

            If z Then
                message = message & e.Substring(15, 4) & Features.StringLookup.GetString(528)

            Else
                Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                message = message & bytes(2).ToString(Features.StringLookup.GetString(640))
                message = message & bytes(14).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

            End If

            If [as] Then
                message = message & e.Substring(20, 4) & Features.StringLookup.GetString(528)

            Else
                Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                message = message & bytes(1).ToString(Features.StringLookup.GetString(640))
                message = message & bytes(9).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

            End If

            ' The sixth segment takes characters 25 to 28 of e, so e must hold at least 29
            ' characters. The callers check that before slicing.
            If cm Then
                message = message & e.Substring(25, 4)
            Else
                Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                message = message & bytes(6).ToString(Features.StringLookup.GetString(640))
                message = message & bytes(8).ToString(Features.StringLookup.GetString(640))

            End If

            ' The separator after each of the first five segments comes from the lookup, not from
            ' e.
            Return message
        End Function


        ''' <summary>
        ''' Same layout as the other two builders, using _cachedKeyThree. GetMacAddress fills the x
        ''' slot and GetAdapterMacAddress fills the z slot.
        ''' </summary>
        Friend Shared Function BuildLicenseKeySecondary(ByVal e As Boolean, ByVal x As Boolean, ByVal y As Boolean, ByVal z As Boolean, ByVal [as] As Boolean, ByVal by As Boolean, ByVal cm As Boolean) As String
            SyncLock SyncRoot
                ' A cached key is used only when cm is set and the key is long enough to slice.
                ' Otherwise the code falls through and queries each enabled source again.
                If cm Then
                    If _cachedKeyThree IsNot Nothing Then
                        If _cachedKeyThree.Length >= 29 Then
                            Return SliceLicenseKey(_cachedKeyThree, e, x, y, z, [as], by)

                        End If

                    End If

                End If


                Dim message As String = ""
                If [as] Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetSystemInfo()))
                    message = bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                Else
                    message = Features.StringLookup.GetString(644)
                End If

                If e Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetDiskSerial()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(6).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(7).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                End If

                ' The x slot reads GetMacAddress here, where the other two builders read
                ' GetBoardUuid.
                If x Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetMacAddress()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(15).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(7).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                End If

                If y Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetBiosInfo()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(2).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(14).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                End If

                ' The z slot reads GetAdapterMacAddress, the third source used for this slot
                ' across the three builders.
                If z Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetAdapterMacAddress()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(1).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(9).ToString(Features.StringLookup.GetString(640)) & Features.StringLookup.GetString(528)

                End If

                ' The by slot reads GetMotherboardSerial in all three builders and closes the key
                ' without a trailing separator.
                If by Then
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(GetMotherboardSerial()))
                    message = message & bytes(3).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(11).ToString(Features.StringLookup.GetString(640))

                Else
                    Dim bytes() As Byte = Features.StringLookup.TransformBytes(Encoding.Unicode.GetBytes(message))
                    message = message & bytes(6).ToString(Features.StringLookup.GetString(640))
                    message = message & bytes(8).ToString(Features.StringLookup.GetString(640))

                End If

                ' The key is returned without being written to _cachedKeyThree.
                Return message
            End SyncLock
        End Function

    End Class
End Namespace
