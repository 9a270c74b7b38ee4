' Overwrites, renames and deletes files, and removes empty folders, using a settings array read
' from a .SHT file. main either opens the settings dialog or loads the file named on the command
' line into Setting and shows FrmMain. ShuMain picks an erase routine from Setting(2). ShuA and
' ShuB fill the file with random bytes, move it to an unused random name in the same folder and
' delete it, while ShuC only deletes. TestFlg stops the delete in all three. EraseFolder uses
' GetSubFolder to list folders again on each pass.
Imports System.IO
Module SubRu
    ''' <summary>
    ''' Holds the settings lines: LoadData fills it, SaveData writes it and ShuMain reads index 2.
    ''' </summary>
    Public Setting() As String
    ''' <summary>
    ''' When True, ShuA and ShuB leave the overwritten file under its random name, and ShuC returns
    ''' True without deleting.
    ''' </summary>
    Public TestFlg As Boolean
    <STAThread>
    Public Sub main(ByVal cmd() As String)
        If cmd.Length = 0 Then
            Dim Sets As New Settings
            Sets.ShowDialog()
            Exit Sub
        End If
        ' The arguments are joined with spaces, so a path that the shell split at its spaces is
        ' rebuilt.
        Dim f As String = Join(cmd, " ")
        If Not File.Exists(f) Then Exit Sub

        Dim da As New FrmMain
        If LoadData(f) = False Then Exit Sub
        da.ShowDialog()
    End Sub
    ''' <summary>
    ''' Walks depth first and adds each parent before its children, so the list is in pre-order and
    ''' never includes Folder itself.
    ''' </summary>
    Public Sub GetSubFolder(ByVal Folder As String, ByRef SubFol As ArrayList)
        For Each fol As String In System.IO.Directory.GetDirectories(Folder)
            SubFol.Add(fol)

            GetSubFolder(fol, SubFol)
        Next
    End Sub
    Public Function ShuMain(ByVal FileN As String) As Boolean
        Dim typ As String = Setting(2)
        ' A Setting(2) of anything but "1" or "2", including Nothing from a short file, falls
        ' through to ShuC.
        If typ = "1" Then
            Return ShuB(FileN)
        ElseIf typ = "2" Then
            Return ShuA(FileN)
        Else
            Return ShuC(FileN)
        End If
    End Function
    Public Function ShuA(ByVal FileA As String) As Boolean
        Try
            Dim rand As New System.Random(1000)
            Dim buf() As Byte

            If Not File.Exists(FileA) Then Return False
            Dim FileS As New FileStream(FileA, FileMode.Open, FileAccess.Write)
            ' Writes in chunks of up to 4096 bytes until the end of the file; a 10000-byte file
            ' takes 4096, 4096 and 1808.
            Do
                With FileS
                    Dim s As Long = FileS.Length - .Position
                    ReDim buf(CInt(IIf(s < 4096, s - 1, 4095)))
                    rand.NextBytes(buf)
                    .Write(buf, 0, buf.Length)
                End With
            Loop While Not FileS.Position = FileS.Length
            FileS.Close()

            Dim finfo As New IO.FileInfo(FileA)
            Dim dir As String = finfo.DirectoryName, newPath As String
            Do
                newPath = Path.Combine(dir, Path.GetRandomFileName())
            Loop While File.Exists(newPath)
            ' MoveTo points finfo at the new path, so the Delete below removes the renamed file.
            finfo.MoveTo(newPath)
            If Not TestFlg Then finfo.Delete()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function ShuB(ByVal FileA As String) As Boolean
        Try
            Dim rand As New System.Random(1000)
            Dim buf() As Byte

            If Not File.Exists(FileA) Then Return False
            ' Only the first pass is written, so bytes past 4096 keep their contents before the
            ' rename and delete.
            Dim FileS As New FileStream(FileA, FileMode.Open, FileAccess.Write)
            With FileS
                Dim s As Long = FileS.Length - .Position
                ReDim buf(CInt(IIf(s < 4096, s - 1, 4095)))
                rand.NextBytes(buf)
                .Write(buf, 0, buf.Length)
            End With
            FileS.Close()

            Dim finfo As New IO.FileInfo(FileA)
            Dim dir As String = finfo.DirectoryName, newPath As String
            Do
                newPath = Path.Combine(dir, Path.GetRandomFileName())
            Loop While File.Exists(newPath)
            finfo.MoveTo(newPath)
            If Not TestFlg Then finfo.Delete()

            Return True
        Catch ex As Exception
        End Try
    End Function
    Public Function ShuC(ByVal FileA As String) As Boolean
        Try
            If TestFlg Then Return True
            IO.File.Delete(FileA)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function LoadData(ByVal FileName As String) As Boolean

        Try
            If Not File.Exists(FileName) Then Call Application.Exit()
            ' The extension test ignores case, so ".sht" is also accepted.
            If StrConv(Path.GetExtension(FileName), VbStrConv.Uppercase) <> ".SHT" Then Return False
            Dim readtext As System.IO.StreamReader
            readtext = New System.IO.StreamReader(FileName, System.Text.Encoding.Default)
            Dim AllText As String = readtext.ReadToEnd()
            ' Entries are split on CR only, and SaveData joins them with CR, so a file written by
            ' SaveData reads back into the same entries.
            Setting = AllText.Split(vbCr)
            readtext.Close()

            ' Forces exactly five entries: extra lines are dropped and missing ones become
            ' Nothing.
            ReDim Preserve Setting(4)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function SaveData(ByVal FileName As String) As Boolean
        Dim writetext As System.IO.StreamWriter
        Try

            ' False overwrites any existing file rather than appending to it.
            writetext = New System.IO.StreamWriter(FileName, False, System.Text.Encoding.Default)
            Dim AllText As String = Join(Setting, vbCr)
            writetext.Write(AllText)
            writetext.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function EraseFolder(ByVal DoPath As String) As Boolean

        Try
            Dim findfol As New ArrayList

            ' Each pass deletes only folders that are already empty. Pre-order means a parent is
            ' checked before its child is removed, so A\B\C takes three passes plus a final pass
            ' that deletes nothing. DoPath itself is never removed.
            Do
                findfol.Clear()
                Dim Deleted As Boolean = False

                GetSubFolder(DoPath, findfol)
                Dim files As String()
                Dim fols As String()
                For i As Long = 0 To findfol.Count - 1
                    files = System.IO.Directory.GetFiles(findfol.Item(i), "*.*")
                    fols = System.IO.Directory.GetDirectories(findfol.Item(i))
                    If files.Length = 0 And fols.Length = 0 Then
                        IO.Directory.Delete(findfol.Item(i))
                        Deleted = True
                    End If
                Next

                If Not Deleted Then Exit Do
            Loop
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
