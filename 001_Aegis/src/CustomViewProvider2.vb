' Keeps named custom views, each a name mapped to a string value, in a gzip-compressed binary file
' named views.dat in a storage folder, and mirrors them in a combo box. Load reads the file into
' the dictionary and rebuilds the combo items. Add and DeleteSelectedItem change both the
' dictionary and the combo box, then rewrite the whole file through Save. Picking an item raises
' ItemSelected with the value stored in the item's Tag.
Imports System.IO
Imports DevComponents.DotNetBar
Imports DevComponents.Editors
Imports System.IO.Compression

Public Class CustomViewProvider2
	Private _views As Dictionary(Of String, String)
	Private _comboBox As ComboBoxItem
	Public Event ItemSelected As ItemSelectedEventHandler
	''' <summary>Keeps the views in the folder given and lists them in the combo box, whose pick is reported.</summary>
	Public Sub New(storageFolder As String, comboBox As ComboBoxItem)
		Me.StorageFolder = storageFolder
		_comboBox = comboBox
		_views = New Dictionary(Of String, String)()
		AddHandler _comboBox.SelectedIndexChanged, AddressOf OnItemSelected
	End Sub
	''' <summary>
	''' When the selection is cleared, TryCast yields Nothing and no event is raised.
	''' </summary>
	Protected Sub OnItemSelected(sender As Object, e As EventArgs)
		Dim comboItem = TryCast(_comboBox.SelectedItem, ComboItem)
		If comboItem IsNot Nothing Then RaiseEvent ItemSelected(Me, New CustomViewProviderManagerEvent2(comboItem.Tag.ToString()))
	End Sub
	Public Class CustomViewProviderManagerEvent2
		Inherits EventArgs
		Public ReadOnly Property Item As String
		Public Sub New(value As String)
			Item = value
		End Sub
	End Class
	Public Delegate Sub ItemSelectedEventHandler(sender As Object, e As CustomViewProviderManagerEvent2)
	Public Property StorageFolder As String
	''' <summary>
	''' This number is written first in the file and compared on Load. A file with a different
	''' number is deleted instead of read.
	''' </summary>
	Private _formatVersion As Integer
	Public ReadOnly Property CustomViews As Dictionary(Of String, String)
		Get
			Return _views
		End Get
	End Property
	Public Sub Load()
		' Loading starts from an empty dictionary, so a missing or rejected file leaves no views.
		' In those cases the combo box is not rebuilt.
		_views = New Dictionary(Of String, String)()
		If Not Directory.Exists(StorageFolder) Then
			Directory.CreateDirectory(StorageFolder)
		End If
		Dim viewFilePath As String = Path.Combine(StorageFolder, "views.dat")
		If File.Exists(viewFilePath) Then
			Using gzipStream As New GZipStream(New FileStream(viewFilePath, FileMode.Open), CompressionMode.Decompress)
				Dim reader As BinaryReader = New BinaryReader(gzipStream)
				If reader.ReadInt32() <> _formatVersion Then
					gzipStream.Close()
					File.Delete(viewFilePath)
					Exit Sub
				End If
				Dim numItems As Integer = reader.ReadInt32()
				Dim currentNumItem As Integer = 1
				Dim Key As String
				Dim Value As String
				While currentNumItem <= numItems
					Key = reader.ReadString()
					Value = reader.ReadString()
					' If a key appears twice in the file, the last value read is kept instead of
					' throwing.
					If _views.ContainsKey(Key) Then
						_views(Key) = Value
					Else
						_views.Add(Key, Value)
					End If
					currentNumItem += 1
				End While
			End Using
			SetupComboBox(_comboBox, _views)
		End If
	End Sub
	Public Sub Save()
		If Not Directory.Exists(StorageFolder) Then
			Directory.CreateDirectory(StorageFolder)
		End If
		Dim viewFilePath As String = Path.Combine(StorageFolder, "views.dat")

		Using gzipStream As New GZipStream(New FileStream(viewFilePath, FileMode.Create), CompressionMode.Compress)
			Dim writer As BinaryWriter = New BinaryWriter(gzipStream)
			' The layout must match what Load reads: format number, entry count, then each key and
			' value as length-prefixed strings.
			writer.Write(_formatVersion)
			writer.Write(_views.Keys.Count)
			For Each view As KeyValuePair(Of String, String) In _views
				writer.Write(view.Key)
				writer.Write(view.Value)
			Next
		End Using
	End Sub
	Private Sub SetupComboBox(result As ComboBoxItem, dict As Dictionary(Of String, String))
		result.Items.Clear()
		For Each view As KeyValuePair(Of String, String) In dict
			AddComboItem(result, view.Key, view.Value, False)
		Next
	End Sub
	Private Sub AddComboItem(comboBox As ComboBoxItem, key As String, value As String, select_item As Boolean)
		Dim comboItem As ComboItem = New ComboItem(key)
		comboBox.Items.Add(comboItem)
		comboItem.Tag = value
		If select_item Then comboBox.SelectedItem = comboItem
	End Sub
	''' <summary>
	''' The resource string is used as a format pattern with the counter as its argument. Counting
	''' starts at 1 and rises until the formatted name is not a key, so if the names for 1 and 2
	''' exist, the name for 3 is returned.
	''' </summary>
	Public Function GenerateUniqueKey() As String
		Dim counter As Integer = 1
		Dim key As String = My.Resources.UI_Strings.str_Custom_View
		While Not IsKeyUnique(String.Format(key, counter))
			counter += 1
		End While
		Return String.Format(key, counter)
	End Function
	Public Function IsKeyUnique(key As String) As Boolean
		Return Not _views.ContainsKey(key)
	End Function
	Public Sub Add(key As String, value As String)
		' Dictionary.Add throws on an existing key, so check with IsKeyUnique or use
		' GenerateUniqueKey first. The new item is then selected in the combo box and the file is
		' rewritten.
		_views.Add(key, value)
		AddComboItem(_comboBox, key, value, True)
		Save()
	End Sub
	Public Sub DeleteSelectedItem()
		If _comboBox.SelectedItem IsNot Nothing Then
			Dim selectedItem As ComboItem = _comboBox.SelectedItem
			' The selection is cleared before the item is removed. The view is then removed from
			' the dictionary by the item's text, which AddComboItem built from the key.
			_comboBox.SelectedItem = Nothing
			_comboBox.Items.Remove(selectedItem)
			_views.Remove(selectedItem.Text)
			Save()
		End If
	End Sub
End Class
