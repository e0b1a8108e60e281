' Looks up and stores a license object of type cc in several places: the common application data
' folder, matching subfolders of a search folder, and the current user's registry. On reading,
' each stored text goes through cc.djj and replaces the current license only when its djc value is
' larger, so the ByRef license ends up as the highest-ranking copy found. On writing, dfj turns
' the license into text with djo and writes it to every target. Each target sits in its own Try,
' so one failing location does not stop the others.
Imports CalteNor
Imports System.IO
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32

Namespace Global.a
Partial Friend Class ca
    Inherits System.ComponentModel.LicenseProvider

#Region "Fields"
#End Region

#Region "Methods"

    ''' <summary>
    ''' Only the first letter that has a matching subfolder is used. A found folder that is empty or
    ''' unreadable still ends the search.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Sub dfg(ByVal searchFolder As String, ByVal fileName As String, ByVal startLetter As Integer, ByRef license As cc)
        'Laufwerksbuchstaben A bis Z durchsuchen, um eine Lizenz zu finden:
        Try
            Dim letter As Byte = CByte(startLetter)
            Dim index As Integer
            For index = 0 To 25
                ' The letter is raised before use, so a startLetter of 64 tries 65 ("A") first.
                ' Past 90 ("Z") it wraps to 65, so 26 passes reach every letter once.
                letter = CByte(letter + 1)
                If letter > 90 Then letter = 65

                ' The search pattern is the letter plus a fixed suffix, and only the first
                ' matching directory is read.
                Dim folders As String() = System.IO.Directory.GetDirectories(searchFolder, System.Text.Encoding.ASCII.GetString(New Byte() {letter}) + c.bs.czy(2292))
                If folders IsNot Nothing AndAlso folders.Length > 0 Then
                    Try
                        Dim candidate As New cc
                        Dim content As String = a.ca.dgf(folders(0), fileName)
                        If content IsNot Nothing AndAlso content.Length > 0 Then
                            candidate.djj(content, a.ca.dcm, a.ca.dcn)
                            ' A null license takes the first candidate. After that, a candidate
                            ' replaces it only with a strictly larger djc, so on a tie the earlier
                            ' one stays.
                            If license Is Nothing Then license = candidate
                            If candidate.djc > license.djc Then license = candidate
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

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub dfh(ByRef license As cc, ByVal folder As String, ByVal includeSecond As Boolean)
        ' The ddg file is always read and the ddh file only when asked, and the larger djc wins
        ' across both.
        dfi(license, folder, a.ca.ddg)
        If includeSecond Then dfi(license, folder, a.ca.ddh)
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub dfi(ByRef license As cc, ByVal folder As String, ByVal fileName As String)
        'Aus dem gemeinsamen Anwendungsdatenordner lesen:
        Try
            Dim subFolder As String = cb.dhl
            ' The folder and file name are joined to the data path by plain string concatenation,
            ' so they must carry their own separators.
            If folder IsNot Nothing Then subFolder = folder

            If System.IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + subFolder + fileName) Then
                Dim candidate As New cc
                candidate.djj(System.Text.Encoding.Unicode.GetString(dgi(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + subFolder + fileName)), a.ca.dcm, a.ca.dcn)
                If license Is Nothing Then license = candidate
                If candidate.djc > license.djc Then license = candidate
            End If
        Catch
        End Try
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Sub dfj(ByRef license As cc, ByVal ownerType As Type, ByVal writeSecond As Boolean, ByVal fileName As String)
        'Lizenz in die Registry schreiben:
        Dim name As String = ddg
        ' A null or empty fileName falls back to ddg for every target below.
        If fileName IsNot Nothing AndAlso fileName.Length > 0 Then name = fileName
        If writeSecond Then
            Try
                Dim basePath As String = cb.dhi
                Dim keyPath As String = ddh + c.bs.czy(2272)
                ' The key is opened read-only only to see whether it exists. It is created if
                ' missing, then opened again writable for SetValue.
                Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(basePath + keyPath, False)
                If key Is Nothing Then
                    key = Registry.CurrentUser.CreateSubKey(basePath + keyPath)
                End If

                key = Registry.CurrentUser.OpenSubKey(basePath + keyPath, True)
                If key IsNot Nothing Then
                    Dim content As String = license.djo(a.ca.dcm, a.ca.dcn)
                    key.SetValue(c.bs.czy(2280), content)
                    key.Close()
                End If
            Catch
            End Try
        End If

        Try
            Dim basePath As String = cb.dhi
            Dim keyPath As String = name + c.bs.czy(2272)
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(basePath + keyPath, False)
            If key Is Nothing Then
                key = Registry.CurrentUser.CreateSubKey(basePath + keyPath)
            End If

            key = Registry.CurrentUser.OpenSubKey(basePath + keyPath, True)
            If key IsNot Nothing Then
                Dim content As String = license.djo(a.ca.dcm, a.ca.dcn)
                key.SetValue(c.bs.czy(2280), content)
                key.Close()
            End If
        Catch
        End Try

        'Lizenz als Textdatei in den Applikationsordner kopieren:
        Try
            ' The copy is made only when c.bs.dac gives a non-empty path to an existing file. The
            ' text is written next to that file.
            If c.bs.dac(ownerType.Assembly).ToString().Length > 0 AndAlso System.IO.File.Exists(c.bs.dac(ownerType.Assembly).ToString()) Then
                dge(System.IO.Path.GetDirectoryName(c.bs.dac(ownerType.Assembly).ToString()), name, license.djo(a.ca.dcm, a.ca.dcn))
            End If
        Catch
        End Try

        'Lizenz in das Dokumente-Verzeichnis des aktuellen Benutzers kopieren:
        Try
            ' The start letter comes from the first UTF-8 byte of the name. For "L" (76), 76 And
            ' 15 = 12, and 12 + 64 = 76, so the search starts at 77 ("M"). The result always lies
            ' between 64 and 90. An empty name throws here, which skips the Documents and drive
            ' copies.
            Dim startLetter As Integer = System.Text.Encoding.UTF8.GetBytes(name)(0)
            startLetter = startLetter And 255
            If startLetter > 26 Then startLetter = startLetter And 15
            startLetter = startLetter + 64
            Dim content As String = license.djo(a.ca.dcm, a.ca.dcn)
            dfk(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal), name, content, startLetter)

            'Lizenz auf alle bereiten Laufwerke des passenden Formats und Typs kopieren:
            Dim drives As System.IO.DriveInfo() = DriveInfo.GetDrives()
            Dim drive As System.IO.DriveInfo
            For Each drive In drives
                Try
                    ' Only drives that are ready and whose format and upper-cased type match fixed
                    ' strings get a copy. Errors on one drive are caught inside the loop, so the
                    ' remaining drives are still tried.
                    If drive.IsReady AndAlso drive.DriveFormat = c.bs.czy(2284) AndAlso drive.DriveType.ToString().ToUpper() = c.bs.czy(2288) Then
                        dfk(drive.Name, name, content, startLetter)
                    End If
                Catch
                End Try
            Next
        Catch
        End Try

        'Lizenz in den gemeinsamen Anwendungsdatenordner kopieren:
        Try
            ' FileMode.Create overwrites an existing file. The license text is stored as UTF-16
            ' bytes, matching the Unicode decoding in dfi.
            Dim stream As New System.IO.FileStream(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + cb.dhl + name, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite)
            Dim data As Byte() = System.Text.Encoding.Unicode.GetBytes(license.djo(a.ca.dcm, a.ca.dcn))
            stream.Write(data, 0, data.Length)
            stream.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The letters are walked as in dfg, but a failed write does not end the loop. It moves on to
    ''' the next letter with a matching folder, and only a successful write stops it.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining)>
    Private Shared Sub dfk(ByVal searchFolder As String, ByVal fileName As String, ByVal content As String, ByVal startLetter As Integer)
        'Laufwerksbuchstaben A bis Z durchsuchen, um einen Zielordner zu finden:
        Try
            Dim letter As Byte = CByte(startLetter)
            Dim index As Integer
            For index = 0 To 25
                letter = CByte(letter + 1)
                If letter > 90 Then letter = 65

                Dim folders As String() = System.IO.Directory.GetDirectories(searchFolder, System.Text.Encoding.ASCII.GetString(New Byte() {letter}) + c.bs.czy(2292))
                If folders IsNot Nothing AndAlso folders.Length > 0 Then
                    Try
                        dge(folders(0), fileName, content)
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
