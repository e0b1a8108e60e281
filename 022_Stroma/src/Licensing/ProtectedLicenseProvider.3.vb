' Supplies the license provider's helpers for reading assembly metadata, showing messages to the
' user, locating the entry executable and composing machine keys. Three key builders assemble six
' segments in a fixed order under SecondaryLock: primary, serial, network, hardware, storage and
' board. Each segment comes from an identifier string passed through ResourceCrypto.ld. When
' BuildKeyV1 or BuildKeyV2 is given a stored key of at least 29 characters, it hands off to
' FormatCachedKey, which copies the included segments and derives the excluded ones exactly as the
' builders do. BuildKeyForMode chooses BuildKeyV2 or BuildKeyV3 from GetKeyMode, and
' GetAssemblyPath keeps its result in _cachedEntryPath so later calls skip the lookup.
Imports Licensing.d
Imports System.Text
Imports System.IO
Imports System.Windows.Forms

Namespace Licensing
Partial Friend Class ProtectedLicenseProvider
    Inherits System.ComponentModel.LicenseProvider

    ''' <summary>
    ''' Returns the text of the first attribute of the requested kind on the given assembly.
    ''' System.Version and AssemblyName act as selectors for the assembly's version and simple name
    ''' rather than as attribute types. If the assembly lacks the attribute, the (0) index throws
    ''' and the Catch turns that into an empty string. An unrecognised selector falls through to the
    ''' final empty return.
    ''' </summary>
    Private Function GetAssemblyAttribute(ByVal assembly As Reflection.Assembly, ByVal attributeType As Type) As String
      Try
        If attributeType Is GetType(System.Reflection.AssemblyCompanyAttribute) Then
          Dim myCompanyAttr As System.Reflection.AssemblyCompanyAttribute = CType(assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyCompanyAttribute)
          Return myCompanyAttr.Company.ToString
        ElseIf attributeType Is GetType(System.Reflection.AssemblyCopyrightAttribute) Then
          Dim myCopyrightAttr As System.Reflection.AssemblyCopyrightAttribute = CType(assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyCopyrightAttribute)
          Return myCopyrightAttr.Copyright.ToString
        ElseIf attributeType Is GetType(System.Reflection.AssemblyDescriptionAttribute) Then
          Dim myDescrAttr As System.Reflection.AssemblyDescriptionAttribute = CType(assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyDescriptionAttribute)
          Return myDescrAttr.Description.ToString
        ElseIf attributeType Is GetType(System.Reflection.AssemblyProductAttribute) Then
          Dim myProdAttr As System.Reflection.AssemblyProductAttribute = CType(assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyProductAttribute)
          Return myProdAttr.Product.ToString
        ElseIf attributeType Is GetType(System.Reflection.AssemblyTitleAttribute) Then
          Dim myTitleAttr As System.Reflection.AssemblyTitleAttribute = CType(assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyTitleAttribute)
          Return myTitleAttr.Title.ToString
        ElseIf attributeType Is GetType(System.Reflection.AssemblyTrademarkAttribute) Then
          Dim myTmAttr As System.Reflection.AssemblyTrademarkAttribute = CType(assembly.GetCustomAttributes(attributeType, False)(0), System.Reflection.AssemblyTrademarkAttribute)
          Return myTmAttr.Trademark.ToString
        ElseIf attributeType Is GetType(System.Version) Then
          Dim myVersion As System.Version
          myVersion = assembly.GetName.Version
          ' The version text has two configured substrings removed before it is returned.
          ' Version.ToString itself includes only the components that were defined.
          Return myVersion.ToString.Replace(ResourceCrypto.lg(232), "").Replace(ResourceCrypto.lg(236), "")
        ElseIf attributeType Is GetType(System.Reflection.AssemblyName) Then
          Return assembly.GetName.Name
        End If
      Catch
        Return ""
      End Try
      Return ""
    End Function

    ''' <summary>
    ''' Delivers a message by the first route that works: a static member on a marked type in this
    ''' assembly, then a standard message box, then WriteFallbackMessage. The outer Try means the
    ''' method never throws to its caller.
    ''' </summary>
    Friend Shared Sub ShowMessage(ByVal message As String)
      Try
        Try
          Dim t As Type = GetType(ProtectedLicenseProvider)
          ' The scan covers every type in the assembly that declares ProtectedLicenseProvider, not
          ' the caller's assembly.
          Dim Catalogs() As Type = t.Assembly.GetTypes

          Dim i As Integer
          For i = 0 To Catalogs.Length - 1
            Dim o As Object
            ' Attributes are matched by full type name rather than by type, so the marker type
            ' needs no compile-time reference. Only attributes declared directly on the type
            ' count, because inherit is False.
            For Each o In Catalogs(i).GetCustomAttributes(False)
              If o.GetType().FullName = "TypeMarkerAttributes.SingleUseTypeAttribute" Then
                ' A Nothing target means the named member must be static, and the message is its
                ' only argument. The first marked type ends the method, so no dialog appears and
                ' no later marked type is tried.
                Catalogs(i).InvokeMember(ResourceCrypto.lg(240), Reflection.BindingFlags.InvokeMethod, Nothing, Nothing, New Object() {message})
                Return
              End If
            Next
          Next
        Catch
        End Try

        ' Reached when no marked type exists or the reflection scan threw. The empty Catch above
        ' swallows failures such as unloadable types or a missing member, so the standard dialog
        ' still gets its turn.
        Try
          MessageBox.Show(message)
        Catch
          ' Used only when the message box itself fails. The text is wrapped between two
          ' configured strings before being handed on.
          WriteFallbackMessage(ResourceCrypto.lg(244) & message & ResourceCrypto.lg(248))
        End Try
      Catch
      End Try
    End Sub

    Friend Shared Sub WriteFallbackMessage(ByVal message As String)

    End Sub

    ''' <summary>
    ''' Resolves the entry executable's path once and stores it in _cachedEntryPath. A failure
    ''' returns an empty string without caching, so the next call tries again.
    ''' </summary>
    Private Shared Function GetAssemblyPath() As String
      Try
        If _cachedEntryPath Is Nothing Then
          Dim myAssembly As System.Reflection.Assembly
          Dim myCodebase As String
          Dim myUrl As Uri
          myAssembly = Reflection.Assembly.GetEntryAssembly
          ' GetEntryAssembly returns Nothing when the process was started from unmanaged code, so
          ' the path is read from the Win32 module table instead.
          If myAssembly Is Nothing Then
            Try
              Dim s As New StringBuilder(260)
              ' A null module handle makes GetModuleFileName report the executable of the current
              ' process. The builder's capacity of 260 characters bounds the path it can receive.
              GetModuleFileName(IntPtr.Zero, s, s.Capacity)
              _cachedEntryPath = Path.GetFullPath(s.ToString)
            Catch
              myCodebase = myAssembly.EscapedCodeBase
              myUrl = New Uri(myCodebase)
              If myUrl.Scheme = ResourceCrypto.lg(252) Then
                _cachedEntryPath = ToLocalFilePath(myCodebase)
              Else
                _cachedEntryPath = myUrl.ToString
              End If
            End Try

            ' This branch returns immediately so the code-base handling below, which needs a
            ' non-null assembly, is skipped.
            Return _cachedEntryPath
          End If

          ' EscapedCodeBase is a URI. For the scheme matching the configured string it becomes a
          ' local path; any other scheme is kept as URI text.
          myCodebase = myAssembly.EscapedCodeBase
          myUrl = New Uri(myCodebase)
          If myUrl.Scheme = ResourceCrypto.lg(252) Then
            _cachedEntryPath = ToLocalFilePath(myCodebase)
          Else
            _cachedEntryPath = myUrl.ToString
          End If
        End If
        Return _cachedEntryPath
      Catch
        Return ""
      End Try
    End Function

    Friend Shared Function ToLocalFilePath(ByVal path As String) As String
      Dim myUrl As Uri
      myUrl = New Uri(path)
      Return myUrl.LocalPath & myUrl.Fragment
    End Function

    ''' <summary>
    ''' Builds the six-segment key from live identifiers unless useStoredKey is set and LicenseOwner
    ''' holds a usable stored key. The whole build runs under SecondaryLock so concurrent callers do
    ''' not interleave.
    ''' </summary>
    Friend Shared Function BuildKeyV1(ByVal includeSerial As Boolean, ByVal includeNetwork As Boolean, ByVal includeHardware As Boolean, ByVal includeStorage As Boolean, ByVal includePrimary As Boolean, ByVal includeBoard As Boolean, ByVal useStoredKey As Boolean) As String
      SyncLock SecondaryLock
        ' 29 is the shortest stored key FormatCachedKey can read: its last segment is
        ' Substring(25, 4), which ends at index 28.
        If useStoredKey AndAlso LicenseOwner IsNot Nothing AndAlso LicenseOwner.Length >= 29 Then
          Return FormatCachedKey(LicenseOwner, includeSerial, includeNetwork, includeHardware, includeStorage, includePrimary, includeBoard)
        End If

        Dim result As String = ""

        If includePrimary Then
          ' Each included identifier is encoded as UTF-16 and transformed by ld, and only the
          ' bytes at positions 3 and 11 are formatted into the key. If ld returns fewer than 12
          ' bytes, the indexing throws and the exception leaves the method.
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetPrimaryId()))
          result = SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          ' Without a primary id, the key starts from a fixed configured string, and every later
          ' filler segment is derived from it.
          result = ResourceCrypto.lg(260)
        End If

        If includeSerial Then
          Dim n1 As Date = Date.Now
          Dim lt1 As Boolean = (Date.Now > n1)

          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetSerialNumber()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          ' An excluded segment is not blank: it is derived from the key text built so far, here
          ' bytes 6 and 7 of ld's output. Each filler therefore depends on all earlier segments,
          ' and reordering the blocks changes every later filler.
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          result &= SafeChars(6).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(7).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        End If

        If includeNetwork Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetAdapterMacAddress()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          ' The network filler reads byte 15, so ld of the partial key must yield at least 16
          ' bytes here.
          result &= SafeChars(15).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(7).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        End If

        If includeHardware Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetCompositeHardwareId()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          ' The hardware filler uses bytes 2 and 14 of the partial key's transform.
          result &= SafeChars(2).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(14).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        End If


        If includeStorage Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetStorageIdV1()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          ' The storage filler uses bytes 1 and 9.
          result &= SafeChars(1).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(9).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        End If


        If includeBoard Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetBoardId()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          ' The board segment is last and gets no separator, which keeps the layout at six groups
          ' with five separators between them.
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256))
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          ' The board filler uses bytes 6 and 8, the same transform applied to the five segments
          ' before it.
          result &= SafeChars(6).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(8).ToString(ResourceCrypto.lg(256))
        End If

        Return result
      End SyncLock
    End Function


    Friend Shared Function GetKeyName() As String
      ' Returns a fixed configured name.
      Return ResourceCrypto.lg(168)
    End Function

    Friend Shared Function GetKeyMode() As String
      ' Returns a fixed configured string, so BuildKeyForMode makes the same choice on every call.
      Return ResourceCrypto.lg(264)
    End Function

    Friend Shared Function BuildKeyForMode(ByVal includeSerial As Boolean, ByVal includeNetwork As Boolean, ByVal includeHardware As Boolean, ByVal includeStorage As Boolean, ByVal includePrimary As Boolean, ByVal includeBoard As Boolean) As String
      ' Both branches pass useStoredKey as True, so a stored key for the chosen variant takes
      ' priority over live identifiers.
      If GetKeyMode() = ResourceCrypto.lg(268) Then
        Return BuildKeyV2(includeSerial, includeNetwork, includeHardware, includeStorage, includePrimary, includeBoard, True)
      Else
        Return BuildKeyV3(includeSerial, includeNetwork, includeHardware, includeStorage, includePrimary, includeBoard, True)
      End If
    End Function

    ''' <summary>
    ''' Uses the same segment order, byte positions and filler rules as BuildKeyV1. It reads its
    ''' stored key from LicenseEdition and its storage id from GetStorageIdV2. With useStoredKey
    ''' False, V1 and V2 produce the same key whenever the two storage ids are equal.
    ''' </summary>
    Friend Shared Function BuildKeyV2(ByVal includeSerial As Boolean, ByVal includeNetwork As Boolean, ByVal includeHardware As Boolean, ByVal includeStorage As Boolean, ByVal includePrimary As Boolean, ByVal includeBoard As Boolean, ByVal useStoredKey As Boolean) As String
      SyncLock SecondaryLock
        If useStoredKey AndAlso LicenseEdition IsNot Nothing AndAlso LicenseEdition.Length >= 29 Then
          Return FormatCachedKey(LicenseEdition, includeSerial, includeNetwork, includeHardware, includeStorage, includePrimary, includeBoard)
        End If

        Dim result As String = ""

        If includePrimary Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetPrimaryId()))
          result = SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          result = ResourceCrypto.lg(260)
        End If

        If includeSerial Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetSerialNumber()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          result &= SafeChars(6).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(7).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        End If

        If includeNetwork Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetAdapterMacAddress()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          result &= SafeChars(15).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(7).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        End If

        If includeHardware Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetCompositeHardwareId()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          result &= SafeChars(2).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(14).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        End If


        If includeStorage Then
          ' The only live identifier that differs from BuildKeyV1.
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetStorageIdV2()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          result &= SafeChars(1).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(9).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        End If

        If includeBoard Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetBoardId()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256))
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          result &= SafeChars(6).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(8).ToString(ResourceCrypto.lg(256))
        End If

        Return result
      End SyncLock
    End Function


    ''' <summary>
    ''' Rebuilds a key from a stored one. Included segments are copied as four-character groups at
    ''' offsets 0, 5, 10, 15, 20 and 25, a stride of five that skips each stored separator. The
    ''' separators are re-emitted, and excluded segments are derived with the builders' byte
    ''' positions.
    ''' </summary>
    Friend Shared Function FormatCachedKey(ByVal cachedKey As String, ByVal includeSerial As Boolean, ByVal includeNetwork As Boolean, ByVal includeHardware As Boolean, ByVal includeStorage As Boolean, ByVal includePrimary As Boolean, ByVal includeBoard As Boolean) As String
      Dim result As String = ""

      If includePrimary Then
        ' For a 29-character key, the primary group is characters 0–3, serial 5–8, network 10–13,
        ' hardware 15–18, storage 20–23 and board 25–28.
        result = cachedKey.Substring(0, 4) & ResourceCrypto.lg(144)
      Else
        result = ResourceCrypto.lg(260)
      End If

      If includeSerial Then
        result &= cachedKey.Substring(5, 4) & ResourceCrypto.lg(144)
      Else
        ' Fillers read the result being built, not cachedKey. A filler therefore matches the
        ' builder's output only when the text before it is identical, and an excluded primary
        ' shifts every later filler.
        Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
        result &= SafeChars(6).ToString(ResourceCrypto.lg(256))
        result &= SafeChars(7).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
      End If

      If includeNetwork Then
        result &= cachedKey.Substring(10, 4) & ResourceCrypto.lg(144)
      Else
        Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
        result &= SafeChars(15).ToString(ResourceCrypto.lg(256))
        result &= SafeChars(7).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
      End If

      If includeHardware Then
        result &= cachedKey.Substring(15, 4) & ResourceCrypto.lg(144)
      Else
        Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
        result &= SafeChars(2).ToString(ResourceCrypto.lg(256))
        result &= SafeChars(14).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
      End If

      If includeStorage Then
        result &= cachedKey.Substring(20, 4) & ResourceCrypto.lg(144)
      Else
        Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
        result &= SafeChars(1).ToString(ResourceCrypto.lg(256))
        result &= SafeChars(9).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
      End If

      If includeBoard Then
        ' The board group is appended without a separator, matching the builders' final segment.
        result &= cachedKey.Substring(25, 4)
      Else
        Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
        ' Uses the same bytes 6 and 8 as the builders' board filler, so the output layout stays
        ' six groups regardless of which flags are set.
        result &= SafeChars(6).ToString(ResourceCrypto.lg(256))
        result &= SafeChars(8).ToString(ResourceCrypto.lg(256))
      End If

      Return result
    End Function

    ''' <summary>
    ''' Live segments are built as in BuildKeyV2, except that the network segment comes from
    ''' GetNetworkId and the storage segment from GetStorageIdV3. Its stored key is checked in
    ''' LicenseSerial.
    ''' </summary>
    Friend Shared Function BuildKeyV3(ByVal includeSerial As Boolean, ByVal includeNetwork As Boolean, ByVal includeHardware As Boolean, ByVal includeStorage As Boolean, ByVal includePrimary As Boolean, ByVal includeBoard As Boolean, ByVal useStoredKey As Boolean) As String
      SyncLock SecondaryLock
        If useStoredKey AndAlso LicenseSerial IsNot Nothing AndAlso LicenseSerial.Length >= 29 Then
          FormatCachedKey(LicenseSerial, includeSerial, includeNetwork, includeHardware, includeStorage, includePrimary, includeBoard)
        End If

        Dim result As String = ""

        If includePrimary Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetPrimaryId()))
          result = SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          result = ResourceCrypto.lg(260)
        End If

        If includeSerial Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetSerialNumber()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          result &= SafeChars(6).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(7).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        End If

        If includeNetwork Then
          ' Network source for this variant, in place of the adapter MAC address used by
          ' BuildKeyV1 and BuildKeyV2.
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetNetworkId()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          result &= SafeChars(15).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(7).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        End If

        If includeHardware Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetCompositeHardwareId()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          result &= SafeChars(2).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(14).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        End If


        If includeStorage Then
          ' Storage source for this variant. Every other included segment reads the same
          ' identifier as in BuildKeyV2.
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetStorageIdV3()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          result &= SafeChars(1).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(9).ToString(ResourceCrypto.lg(256)) & ResourceCrypto.lg(144)
        End If


        If includeBoard Then
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(GetBoardId()))
          result &= SafeChars(3).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(11).ToString(ResourceCrypto.lg(256))
        Else
          Dim SafeChars() As Byte = ResourceCrypto.ld(System.Text.Encoding.Unicode.GetBytes(result))
          ' Board filler with bytes 6 and 8, identical to the other builders. Keys from different
          ' variants therefore differ only where their network or storage inputs differ.
          result &= SafeChars(6).ToString(ResourceCrypto.lg(256))
          result &= SafeChars(8).ToString(ResourceCrypto.lg(256))
        End If

        Return result
      End SyncLock
    End Function

  End Class
End Namespace
