' Finds and stores an encrypted license in several places: a file beside a path taken from the
' owner type's assembly, letter-named folders under the user's documents folder and under matching
' drives, the common application data folder, and, when saving, current-user registry keys.
' Loading decrypts each copy it finds into a candidate and keeps the one with the highest
' Checksum, so the copy that wins is the same whatever order the places are read in, except on
' ties. Saving writes the same encrypted text to every place. Each place sits in its own Try
' block, so a failure at one place does not stop the others.
Imports Internal2
Imports Microsoft.Win32
Imports System.IO
Imports System.Text

Namespace Licensing
Partial Friend Class ActivationLicenseProvider
    Inherits System.ComponentModel.LicenseProvider

#Region "lic encrypt"

    ''' <summary>
    ''' The caller's license is updated in place and may start as Nothing. It is replaced only when
    ''' a candidate with a greater Checksum is found, so on equal checksums the copy found first is
    ''' kept.
    ''' </summary>
    Friend Shared Sub LoadFromAllLocations(ByRef license As LicenseData, ByVal ownerType As Type, ByVal fileName As String)
        Dim product As String = DefaultFileName
        If Not fileName Is Nothing AndAlso fileName.Length > 0 Then
            product = fileName
        End If
        Try
            ' The assembly-derived path must name an existing file, and the license file is looked
            ' for in that file's directory.
            If ResourceStrings.hr(ownerType.Assembly).ToString().Length > 0 AndAlso File.Exists(ResourceStrings.hr(ownerType.Assembly).ToString()) Then
                Dim candidate As New LicenseData
                Dim content As String = TryReadFile(Path.GetDirectoryName(ResourceStrings.hr(ownerType.Assembly).ToString()), product)
                If Not content Is Nothing AndAlso content.Length > 0 Then
                    candidate.DecryptAndLoad(content, EncryptionKey, EncryptionIv)
                    If license Is Nothing Then
                        license = candidate
                    End If
                    If candidate.Checksum > license.Checksum Then
                        license = candidate
                    End If
                End If
            End If
        Catch
        End Try
        Try
            ' The first UTF-8 byte of the product name picks where the letter scan starts. For
            ' example, "L" is 76, which is over 26, so 76 And 15 gives 12, plus 64 gives 76. An
            ' empty name throws here, and the outer Catch then skips all the folder searches.
            Dim startLetter As Integer = Encoding.UTF8.GetBytes(product)(0)
            startLetter = startLetter And 255
            If startLetter > 26 Then
                startLetter = startLetter And 15
            End If
            startLetter = startLetter + 64
            SearchDriveForLicense(Environment.GetFolderPath(Environment.SpecialFolder.Personal), product, startLetter, license)
            Dim drives As DriveInfo() = DriveInfo.GetDrives()
            For Each drive As DriveInfo In drives
                Try
                    ' Only ready drives whose format and drive type equal the resource strings are
                    ' searched. A drive that throws while being checked is skipped by the inner
                    ' Catch.
                    If drive.IsReady AndAlso drive.DriveFormat = ResourceStrings.hn(564) AndAlso drive.DriveType.ToString().ToUpper() = ResourceStrings.hn(568) Then
                        SearchDriveForLicense(drive.Name, product, startLetter, license)
                    End If
                Catch
                End Try
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Tries each of the 26 letters once, taking the one after startLetter first. For example, a
    ''' start of 76 tries "M" first and wraps from "Z" to "A".
    ''' </summary>
    Private Shared Sub SearchDriveForLicense(ByVal root As String, ByVal product As String, ByVal startLetter As Integer, ByRef license As LicenseData)
        Try
            Dim letter As Byte = CType(startLetter, Byte)
            For index As Integer = 0 To 26 - 1
                letter += 1
                If letter > 90 Then
                    letter = 65
                End If
                ' The pattern is one uppercase letter followed by a resource suffix, matched only
                ' against the root's direct subfolders.
                Dim folders As String() = Directory.GetDirectories(root, Encoding.ASCII.GetString(New Byte(0) {letter}) + ResourceStrings.hn(572))
                If Not folders Is Nothing AndAlso folders.Length > 0 Then
                    Try
                        Dim candidate As New LicenseData
                        Dim content As String = TryReadFile(folders(0), product)
                        If Not content Is Nothing AndAlso content.Length > 0 Then
                            candidate.DecryptAndLoad(content, EncryptionKey, EncryptionIv)
                            If license Is Nothing Then
                                license = candidate
                            End If
                            If candidate.Checksum > license.Checksum Then
                                license = candidate
                            End If
                        End If
                        ' The scan stops at the first letter with a matching folder, even when
                        ' that folder has no readable content or decryption throws. Later letters
                        ' are never tried after that.
                        Exit For
                    Catch
                        Exit For
                    End Try
                End If
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads the default name first and then the alternate name, so on equal checksums the default
    ''' copy is kept.
    ''' </summary>
    Friend Shared Sub LoadFromBothNames(ByRef license As LicenseData, ByVal folder As String, ByVal includeAlternate As Boolean)
        LoadFromCommonAppData(license, folder, DefaultFileName)
        If includeAlternate Then
            LoadFromCommonAppData(license, folder, AlternateFileName)
        End If
    End Sub

    ''' <summary>
    ''' Folder, sub-folder and file name are joined by plain string concatenation, so subFolder must
    ''' bring its own path separators. When folder is Nothing, the same sub-folder that
    ''' SaveLicenseEverywhere writes to is used.
    ''' </summary>
    Friend Shared Sub LoadFromCommonAppData(ByRef license As LicenseData, ByVal folder As String, ByVal product As String)
        Try
            Dim subFolder As String = LicenseFieldNames.FieldKey04
            If Not folder Is Nothing Then
                subFolder = folder
            End If
            If (File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + subFolder + product)) Then
                Dim candidate As New LicenseData
                ' The file bytes are decoded as UTF-16, to match how SaveLicenseEverywhere encodes
                ' them before writing.
                candidate.DecryptAndLoad(Encoding.Unicode.GetString(ReadFileBytes(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + subFolder + product)), EncryptionKey, EncryptionIv)
                If license Is Nothing Then
                    license = candidate
                End If
                If candidate.Checksum > license.Checksum Then
                    license = candidate
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Both registry keys hold the encrypted text under the same value name. The key for the
    ''' alternate name is written only when includeAlternate is set. The license must not be
    ''' Nothing, or every write step throws and is silently skipped.
    ''' </summary>
    Friend Shared Sub SaveLicenseEverywhere(ByRef license As LicenseData, ByVal ownerType As Type, ByVal includeAlternate As Boolean, ByVal fileName As String)
        Dim product As String = DefaultFileName
        If Not fileName Is Nothing AndAlso fileName.Length > 0 Then
            product = fileName
        End If
        If includeAlternate Then
            Try
                Dim basePath As String = LicenseFieldNames.FieldKey01
                Dim keyPath As String = AlternateFileName + ResourceStrings.hn(556)
                Dim root As RegistryKey = Microsoft.Win32.Registry.CurrentUser
                ' The key is opened read-only first just to see if it exists. It is created if
                ' missing, then opened again with write access for SetValue.
                Dim key As RegistryKey = root.OpenSubKey(basePath + keyPath, False)
                If key Is Nothing Then
                    root = Microsoft.Win32.Registry.CurrentUser
                    key = root.CreateSubKey(basePath + keyPath)
                End If
                root = Microsoft.Win32.Registry.CurrentUser
                key = root.OpenSubKey(basePath + keyPath, True)
                If Not key Is Nothing Then
                    Dim content As String = license.SerializeAndEncrypt(EncryptionKey, EncryptionIv)
                    key.SetValue(ResourceStrings.hn(116), content)
                    key.Close()
                End If
            Catch
            End Try
        End If
        Try
            Dim basePath As String = LicenseFieldNames.FieldKey01
            Dim keyPath As String = product + ResourceStrings.hn(556)
            Dim root As RegistryKey = Microsoft.Win32.Registry.CurrentUser
            Dim key As RegistryKey = root.OpenSubKey(basePath + keyPath, False)
            If key Is Nothing Then
                root = Microsoft.Win32.Registry.CurrentUser
                key = root.CreateSubKey(basePath + keyPath)
            End If
            root = Microsoft.Win32.Registry.CurrentUser
            key = root.OpenSubKey(basePath + keyPath, True)
            If Not key Is Nothing Then
                Dim content As String = license.SerializeAndEncrypt(EncryptionKey, EncryptionIv)
                key.SetValue(ResourceStrings.hn(116), content)
                key.Close()
            End If
        Catch
        End Try
        Try
            If ResourceStrings.hr(ownerType.Assembly).ToString().Length > 0 AndAlso File.Exists(ResourceStrings.hr(ownerType.Assembly).ToString()) Then
                TryWriteFile(Path.GetDirectoryName(ResourceStrings.hr(ownerType.Assembly).ToString()), product, license.SerializeAndEncrypt(EncryptionKey, EncryptionIv))
            End If
        Catch
        End Try
        Try
            ' Uses the same start-letter calculation as LoadFromAllLocations, so saving and
            ' loading scan the letters in the same order.
            Dim startLetter As Integer = Encoding.UTF8.GetBytes(product)(0)
            startLetter = startLetter And 255
            If startLetter > 26 Then
                startLetter = startLetter And 15
            End If
            startLetter = startLetter + 64
            ' Encrypted once and reused for every folder. The other steps each call
            ' SerializeAndEncrypt again.
            Dim content As String = license.SerializeAndEncrypt(EncryptionKey, EncryptionIv)
            SaveToDriveFolder(Environment.GetFolderPath(Environment.SpecialFolder.Personal), product, content, startLetter)
            Dim drives As DriveInfo() = DriveInfo.GetDrives
            For Each drive As DriveInfo In drives
                Try
                    If drive.IsReady AndAlso drive.DriveFormat = ResourceStrings.hn(564) AndAlso drive.DriveType.ToString.ToUpper = ResourceStrings.hn(568) Then
                        SaveToDriveFolder(drive.Name, product, content, startLetter)
                    End If
                Catch
                End Try
            Next
        Catch
        End Try
        Try
            ' FileMode.Create empties any existing file before writing. The default sub-folder is
            ' always used here, whatever folder a caller passes when loading.
            Dim stream As New FileStream(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + LicenseFieldNames.FieldKey04 + product, FileMode.Create, FileAccess.ReadWrite)
            Dim data As Byte() = Encoding.Unicode.GetBytes(license.SerializeAndEncrypt(EncryptionKey, EncryptionIv))
            stream.Write(data, 0, data.Length)
            stream.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the search, a failed write does not end the scan. Control goes on to the next letter
    ''' with a matching folder, and stops only after the first write that succeeds.
    ''' </summary>
    Private Shared Sub SaveToDriveFolder(ByVal root As String, ByVal product As String, ByVal content As String, ByVal startLetter As Integer)
        Try
            Dim letter As Byte = CType(startLetter, Byte)
            For index As Integer = 0 To 26 - 1
                letter += 1
                If letter > 90 Then
                    letter = 65
                End If
                Dim folders As String() = Directory.GetDirectories(root, Encoding.ASCII.GetString(New Byte(0) {letter}) + ResourceStrings.hn(572))
                If Not folders Is Nothing AndAlso folders.Length > 0 Then
                    Try
                        TryWriteFile(folders(0), product, content)
                        Exit For
                    Catch
                    End Try
                End If
            Next
        Catch
        End Try
    End Sub

#End Region

End Class
End Namespace
