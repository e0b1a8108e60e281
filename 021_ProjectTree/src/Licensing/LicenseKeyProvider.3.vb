' Derives machine-bound license keys and a few host details for a license provider. Three builders
' (primary, secondary, tertiary) assemble a key of six groups joined by ResourceStrings.sr(320)
' while holding the shared CacheLock. Each group comes either from two bytes of ResourceStrings.so
' applied to a hardware identifier, or, when that identifier's flag is off, from bytes of the key
' built so far. When the caller asks for it and a cached key of at least 29 characters exists,
' FormatLicenseKey slices groups out of that cache instead of querying the machine. Helpers read
' assembly metadata, resolve and cache the running program's path in LicenseFilePath, and show
' messages through a reflection-found handler with MessageBox as the fallback.
Imports System.IO
Imports System.Reflection
Imports System.EventArgs
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Text
Imports DevComponents.DotNetBar
Imports System.Security.Cryptography
Imports Resources2

Namespace Licensing
Partial Friend Class LicenseKeyProvider
    Inherits LicenseProvider

#Region "定义全局变量"

#End Region

    ''' <summary>
    ''' Returns one piece of assembly metadata chosen by infoType. The six attribute types read the
    ''' first attribute of that type declared directly on the assembly, since inherit is False.
    ''' Version gives the version text, and AssemblyName gives the simple name.
    ''' </summary>
    Private Function GetAssemblyAttributeValue(ByVal targetAssembly As Assembly, ByVal infoType As Type) As String
        Try
            ' Each branch compares with Is, so only these exact Type objects match; a subclass of
            ' one of these attributes falls through to the empty result.
            If infoType Is GetType(AssemblyCompanyAttribute) Then
                Dim customAttributes As Object() = targetAssembly.GetCustomAttributes(infoType, False)
                Dim obj As AssemblyCompanyAttribute = Nothing

                ' If the assembly lacks the attribute, the array is empty and indexing 0 throws;
                ' the Catch below turns that into an empty string, and the same holds for every
                ' attribute branch.
                obj = CType(customAttributes(0), AssemblyCompanyAttribute)

                Return obj.Company.ToString
            End If
            If infoType Is GetType(AssemblyCopyrightAttribute) Then
                Dim obj2 As AssemblyCopyrightAttribute = Nothing
                Dim objArray2 As Object() = targetAssembly.GetCustomAttributes(infoType, False)

                obj2 = CType(objArray2(0), AssemblyCopyrightAttribute)

                Return obj2.Copyright.ToString
            End If
            If infoType Is GetType(AssemblyDescriptionAttribute) Then
                Dim obj3 As AssemblyDescriptionAttribute = Nothing
                Dim objArray3 As Object() = targetAssembly.GetCustomAttributes(infoType, False)

                obj3 = CType(objArray3(0), AssemblyDescriptionAttribute)

                Return obj3.Description.ToString
            End If
            If infoType Is GetType(AssemblyProductAttribute) Then
                Dim obj4 As AssemblyProductAttribute = Nothing
                Dim objArray4 As Object() = targetAssembly.GetCustomAttributes(infoType, False)

                obj4 = CType(objArray4(0), AssemblyProductAttribute)

                Return obj4.Product.ToString
            End If
            If infoType Is GetType(AssemblyTitleAttribute) Then
                Dim obj5 As AssemblyTitleAttribute = Nothing
                Dim objArray5 As Object() = targetAssembly.GetCustomAttributes(infoType, False)

                obj5 = CType(objArray5(0), AssemblyTitleAttribute)

                Return obj5.Title.ToString
            End If
            If infoType Is GetType(AssemblyTrademarkAttribute) Then
                Dim obj6 As AssemblyTrademarkAttribute = Nothing
                Dim objArray6 As Object() = targetAssembly.GetCustomAttributes(infoType, False)

                obj6 = CType(objArray6(0), AssemblyTrademarkAttribute)

                Return obj6.Trademark.ToString
            End If
            ' Version and AssemblyName are not attributes, so they come from GetName rather than
            ' GetCustomAttributes.
            If infoType Is GetType(Version) Then
                Dim obj7 As Version = Nothing

                obj7 = targetAssembly.GetName.Version

                Return obj7.ToString.Replace(ResourceStrings.sr(408), "").Replace(ResourceStrings.sr(412), "")
            Else
                If infoType Is GetType(AssemblyName) Then
                    Return targetAssembly.GetName.Name
                End If
            End If
        Catch
            ' Swallows every failure, including a missing attribute or a Nothing assembly, so
            ' callers always receive a string.
            Return ""
        End Try

        ' Reached only when infoType matches none of the listed types.
        Return ""
    End Function

#Region "显示消息对话框"

    ''' <summary>
    ''' 显示消息对话框
    ''' </summary>
    ''' <param name="message"></param>
    ''' <remarks></remarks>
    Friend Shared Sub ShowMessage(ByVal message As String)
        ' The outer Try swallows anything left over, so ShowMessage never throws to its caller.
        Try
            Try
                ' Scans every type in the assembly that defines ImportMsg for one marked by a
                ' custom attribute whose full type name equals the fixed string below. The first
                ' such type handles the message and the method returns, so MessageBox is used only
                ' when no marked type is found or reflection fails.
                Dim customAttributes As System.Reflection.Assembly = GetType(ImportMsg).Assembly
                Dim objArray As Type() = customAttributes.GetTypes
                For tI As Integer = 0 To objArray.Length - 1
                    Dim prop_Definite_constant As Object
                    For Each prop_Definite_constant In objArray(tI).GetCustomAttributes(False)
                        If (prop_Definite_constant.GetType.FullName = "AHFMFKIHEOLAAGGAMEBEMIGOFACDKLHOAGPP.AHAECFMDKPDHBEMELAIENJGMLJLPJCOAOFBK") Then
                            Dim attributes As System.Type = objArray(tI)


                            ' Calls the method named by ResourceStrings.sr(416) with the message
                            ' as its single argument. The target is Nothing, so that member must
                            ' be Shared. If the call throws, the empty Catch drops the error and
                            ' execution moves on to the MessageBox fallback.
                            attributes.InvokeMember(ResourceStrings.sr(416), BindingFlags.InvokeMethod, Nothing,
                                                    Nothing, New Object() {message})
                            Return
                        End If
                    Next
                Next
            Catch ex As Exception

            End Try

            '通过系统缺省的方式显示提示信息
            Try
                ' Reached when no marked type was found or the reflective call failed.
                MessageBox.Show(message)
            Catch ex As Exception
                ' Last resort when the dialog itself cannot be shown; the message is wrapped
                ' between ResourceStrings.sr(420) and sr(424).
                WriteFallbackMessage(ResourceStrings.sr(420) & message & ResourceStrings.sr(424))

            End Try

        Catch
        End Try
    End Sub

    Friend Shared Sub WriteFallbackMessage(ByVal message As String)
    End Sub

#End Region

#Region "获取运行程序启动的路径"

    ''' <summary>
    ''' Returns the full path of the running program's file and stores it in the shared
    ''' LicenseFilePath, so later calls reuse it. Any exception yields an empty string.
    ''' </summary>
    Private Shared Function GetAssemblyLocation() As String

        Try
            ' Is vbNullString tests for Nothing, so only a never-set cache triggers the lookup.
            If LicenseFilePath Is vbNullString Then
                Dim entryAssembly As Assembly = Assembly.GetEntryAssembly

                ' GetEntryAssembly returns Nothing when the process was started from unmanaged
                ' code, so the path is then taken from the process's own executable module.
                If entryAssembly Is Nothing Then
                    Try
                        Const MaxPathLength As Integer = 260


                        Dim lpBuffer As New StringBuilder(MaxPathLength)
                        ' With a null module handle, GetModuleFileName reports the path of the
                        ' executable that started the process. The buffer holds up to 260
                        ' characters, the Win32 MAX_PATH limit, and GetFullPath normalises the
                        ' result.
                        GetModuleFileName(IntPtr.Zero, lpBuffer, lpBuffer.Capacity)
                        LicenseFilePath = System.IO.Path.GetFullPath(lpBuffer.ToString())
                        Return LicenseFilePath
                    Catch
                        Dim s As String = entryAssembly.EscapedCodeBase

                        Dim uri As New Uri(s)

                        If uri.Scheme = ResourceStrings.sr(428) Then
                            LicenseFilePath = ToLocalFilePath(s)
                        Else
                            LicenseFilePath = uri.ToString
                        End If
                        Return LicenseFilePath

                    End Try

                End If


                ' EscapedCodeBase is the assembly's location as an escaped URI. For the scheme in
                ' ResourceStrings.sr(428) it is converted to a local path; otherwise the URI text
                ' itself is kept.
                Dim strEscapedCodeBase As String = entryAssembly.EscapedCodeBase

                Dim codeBaseUri As New Uri(strEscapedCodeBase)

                If codeBaseUri.Scheme = ResourceStrings.sr(428) Then
                    LicenseFilePath = ToLocalFilePath(strEscapedCodeBase)
                Else
                    LicenseFilePath = codeBaseUri.ToString
                End If

            End If

            ' Returns the cached value directly when it was already set.
            Return LicenseFilePath
        Catch
            Return ""
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Converts a URI string to a local path. Uri.LocalPath leaves out any #fragment, so the
    ''' fragment is appended to keep that part of the location.
    ''' </summary>
    Friend Shared Function ToLocalFilePath(ByVal s As String) As String
        Dim uri As New Uri(s)
        Return uri.LocalPath + uri.Fragment

    End Function

    ''' <summary>
    ''' Builds the primary key, one group per flag, in the order IsUse5 (QueryDriveInfo), IsUse1
    ''' (QueryBiosSerial), IsUse2 (QueryDiskSerial), IsUse3 (QuerySystemInfo), IsUse4
    ''' (GetPhysicalDiskSerial) and IsUse6 (GetMachineGuid). Holding CacheLock serialises it with
    ''' the other builders that read the shared cached keys.
    ''' </summary>
    Friend Shared Function BuildPrimaryKey(ByVal IsUse1 As Boolean, ByVal IsUse2 As Boolean,
                                           ByVal IsUse3 As Boolean, ByVal IsUse4 As Boolean,
                                           ByVal IsUse5 As Boolean, ByVal IsUse6 As Boolean,
                                           ByVal IsUseNew As Boolean) As String
        SyncLock CacheLock
            ' Applies when IsUseNew is set and ProductKey has at least 29 characters: six
            ' 4-character groups at offsets 0, 5, 10, 15, 20 and 25, the last ending at index 28.
            ' In that case FormatLicenseKey slices groups from the cache instead of querying the
            ' machine.
            If IsUseNew AndAlso ProductKey IsNot vbNullString AndAlso ProductKey.Length >= 29 Then
                Return FormatLicenseKey(ProductKey, IsUse1, IsUse2, IsUse3, IsUse4, IsUse5, IsUse6)
            End If


            ' The key grows by appending, and disabled groups read it back, so the order of the
            ' steps below determines the result.
            Dim ffa As String = ""

            ' The first group is bytes 3 and 11 of ResourceStrings.so applied to the UTF-16 bytes
            ' of the drive info, each formatted with ResourceStrings.sr(432). When the flag is
            ' off, the fixed text ResourceStrings.sr(436) is used instead.
            If IsUse5 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(QueryDriveInfo()))

                ffa = fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                ffa = ResourceStrings.sr(436)
            End If


            If IsUse1 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(QueryBiosSerial()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                ' With IsUse1 off, the group is derived from the key so far, using bytes 6 and 7.
                ' Each disabled position uses its own index pair (6/7, 15/7, 2/14, 1/9, 6/8), so
                ' its value depends on every group before it.
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(6).ToString(ResourceStrings.sr(432)) & fff(7).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            End If


            If IsUse2 Then
                ' Index 11 here, and index 15 in a disabled branch, need the array from
                ' ResourceStrings.so to hold at least 12 or 16 bytes. Nothing here catches an
                ' IndexOutOfRangeException, so it reaches the caller after SyncLock releases the
                ' lock.
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(QueryDiskSerial()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(15).ToString(ResourceStrings.sr(432)) & fff(7).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            End If


            If IsUse3 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(QuerySystemInfo()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(2).ToString(ResourceStrings.sr(432)) & fff(14).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            End If


            If IsUse4 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(GetPhysicalDiskSerial()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(1).ToString(ResourceStrings.sr(432)) & fff(9).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            End If


            ' The sixth group ends the key, so no separator follows it.
            If IsUse6 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(GetMachineGuid()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432))
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(6).ToString(ResourceStrings.sr(432)) & fff(8).ToString(ResourceStrings.sr(432))
            End If

            ' The result is only returned; ProductKey is not updated here.
            Return ffa
        End SyncLock
    End Function

    Friend Shared Function GetProductName() As String
        Return ResourceStrings.sr(344)

    End Function


    ''' <summary>
    ''' The mode is the fixed ResourceStrings.sr(440) entry, so the branch BuildLicenseKey takes is
    ''' settled by the resource table rather than by runtime state.
    ''' </summary>
    Friend Shared Function GetLicenseMode() As String
        Return ResourceStrings.sr(440)


    End Function

    ''' <summary>
    ''' Uses the secondary builder when the mode equals ResourceStrings.sr(444) and the tertiary
    ''' builder otherwise. It always passes True, so a cached key of at least 29 characters is
    ''' consulted first.
    ''' </summary>
    Friend Shared Function BuildLicenseKey(ByVal IsUse1 As Boolean, ByVal IsUse2 As Boolean,
                                           ByVal IsUse3 As Boolean, ByVal IsUse4 As Boolean,
                                           ByVal IsUse5 As Boolean, ByVal IsUse6 As Boolean) As String
        If GetLicenseMode() = ResourceStrings.sr(444) Then

            Return BuildSecondaryKey(IsUse1, IsUse2, IsUse3, IsUse4, IsUse5, IsUse6, True)

        Else

            Return BuildTertiaryKey(IsUse1, IsUse2, IsUse3, IsUse4, IsUse5, IsUse6, True)

        End If

    End Function

    ''' <summary>
    ''' Same construction as BuildPrimaryKey, but the cached key is CompanyName and the fifth group
    ''' (IsUse4) comes from GetAdapterMacAddress. The other sources and the disabled-group index
    ''' pairs are identical.
    ''' </summary>
    Friend Shared Function BuildSecondaryKey(ByVal IsUse1 As Boolean, ByVal IsUse2 As Boolean,
                                             ByVal IsUse3 As Boolean, ByVal IsUse4 As Boolean,
                                             ByVal IsUse5 As Boolean, ByVal IsUse6 As Boolean,
                                             ByVal IsUseNew As Boolean) As String
        SyncLock CacheLock
            If IsUseNew AndAlso CompanyName IsNot vbNullString AndAlso CompanyName.Length >= 29 Then
                Return FormatLicenseKey(CompanyName, IsUse1, IsUse2, IsUse3, IsUse4, IsUse5, IsUse6)
            End If


            Dim ffa As String = ""

            If IsUse5 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(QueryDriveInfo()))

                ffa = fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                ffa = ResourceStrings.sr(436)
            End If


            If IsUse1 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(QueryBiosSerial()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(6).ToString(ResourceStrings.sr(432)) & fff(7).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            End If


            If IsUse2 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(QueryDiskSerial()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(15).ToString(ResourceStrings.sr(432)) & fff(7).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            End If


            If IsUse3 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(QuerySystemInfo()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(2).ToString(ResourceStrings.sr(432)) & fff(14).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            End If


            If IsUse4 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(GetAdapterMacAddress()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(1).ToString(ResourceStrings.sr(432)) & fff(9).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            End If


            If IsUse6 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(GetMachineGuid()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432))

            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(6).ToString(ResourceStrings.sr(432)) & fff(8).ToString(ResourceStrings.sr(432))

            End If

            Return ffa
        End SyncLock
    End Function


    ''' <summary>
    ''' 这个函数不参加多线程操作
    ''' </summary>
    ''' <remarks></remarks>
    Friend Shared Function FormatLicenseKey(ByVal key As String,
                                            ByVal IsUse1 As Boolean, ByVal IsUse2 As Boolean,
                                            ByVal IsUse3 As Boolean, ByVal IsUse4 As Boolean,
                                            ByVal IsUse5 As Boolean, ByVal IsUse6 As Boolean) As String
        ' Rebuilds a key from a cached one. An enabled group copies four characters from key at
        ' offsets 0, 5, 10, 15, 20 or 25, skipping the characters at 4, 9, 14, 19 and 24. A
        ' disabled group is computed from the partial result with the same index pairs the
        ' builders use. For example, a 29-character key with only IsUse5 and IsUse1 set yields
        ' characters 0–3, a separator, characters 5–8, a separator, then four derived groups.
        Dim ffa As String = ""

        If IsUse5 Then

            ' The flag order mirrors the builders: IsUse5 fills the first position, not IsUse1.
            ffa = key.Substring(0, 4) & ResourceStrings.sr(320)


        Else
            ffa = ResourceStrings.sr(436)

        End If


        If IsUse1 Then
            ffa = ffa & key.Substring(5, 4) & ResourceStrings.sr(320)

        Else
            Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
            ffa = ffa & fff(6).ToString(ResourceStrings.sr(432)) & fff(7).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
        End If


        If IsUse2 Then
            ffa = ffa & key.Substring(10, 4) & ResourceStrings.sr(320)
        Else
            Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
            ffa = ffa & fff(15).ToString(ResourceStrings.sr(432)) & fff(7).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
        End If


        If IsUse3 Then
            ffa = ffa & key.Substring(15, 4) & ResourceStrings.sr(320)
        Else
            Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
            ffa = ffa & fff(2).ToString(ResourceStrings.sr(432)) & fff(14).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
        End If


        If IsUse4 Then
            ffa = ffa & key.Substring(20, 4) & ResourceStrings.sr(320)

        Else
            Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
            ffa = ffa & fff(1).ToString(ResourceStrings.sr(432)) & fff(9).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
        End If


        If IsUse6 Then
            ' Substring(25, 4) reads characters 25 to 28, so key must hold at least 29 characters
            ' whenever IsUse6 is set; otherwise Substring throws. The builders check this length
            ' before calling.
            ffa = ffa & key.Substring(25, 4)
        Else
            Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
            ffa = ffa & fff(6).ToString(ResourceStrings.sr(432)) & fff(8).ToString(ResourceStrings.sr(432))

        End If

        Return ffa


    End Function


    ''' <summary>
    ''' Same construction as the other builders, keyed by the cached LicenseKey2. The third group
    ''' (IsUse2) comes from QueryMacAddress and the fifth (IsUse4) from GetAdapterMacFromConfig. The
    ''' last parameter, named key, plays the role of IsUseNew.
    ''' </summary>
    Friend Shared Function BuildTertiaryKey(ByVal IsUse1 As Boolean, ByVal IsUse2 As Boolean,
                                            ByVal IsUse3 As Boolean, ByVal IsUse4 As Boolean,
                                            ByVal IsUse5 As Boolean, ByVal IsUse6 As Boolean, ByVal key As Boolean) As String

        SyncLock CacheLock
            If key AndAlso LicenseKey2 IsNot vbNullString AndAlso LicenseKey2.Length >= 29 Then
                FormatLicenseKey(LicenseKey2, IsUse1, IsUse2, IsUse3, IsUse4, IsUse5, IsUse6)
            End If


            Dim ffa As String = ""

            If IsUse5 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(QueryDriveInfo()))

                ffa = fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                ffa = ResourceStrings.sr(436)
            End If


            If IsUse1 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(QueryBiosSerial()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(6).ToString(ResourceStrings.sr(432)) & fff(7).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            End If


            If IsUse2 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(QueryMacAddress()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(15).ToString(ResourceStrings.sr(432)) & fff(7).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            End If


            If IsUse3 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(QuerySystemInfo()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(2).ToString(ResourceStrings.sr(432)) & fff(14).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            End If


            If IsUse4 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(GetAdapterMacFromConfig()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(1).ToString(ResourceStrings.sr(432)) & fff(9).ToString(ResourceStrings.sr(432)) & ResourceStrings.sr(320)
            End If


            If IsUse6 Then
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(GetMachineGuid()))
                ffa = ffa & fff(3).ToString(ResourceStrings.sr(432)) & fff(11).ToString(ResourceStrings.sr(432))
            Else
                Dim fff() As Byte = ResourceStrings.so(System.Text.Encoding.Unicode.GetBytes(ffa))
                ffa = ffa & fff(6).ToString(ResourceStrings.sr(432)) & fff(8).ToString(ResourceStrings.sr(432))
            End If

            Return ffa
        End SyncLock


    End Function


End Class
End Namespace
