' Persists and registers license data for LicenseRegistry. SaveLicense stores the bytes as a saved
' key in the current component-model license context, then writes them to a file location built
' from a hashed resource string. RegisterLicense validates a license by name or by raw bytes under
' the shared SyncRoot lock, then runs InvokeMarkedMethods.
Imports System.ComponentModel
Imports System.IO
Imports Internal2
Imports Licensing

Namespace Diagnostics
Partial Class LicenseRegistry

	Public Shared Sub SaveLicense(fileName As String)
		SaveLicense(ActivationLicenseProvider.ReadFileBytes(fileName), fileName)
	End Sub

	Public Shared Sub SaveLicense(licenseData As Byte())
		SaveLicense(licenseData, Nothing)
	End Sub

	Public Shared Sub SaveLicense(licenseData As Byte(), name As String)
		Dim fileName As String
		' Nothing at all is saved unless resource flag 124 is set.
		If Not ResourceStrings.GetFlag(124) Then Return
		Try
			Dim context As LicenseContext = LicenseManager.CurrentContext
			If context IsNot Nothing Then
				' Any failure from the license context is swallowed, so the file writes below
				' still run.
				context.SetSavedLicenseKey(Type.GetTypeFromHandle(TypeHandleResolver.Resolve(33554465)), Convert.ToBase64String(licenseData))
			End If
		Catch
		End Try
		fileName = ActivationLicenseProvider.HashToHexString(ResourceStrings.GetString(580))
		Try
			Dim locationRaw As String = ActivationLicenseProvider.FormatUsageError(fileName)
			ActivationLicenseProvider.WriteFileBytes(locationRaw, licenseData)
			' The companion file with the name and an encoded copy is written only when a name was
			' given; the byte-array overload passes Nothing.
			If name IsNot Nothing Then
				Dim locationInfo As String = ActivationLicenseProvider.FormatRuntimeError(fileName)
				File.WriteAllLines(locationInfo, New String() {name, Convert.ToBase64String(ResourceStrings.Encode(licenseData))})
			End If
		Catch ex As Exception
			' If either write above throws, the raw bytes go to a fallback location instead, and a
			' failure there is ignored.
			Try
				Dim locationEnc As String = ActivationLicenseProvider.FormatTempFileError(fileName)
				ActivationLicenseProvider.WriteFileBytes(locationEnc, licenseData)
			Catch
			End Try
		End Try
	End Sub

	Public Shared Function GetLicenseKey() As Byte()
		Return ActivationLicenseProvider.EncodedBlob
	End Function

	Public Shared Sub RegisterLicense(name As String)
		SyncLock ActivationLicenseProvider.SyncRoot
			Call New ActivationLicenseProvider().Validate(LicenseManager.CurrentContext, Type.GetTypeFromHandle(TypeHandleResolver.Resolve(33554510)), Nothing, True, True, False, False, "", name, Nothing, False, False, False)
			InvokeMarkedMethods()
		End SyncLock
	End Sub

	Public Shared Sub RegisterLicense(licenseData As Byte())
		SyncLock ActivationLicenseProvider.SyncRoot
			Call New ActivationLicenseProvider().Validate(LicenseManager.CurrentContext, Type.GetTypeFromHandle(TypeHandleResolver.Resolve(33554510)), Nothing, True, True, False, False, "", "", licenseData, False, False, False)
			InvokeMarkedMethods()
		End SyncLock
	End Sub

End Class
End Namespace
