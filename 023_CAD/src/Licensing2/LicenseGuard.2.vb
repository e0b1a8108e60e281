' Persists an encrypted license record to several places and reads it back, keeping the copy with
' the highest serial number. LoadLicense feeds one or two file names into ReadLicenseFile, which
' replaces the caller's record only when it finds a newer one. SaveLicense serializes the same
' record to HKCU registry keys, the assembly's folder, a matching directory under Documents and on
' qualifying drives, and a file under CommonApplicationData. Every store sits in its own Try, so a
' failed write or read is silently skipped and the remaining ones still run.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace Licensing2
Partial Friend Class LicenseGuard
    Inherits LicenseProvider



    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub LoadLicense(ByRef record As LicenseRecord, ByVal folder As String, ByVal includeMachineKey As Boolean)
        ' The cached file is read first, and the machine-key file replaces it only when its serial
        ' is strictly greater, so on equal serials the cached copy wins.
        ReadLicenseFile(record, folder, CachedLicenseKey)
        If includeMachineKey Then ReadLicenseFile(record, folder, ComputedMachineKey)
    End Sub


    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub ReadLicenseFile(ByRef record As LicenseRecord, ByVal folder As String, ByVal fileName As String)
        Try
            ' The path is joined by plain concatenation, so the sub-folder value must carry its
            ' own separators. A Nothing folder falls back to the configured default.
            Dim subFolder As String = ConfigKeys.ValidationUrlKey
            If Not folder Is Nothing Then subFolder = folder
            If IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + subFolder + fileName) Then
                Dim loaded As New LicenseRecord
                ' The file bytes are decoded as UTF-16, which matches the Unicode encoding
                ' SaveLicense uses for the CommonApplicationData file.
                loaded.LoadEncrypted(Text.Encoding.Unicode.GetString(ReadFileBytes(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + subFolder + fileName)), CipherKey, CipherIv)
                ' When no record exists yet, the loaded one is adopted, and the following
                ' comparison against itself cannot replace it again.
                If record Is Nothing Then record = loaded
                If loaded.SerialNumber > record.SerialNumber Then record = loaded
            End If
        Catch
        End Try
    End Sub


    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub SaveLicense(ByRef record As LicenseRecord, ByVal ownerType As Type, ByVal writeMachineKey As Boolean, ByVal overrideName As String)
        Dim keyName As String = CachedLicenseKey
        ' Nothing or an empty override keeps the cached key name for every store below.
        If Not overrideName Is Nothing AndAlso overrideName.Length > 0 Then keyName = overrideName
        If writeMachineKey Then
            Try
                Dim productKey As String = ConfigKeys.ProductKeyName
                Dim trialKey As String = ComputedMachineKey + Features.StringLookup.GetString(548)
                Dim rootKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
                ' The key is first opened read-only and created only if it is missing. It is then
                ' reopened writable, because SetValue needs write access.
                Dim subKey As Microsoft.Win32.RegistryKey = rootKey.OpenSubKey(productKey + trialKey, False)
                If subKey Is Nothing Then
                    rootKey = Microsoft.Win32.Registry.CurrentUser
                    subKey = rootKey.CreateSubKey(productKey + trialKey)
                End If
                rootKey = Microsoft.Win32.Registry.CurrentUser
                subKey = rootKey.OpenSubKey(productKey + trialKey, True)
                If Not subKey Is Nothing Then
                    Dim content As String = record.SerializeEncrypted(CipherKey, CipherIv)
                    subKey.SetValue(Features.StringLookup.GetString(556), content)
                    subKey.Close()
                End If
            Catch
            End Try
        End If
        'Write in registry current user 
        Try
            Dim productName As String = ConfigKeys.ProductKeyName
            Dim trialName As String = keyName + Features.StringLookup.GetString(548)
            Dim userRoot As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
            Dim userKey As Microsoft.Win32.RegistryKey = userRoot.OpenSubKey(productName + trialName, False)
            If userKey Is Nothing Then
                userRoot = Microsoft.Win32.Registry.CurrentUser
                userKey = userRoot.CreateSubKey(productName + trialName)
            End If
            userRoot = Microsoft.Win32.Registry.CurrentUser
            userKey = userRoot.OpenSubKey(productName + trialName, True)
            If Not userKey Is Nothing Then
                Dim serialized As String = record.SerializeEncrypted(CipherKey, CipherIv)
                userKey.SetValue(Features.StringLookup.GetString(556), serialized)
                userKey.Close()
            End If
        Catch
        End Try
        'Write in directory where assembly is
        Try
            ' The assembly path is checked for both length and existence before its directory is
            ' used, so assemblies without an on-disk location skip this store.
            If Features.StringLookup.GetAssemblyLocation(ownerType.Assembly).ToString.Length > 0 AndAlso IO.File.Exists(Features.StringLookup.GetAssemblyLocation(ownerType.Assembly).ToString) Then WriteAsciiFileSafe(IO.Path.GetDirectoryName(Features.StringLookup.GetAssemblyLocation(ownerType.Assembly).ToString), keyName, record.SerializeEncrypted(CipherKey, CipherIv))
        Catch
        End Try
        'In the documents folder and on matching drives writes the file into a matching directory
        Try
            ' The first UTF-8 byte of the key name seeds a start letter. A value above 26 keeps
            ' only its low 4 bits, and 64 is then added. Example: 'L' (76) becomes 76 And 15 = 12,
            ' and 12 + 64 = 76.
            Dim startLetter As Integer = Text.Encoding.UTF8.GetBytes(keyName)(0)
            startLetter = startLetter And 255
            If startLetter > 26 Then startLetter = startLetter And 15
            startLetter = startLetter + 64
            Dim encrypted As String = record.SerializeEncrypted(CipherKey, CipherIv)
            WriteToMatchingDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Personal), keyName, encrypted, startLetter)
            Dim drives() As IO.DriveInfo = IO.DriveInfo.GetDrives
            For Each drive As IO.DriveInfo In drives
                Try
                    ' Each drive has its own Try, so one unreadable drive does not stop the
                    ' others. Only ready drives whose format and type match the looked-up strings
                    ' are written.
                    If drive.IsReady AndAlso drive.DriveFormat = Features.StringLookup.GetString(560) AndAlso drive.DriveType.ToString.ToUpper = Features.StringLookup.GetString(564) Then WriteToMatchingDirectory(drive.Name, keyName, encrypted, startLetter)
                Catch
                End Try
            Next
        Catch
        End Try
        'Write in file 
        Try
            Dim stream As New IO.FileStream(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + ConfigKeys.ValidationUrlKey + keyName, IO.FileMode.Create, IO.FileAccess.ReadWrite)
            ' The content is written as UTF-16 so ReadLicenseFile can decode it with the same
            ' encoding.
            Dim bytes() As Byte = Text.Encoding.Unicode.GetBytes(record.SerializeEncrypted(CipherKey, CipherIv))
            stream.Write(bytes, 0, bytes.Length)
            stream.Close()
        Catch
        End Try
    End Sub


    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Sub WriteToMatchingDirectory(ByVal root As String, ByVal keyName As String, ByVal content As String, ByVal startLetter As Integer)
        Try
            Dim letter As Byte = CByte(startLetter)
            ' The letter is incremented before use, and values above 90 wrap to 65, so the 26
            ' passes cover A to Z exactly once. Example: a start of 76 tries M first, continues
            ' through Z, then wraps to A and ends at L.
            For index = 0 To 25
                letter = CByte(letter + 1)
                If letter > 90 Then letter = 65
                Dim matches() As String = IO.Directory.GetDirectories(root, Text.Encoding.ASCII.GetString(New Byte() {letter}) + Features.StringLookup.GetString(568))
                If Not matches Is Nothing AndAlso matches.Length > 0 Then
                    Try
                        ' Only the first matching directory is used. A failed write falls through
                        ' to the next letter instead of ending the search.
                        WriteAsciiFileSafe(matches(0), keyName, content)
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
