' Persists and recovers license keys of type bp across several locations, picking the strongest
' one found. awc and awd read keys from files under the common application data folder, and awb
' reads them from letter-named subfolders. Each reader parses text with bae and replaces the ByRef
' key only when the new one has a larger azx. awe writes the key, serialised by baj, to the
' current-user registry, beside the owner assembly, into letter-named folders of the Personal
' folder and qualifying drives, and to a common application data file. Each target sits in its own
' Try, so one failure does not stop the others.
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace a
Partial Friend Class bn
	Inherits LicenseProvider

#Region "Variables Declaration"
#End Region

#Region "Find Interface Key"
	''' <summary>
	''' Walks the letters A to Z once, starting after startLetter. The first letter with a subfolder
	''' matching the pattern ends the loop, even if its text is empty.
	''' </summary>
	<MethodImpl(MethodImplOptions.NoInlining)> Private Shared Sub awb(ByVal path As String, ByVal fileName As String, ByVal startLetter As Integer, ByRef bestKey As bp)
		Try

			Dim _data As Byte = CByte(startLetter)
			For y As Integer = 0 To 25
				_data += 1
				' Wraps past Z back to A. For example, a startLetter of 89 tries Z, then A, B and
				' so on, covering 26 letters.
				If _data > 90 Then _data = 65
				Dim _dirs() As String = Directory.GetDirectories(path, Encoding.ASCII.GetString(New Byte() {_data}) & d.bg.aqt(2244))
				If _dirs IsNot Nothing AndAlso _dirs.Length > 0 Then
					Try
						Dim _Key As New bp
						Dim _text As String = axa(_dirs(0), fileName)
						If _text IsNot Nothing AndAlso _text.Length > 0 Then
							_Key.bae(_text, ath, ati)
							If bestKey Is Nothing Then bestKey = _Key
							' Only a key with a higher azx displaces one already held. Ties keep
							' the earlier key.
							If _Key.azx > bestKey.azx Then bestKey = _Key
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
	<MethodImpl(MethodImplOptions.NoInlining)> Friend Shared Sub awc(ByRef key As bp, ByVal folder As String, ByVal both As Boolean)
		' With both set, the auc file can still replace the aub result if its azx is larger.
		awd(key, folder, aub)
		If both Then awd(key, folder, auc)
	End Sub
	<MethodImpl(MethodImplOptions.NoInlining)> Friend Shared Sub awd(ByRef key As bp, ByVal folder As String, ByVal fileName As String)
		Try
			Dim h As String = bo.ayg
			' A caller-supplied folder replaces the default bo.ayg segment.
			If folder IsNot Nothing Then h = folder
			If File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & h & fileName) Then
				Dim _Key As New bp
				' Decoded as UTF-16 to match the bytes awe writes with Encoding.Unicode.
				_Key.bae(Encoding.Unicode.GetString(axd(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & h & fileName)), ath, ati)
				If key Is Nothing Then key = _Key
				If _Key.azx > key.azx Then key = _Key
			End If
		Catch
		End Try
	End Sub
	<MethodImpl(MethodImplOptions.NoInlining)> Friend Shared Sub awe(ByRef key As bp, ByVal ownerType As Type, ByVal both As Boolean, ByVal overrideName As String)
		Dim _keyName As String = aub
		If overrideName IsNot Nothing AndAlso overrideName.Length > 0 Then _keyName = overrideName
		If both Then
			Try
				Dim _Path As String = bo.ayd
				Dim _SubKey As String = auc & d.bg.aqt(2228)
				Dim _RegKey As RegistryKey = Registry.CurrentUser
				' Opens read-only first, creates the subkey if it is missing, then reopens it
				' writable before storing the value.
				Dim _RegSubKey As RegistryKey = _RegKey.OpenSubKey(_Path & _SubKey, False)
				If _RegSubKey Is Nothing Then
					_RegKey = Registry.CurrentUser
					_RegSubKey = _RegKey.CreateSubKey(_Path & _SubKey)
				End If
				_RegKey = Registry.CurrentUser
				_RegSubKey = _RegKey.OpenSubKey(_Path & _SubKey, True)
				If _RegSubKey IsNot Nothing Then
					Dim _value As String = key.baj(ath, ati)
					_RegSubKey.SetValue(d.bg.aqt(1160), _value)
					_RegSubKey.Close()
				End If
			Catch
			End Try
		End If
		Try
			Dim _Path As String = bo.ayd
			Dim _SubKey As String = _keyName & d.bg.aqt(2228)
			Dim _RegKey As RegistryKey = Registry.CurrentUser
			Dim _RegSubKey As RegistryKey = _RegKey.OpenSubKey(_Path & _SubKey, False)
			If _RegSubKey Is Nothing Then
				_RegKey = Registry.CurrentUser
				_RegSubKey = _RegKey.CreateSubKey(_Path & _SubKey)
			End If
			_RegKey = Registry.CurrentUser
			_RegSubKey = _RegKey.OpenSubKey(_Path & _SubKey, True)
			If _RegSubKey IsNot Nothing Then
				Dim _value As String = key.baj(ath, ati)
				_RegSubKey.SetValue(d.bg.aqt(1160), _value)
				_RegSubKey.Close()
			End If
		Catch
		End Try
		Try
			If d.bg.aqx(ownerType.Assembly).ToString.Length > 0 AndAlso File.Exists(d.bg.aqx(ownerType.Assembly).ToString) Then awz(Path.GetDirectoryName(d.bg.aqx(ownerType.Assembly).ToString), _keyName, key.baj(ath, ati))
		Catch
		End Try
		Try
			' An empty _keyName makes this index throw, which skips the Personal folder and drive
			' writes.
			Dim _data As Integer = Encoding.UTF8.GetBytes(_keyName)(0)
			_data = _data And 255
			' Derives the start letter from the name's first byte. For example, L (76) is above
			' 26, so 76 And 15 gives 12, and 12 plus 64 gives 76, making awf try M first.
			If _data > 26 Then _data = _data And 15
			_data += 64
			Dim _fKey As String = key.baj(ath, ati)
			awf(Environment.GetFolderPath(Environment.SpecialFolder.Personal), _keyName, _fKey, _data)
			Dim _drivers As DriveInfo() = DriveInfo.GetDrives()
			For Each _driver As DriveInfo In _drivers
				Try
					If _driver.IsReady AndAlso _driver.DriveFormat = d.bg.aqt(2236) Then
						If _driver.DriveType.ToString.ToUpper = d.bg.aqt(2240) Then awf(_driver.Name, _keyName, _fKey, _data)
					End If
				Catch
				End Try
			Next
		Catch
		End Try
		Try
			' FileMode.Create overwrites any earlier file at this path.
			Dim _Stream As New FileStream(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & bo.ayg & _keyName, FileMode.Create, FileAccess.ReadWrite)
			Dim _Data As Byte() = Encoding.Unicode.GetBytes(key.baj(ath, ati))
			_Stream.Write(_Data, 0, _Data.Length)
			_Stream.Close()
		Catch
		End Try
	End Sub
	<MethodImpl(MethodImplOptions.NoInlining)> Private Shared Sub awf(ByVal path As String, ByVal name As String, ByVal value As String, ByVal startLetter As Integer)
		Try
			Dim _data As Byte = CByte(startLetter)
			For y As Integer = 0 To 25
				_data += 1
				If _data > 90 Then _data = 65
				Dim _dirs() As String = Directory.GetDirectories(path, Encoding.ASCII.GetString(New Byte() {_data}) & d.bg.aqt(2244))
				If _dirs IsNot Nothing AndAlso _dirs.Length > 0 Then
					Try
						' Unlike awb, a failing write moves on to the next letter instead of
						' ending the search.
						awz(_dirs(0), name, value)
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
