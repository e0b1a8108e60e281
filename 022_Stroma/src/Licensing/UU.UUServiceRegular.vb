' Writes one license record to several places and reads file copies of it back, keeping whichever
' copy has the larger um value. SaveLicense turns pActual into text with uy, using EncryptionKey
' and EncryptionIv. It writes that same text to HKCU registry values, a file beside the assembly,
' lettered subdirectories in the Personal folder and on filtered drives, and a file under common
' application data. LoadLicense and ReadLicenseFromDrives pass stored text to ut on a new
' LicenseData and may replace the ByRef pActual. Every step swallows its own exceptions, so an
' unreadable or missing copy is simply skipped.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Text
Imports Microsoft.Win32

Namespace Licensing
    Partial Friend Class ProtectedLicenseProvider
        Inherits LicenseProvider

        ''' <summary>
        ''' Reads from the first directory under sPath matching a letter plus the lg(184) pattern,
        ''' trying letters after UCharCode and wrapping from Z to A.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Shared Sub ReadLicenseFromDrives(ByVal sPath As String, ByVal sKey As String, ByVal UCharCode As Integer, ByRef pActual As LicenseData)

            Try
                ' A UCharCode above 255 overflows here, and the outer Catch returns with pActual
                ' unchanged.
                Dim UCharCodeDisk As Byte = CByte(UCharCode)
                ' Twenty-six steps cover every letter once. For example, a start of 70 tries 71
                ' through 90, then 65 through 70.
                For i As Integer = 0 To 25
                    'surf the disks for another stored licence
                    UCharCodeDisk = CByte(UCharCodeDisk + 1)
                    If (UCharCodeDisk) > 90 Then UCharCodeDisk = 65
                    Dim aDir() As String = Directory.GetDirectories(sPath, Encoding.ASCII.GetString(New Byte() {UCharCodeDisk}) & d.ResourceCrypto.lg(184))
                    If Not aDir Is Nothing AndAlso aDir.Length > 0 Then
                        Try
                            Dim cTakeInfo As New LicenseData()
                            Dim sData As String = SafeReadFile(aDir(0), sKey)
                            If Not sData Is Nothing AndAlso sData.Length > 0 Then
                                cTakeInfo.ut(sData, EncryptionKey, EncryptionIv)
                                ' When nothing is loaded yet, the candidate is taken, and the
                                ' following comparison is then false. On equal um values, the
                                ' current record is kept.
                                If pActual Is Nothing Then pActual = cTakeInfo
                                If cTakeInfo.um > pActual.um Then
                                    pActual = cTakeInfo
                                End If
                            End If
                        Catch
                        End Try
                        ' Only the first matching letter is used, even if reading or ut failed for
                        ' it.
                        Exit For
                    End If
                Next
            Catch
            End Try

        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Sub LoadLicense(ByRef pActual As LicenseData, ByVal sKey As String, ByVal bMayLoadRegistry As Boolean)

            ' Reads the LicenseKey file first, then the DerivedKey file, and the second replaces
            ' the first only if its um is larger.
            LoadLicenseFromCommonData(pActual, sKey, LicenseKey)
            If bMayLoadRegistry Then LoadLicenseFromCommonData(pActual, sKey, DerivedKey)

        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Sub LoadLicenseFromCommonData(ByRef pActual As LicenseData, ByVal sKey As String, ByVal sRegName As String)

            Try
                Dim zDet As String = LicenseSettings.sv
                ' The path pieces are concatenated with no separator, so any separator must come
                ' from zDet or sRegName.
                If sKey IsNot Nothing Then zDet = sKey
                If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & zDet & sRegName) Then
                    Dim cTakeInfo As New LicenseData()
                    ' The file is decoded as UTF-16, matching how SaveLicense encodes it.
                    cTakeInfo.ut(Encoding.Unicode.GetString(ReadAllBytesFromFile(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & zDet & sRegName)), EncryptionKey, EncryptionIv)
                    If pActual Is Nothing Then pActual = cTakeInfo
                    If cTakeInfo.um > pActual.um Then
                        pActual = cTakeInfo
                    End If
                End If
            Catch
            End Try

        End Sub

        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Sub SaveLicense(ByRef pActual As LicenseData, ByVal pType As Type, ByVal bMayLoadRegistry As Boolean, ByVal sRegName As String)

            ' A Nothing or empty sRegName falls back to LicenseKey for every location below.
            Dim sRegNameFinal As String = LicenseKey
            If sRegName IsNot Nothing AndAlso sRegName.Length > 0 Then sRegNameFinal = sRegName
            ' Each location has its own Try, so a failure in one write does not stop the later
            ' ones.
            If bMayLoadRegistry Then
                Try
                    Dim sOpenSubKey As String = LicenseSettings.ss
                    Dim sValueSubKey As String = DerivedKey & d.ResourceCrypto.lg(164)
                    ' Opened read-only just to test existence and created if absent. It is then
                    ' reopened writable, because SetValue needs write access.
                    Dim pRegistryKey As RegistryKey = Registry.CurrentUser.OpenSubKey(sOpenSubKey & sValueSubKey, False)
                    If pRegistryKey Is Nothing Then pRegistryKey = Registry.CurrentUser.CreateSubKey(sOpenSubKey & sValueSubKey)
                    pRegistryKey = Registry.CurrentUser.OpenSubKey(sOpenSubKey & sValueSubKey, True)
                    If pRegistryKey IsNot Nothing Then
                        Dim sData As String = pActual.uy(EncryptionKey, EncryptionIv)
                        pRegistryKey.SetValue(d.ResourceCrypto.lg(172), sData)
                        pRegistryKey.Close()
                    End If
                Catch
                End Try
            End If
            Try
                Dim sOpenSubKey As String = LicenseSettings.ss
                Dim sValueSubKey As String = sRegNameFinal & d.ResourceCrypto.lg(164)
                Dim pRegistryKey As RegistryKey = Registry.CurrentUser.OpenSubKey(sOpenSubKey & sValueSubKey, False)
                If pRegistryKey Is Nothing Then pRegistryKey = Registry.CurrentUser.CreateSubKey(sOpenSubKey & sValueSubKey)
                pRegistryKey = Registry.CurrentUser.OpenSubKey(sOpenSubKey & sValueSubKey, True)
                If pRegistryKey IsNot Nothing Then
                    Dim sData As String = pActual.uy(EncryptionKey, EncryptionIv)
                    pRegistryKey.SetValue(d.ResourceCrypto.lg(172), sData)
                    pRegistryKey.Close()
                End If
            Catch
            End Try
            Try
                If (d.ResourceCrypto.lk(pType.Assembly).ToString).Length > 0 AndAlso File.Exists(d.ResourceCrypto.lk(pType.Assembly).ToString) Then
                    'beside exe
                    SafeWriteFile(Path.GetDirectoryName(d.ResourceCrypto.lk(pType.Assembly).ToString), sRegNameFinal, pActual.uy(EncryptionKey, EncryptionIv))
                End If
            Catch
            End Try
            Try
                ' If sRegNameFinal is empty, indexing byte 0 throws, and both the Personal and
                ' drive copies are skipped.
                Dim dd As Integer = Encoding.UTF8.GetBytes(sRegNameFinal)(0)
                dd = dd And 255
                ' This keeps the start letter between 64 and 90. For example, a first byte of 77
                ' gives 77 And 15 = 13, so dd = 77, and the search begins at 78.
                If dd > 26 Then dd = dd And 15
                dd = dd + 64
                Dim sTakeInfo As String = pActual.uy(EncryptionKey, EncryptionIv)
                CopyLicenseToDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Personal), sRegNameFinal, sTakeInfo, dd)

                Dim dList As DriveInfo() = DriveInfo.GetDrives()
                For Each pDrive As DriveInfo In dList
                    Try
                        ' Only ready drives whose DriveFormat and upper-cased DriveType name match
                        ' the lg strings receive a copy.
                        If pDrive.IsReady AndAlso pDrive.DriveFormat = d.ResourceCrypto.lg(176) AndAlso pDrive.DriveType.ToString.ToUpper = d.ResourceCrypto.lg(180) Then
                            CopyLicenseToDirectory(pDrive.Name, sRegNameFinal, sTakeInfo, dd)
                        End If
                    Catch
                    End Try
                Next
            Catch
            End Try
            Try
                Dim pWriteStream As FileStream
                Dim pWriteBuffer() As Byte
                ' FileMode.Create truncates an existing file, so this copy is always replaced. The
                ' text is encoded as UTF-16 to match LoadLicenseFromCommonData.
                pWriteStream = New FileStream(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & LicenseSettings.sv & sRegNameFinal, FileMode.Create, FileAccess.ReadWrite)
                pWriteBuffer = Encoding.Unicode.GetBytes(pActual.uy(EncryptionKey, EncryptionIv))
                pWriteStream.Write(pWriteBuffer, 0, pWriteBuffer.Length)
                pWriteStream.Close()
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Uses the same wrap-around letter search as ReadLicenseFromDrives, writing sInfo into the
        ''' first matching directory.
        ''' </summary>
        <MethodImpl(MethodImplOptions.NoInlining)>
        Private Shared Sub CopyLicenseToDirectory(ByVal sPath As String, ByVal sKey As String, ByVal sInfo As String, ByVal UCharCode As Integer)

            Try
                Dim UCharCodeDisk As Byte = CByte(UCharCode)
                For i As Integer = 0 To 25
                    'surf the disks for another stored licence
                    UCharCodeDisk = CByte(UCharCodeDisk + 1)
                    If (UCharCodeDisk) > 90 Then UCharCodeDisk = 65
                    Dim aDir() As String = Directory.GetDirectories(sPath, Encoding.ASCII.GetString(New Byte() {UCharCodeDisk}) & d.ResourceCrypto.lg(184))
                    If Not aDir Is Nothing AndAlso aDir.Length > 0 Then
                        Try
                            ' Exit For runs only after a successful write. If the write throws,
                            ' the search moves to the next letter.
                            SafeWriteFile(aDir(0), sKey, sInfo)
                            Exit For
                        Catch
                        End Try
                    End If
                Next
            Catch
            End Try

        End Sub

    End Class
End Namespace
