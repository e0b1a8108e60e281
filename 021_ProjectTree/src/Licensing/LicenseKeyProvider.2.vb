' Finds and keeps a license record by storing copies in several places and, on load, keeping
' whichever copy has the highest Counter. Saving writes the same serialization, made with
' EncryptionKey and EncryptionIv, to several stores: current-user registry keys, a file beside the
' owner assembly, letter-named folders under the personal folder and qualifying drives, and common
' application data. Loading reads common application data files and can search letter-named
' folders. Results merge through the ByRef license argument, so callers can chain loads. Each
' store has its own Try, so a failure in one leaves the others untouched.
Namespace Licensing
Partial Class LicenseKeyProvider : Inherits System.ComponentModel.LicenseProvider

#Region "AMT"
#Region "Class"
	''' <summary>
	''' Tries up to 26 folder patterns, one per letter, starting just after startLetter. It reads
	''' only from the first pattern that matches, and the loop exits there whether or not the file
	''' had content.
	''' </summary>
	Private Shared Sub FindLicenseOnDrives(ByVal rootPath As String, ByVal fileName As String, ByVal startLetter As Integer, ByRef license As LicenseData)
		Try
			Dim letter As Byte = CByte(startLetter And 255)
			For index As Integer = 0 To 25
				letter += 1
				' Wraps past Z (90) back to A (65), so 26 steps visit every letter once.
				If letter > 90 Then letter = 65
				Dim folders() As String = System.IO.Directory.GetDirectories(rootPath, System.Text.Encoding.ASCII.GetString(New Byte() {letter}) & Resources2.ResourceStrings.GetString(360))
				If folders IsNot Nothing AndAlso folders.Length > 0 Then
					Try
						Dim candidate As New LicenseData
						Dim content As String = ReadTextFileSafe(folders(0), fileName)
						If content IsNot Nothing AndAlso content.Length > 0 Then
							candidate.TryLoad(content, EncryptionKey, EncryptionIv)
							' A null license takes the first candidate. After that, a candidate
							' replaces it only with a strictly higher Counter, so on a tie the
							' earlier copy stays.
							If license Is Nothing Then license = candidate
							If candidate.Counter > license.Counter Then license = candidate
						End If
						Exit For
					Catch
						Exit For
					End Try
				End If
			Next
		Catch
		End Try
	End Sub
	Friend Shared Sub LoadLicenseFiles(ByRef license As LicenseData, ByVal folder As String, ByVal includeDerived As Boolean)
		' The LastKey file is read first, so on equal Counter values it wins over the DerivedKey
		' file.
		LoadLicenseFromCommonData(license, folder, LicenseKeyProvider.LastKey)
		If includeDerived Then LoadLicenseFromCommonData(license, folder, LicenseKeyProvider.DerivedKey)
	End Sub

	Friend Shared Sub LoadLicenseFromCommonData(ByRef license As LicenseData, ByVal folder As String, ByVal fileName As String)
		Try
			Dim subFolder As String = LicenseStorageNames.CustomerKey
			If folder IsNot Nothing Then subFolder = folder
			' The path is built by plain concatenation, so subFolder and fileName must carry their
			' own separators.
			If System.IO.File.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & subFolder & fileName) Then
				Dim candidate As New LicenseData
				candidate.TryLoad(System.Text.Encoding.Unicode.GetString(ReadFileBytes(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & subFolder & fileName)), EncryptionKey, EncryptionIv)
				If license Is Nothing Then license = candidate
				If candidate.Counter > license.Counter Then license = candidate
			End If
		Catch
		End Try
	End Sub

	''' <summary>
	''' A non-empty keyName replaces LastKey as the name used for the registry subkey and every
	''' file.
	''' </summary>
	Friend Shared Sub SaveLicense(ByRef license As LicenseData, ByVal ownerType As Type, ByVal saveDerived As Boolean, ByVal keyName As String)
		Dim fileName As String = LicenseKeyProvider.LastKey
		If keyName IsNot Nothing AndAlso keyName.Length > 0 Then fileName = keyName
		'Current user
		If saveDerived Then
			Try
				Dim keyPrefix As String = LicenseStorageNames.VersionKey
				Dim subKeyName As String = LicenseKeyProvider.DerivedKey & Resources2.ResourceStrings.GetString(340)
				Dim rootKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
				' The key is opened read-only first only to test whether it exists. If it is
				' missing it is created, then it is reopened writable for SetValue.
				Dim key As Microsoft.Win32.RegistryKey = rootKey.OpenSubKey(keyPrefix & subKeyName, False)
				If key Is Nothing Then
					rootKey = Microsoft.Win32.Registry.CurrentUser
					key = rootKey.CreateSubKey(keyPrefix & subKeyName)
				End If
				rootKey = Microsoft.Win32.Registry.CurrentUser
				key = rootKey.OpenSubKey(keyPrefix & subKeyName, True)
				If key IsNot Nothing Then
					Dim content As String = license.Serialize(EncryptionKey, EncryptionIv)
					key.SetValue(Resources2.ResourceStrings.GetString(348), content)
					key.Close()
				End If
			Catch
			End Try
		End If
		Try
			Dim keyPrefix As String = LicenseStorageNames.VersionKey
			Dim subKeyName As String = fileName & Resources2.ResourceStrings.GetString(340)
			Dim rootKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
			Dim key As Microsoft.Win32.RegistryKey = rootKey.OpenSubKey(keyPrefix & subKeyName, False)
			If key Is Nothing Then
				rootKey = Microsoft.Win32.Registry.CurrentUser
				key = rootKey.CreateSubKey(keyPrefix & subKeyName)
			End If
			rootKey = Microsoft.Win32.Registry.CurrentUser
			key = rootKey.OpenSubKey(keyPrefix & subKeyName, True)
			If key IsNot Nothing Then
				Dim content As String = license.Serialize(EncryptionKey, EncryptionIv)
				key.SetValue(Resources2.ResourceStrings.GetString(348), content)
				key.Close()
			End If
		Catch
		End Try
		'File
		Try
			' Skipped when the owner assembly has no location or that file does not exist.
			If Resources2.ResourceStrings.GetAssemblyLocation(ownerType.Assembly).ToString.Length > 0 AndAlso System.IO.File.Exists(Resources2.ResourceStrings.GetAssemblyLocation(ownerType.Assembly).ToString) Then SaveTextFileSafe(System.IO.Path.GetDirectoryName(Resources2.ResourceStrings.GetAssemblyLocation(ownerType.Assembly).ToString), fileName, license.Serialize(EncryptionKey, EncryptionIv))
		Catch
		End Try
		'Directory
		Try
			' Example: a name starting with L gives byte 76. That exceeds 26, so 76 And 15 is 12,
			' and adding 64 gives 76; the search loop increments first and starts at M. An empty
			' fileName throws here, which skips the personal-folder and drive copies but not the
			' common data copy.
			Dim startLetter As Integer = System.Text.Encoding.UTF8.GetBytes(fileName)(0)
			startLetter = startLetter And 255
			If startLetter > 26 Then startLetter = startLetter And 15
			startLetter += 64
			Dim content As String = license.Serialize(EncryptionKey, EncryptionIv)
			'My document
			SaveLicenseToDrive(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal), fileName, content, startLetter)
			'Removable Drive 
			Dim drives() As System.IO.DriveInfo = System.IO.DriveInfo.GetDrives
			For Each drive As System.IO.DriveInfo In drives
				Try
					' Only ready drives whose format and upper-cased drive type equal the resource
					' strings receive a copy.
					If drive.IsReady AndAlso drive.DriveFormat = Resources2.ResourceStrings.GetString(352) AndAlso drive.DriveType.ToString.ToUpper = Resources2.ResourceStrings.GetString(356) Then SaveLicenseToDrive(drive.Name, fileName, content, startLetter)
				Catch
				End Try
			Next
		Catch
		End Try
		'Common application data
		Try
			' FileMode.Create truncates any existing file. The Unicode bytes match the decoding in
			' LoadLicenseFromCommonData.
			Dim stream As New System.IO.FileStream(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & LicenseStorageNames.CustomerKey & fileName, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite)
			Dim data() As Byte = System.Text.Encoding.Unicode.GetBytes(license.Serialize(EncryptionKey, EncryptionIv))
			stream.Write(data, 0, data.Length)
			stream.Close()
		Catch
		End Try
	End Sub

	''' <summary>
	''' Follows the same letter order as FindLicenseOnDrives for a given startLetter, so a saved
	''' copy is found on load. A failed write moves on to the next letter instead of stopping.
	''' </summary>
	Private Shared Sub SaveLicenseToDrive(ByVal rootPath As String, ByVal fileName As String, ByVal content As String, ByVal startLetter As Integer)
		Try
			Dim letter As Byte = CByte(startLetter And 255)
			For index As Integer = 0 To 25
				letter += 1
				If letter > 90 Then letter = 65
				Dim folders() As String = System.IO.Directory.GetDirectories(rootPath, System.Text.Encoding.ASCII.GetString(New Byte() {letter}) & Resources2.ResourceStrings.GetString(360))
				If folders IsNot Nothing AndAlso folders.Length > 0 Then
					Try
						SaveTextFileSafe(folders(0), fileName, content)
						Exit For
					Catch
					End Try
				End If
			Next
		Catch
		End Try
	End Sub
#End Region
#End Region
End Class
End Namespace
