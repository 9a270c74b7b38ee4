' The forms are run as the program runs them, so the tests need a display (Xvfb) and share
' SubRu's Setting and TestFlg: they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh random folder under the temp path, since xUnit builds a new instance
    ''' per test, and every file a test makes lives here.
    ''' </summary>
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Sht As String = Path.Combine(Root, "task.sht")

    Public Sub New()
        Directory.CreateDirectory(Root)
        ' TestFlg is reset at both construction and disposal so a test that sets it cannot carry
        ' test mode into the next one.
        TestFlg = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TestFlg = False
        Directory.Delete(Root, True)
    End Sub

    ''' <summary>Makes a file of 10000 bytes of "A" under Root.</summary>
    Private Function MakeFile(ByVal name As String) As String
        Dim f As String = Path.Combine(Root, name)
        Directory.CreateDirectory(Path.GetDirectoryName(f))
        File.WriteAllBytes(f, Enumerable.Repeat(CByte(65), 10000).ToArray())
        Return f
    End Function

    <Fact>
    Public Sub RunTaskShredsTheFoldersAndRemovesEmptiedSubfolders()
        Dim target As String = Path.Combine(Root, "t")
        MakeFile("t/a.txt")
        MakeFile("t/sub/deep/b.txt")
        ' The task file holds the five Setting entries, one per line separated by vbCr, in the
        ' order GetData fills them.
        File.WriteAllText(Sht, Join({target, "1", "2", "1", "0"}, vbCr))
        File.Copy(Sht, Sht & ".txt")

        ' The copy has the same content but ends in .txt, and a.txt still being there shows this
        ' call did not shred it.
        SubRu.main({Sht & ".txt"})
        Assert.True(File.Exists(Path.Combine(target, "a.txt")))

        SubRu.main({Sht})
        Assert.True(Directory.Exists(target))
        Assert.Empty(Directory.GetFileSystemEntries(target))
    End Sub

    <Fact>
    Public Sub AbortStopsAfterTheFileInHand()
        For i As Integer = 1 To 5
            MakeFile("t/f" & i)
        Next
        ' Method "0" only deletes, so each file is gone once it has been handled.
        File.WriteAllText(Sht, Join({Path.Combine(Root, "t"), "0", "0", "0", "0"}, vbCr))
        Assert.True(LoadData(Sht))
        Using da As New FrmMain
            AddHandler da.Label2.TextChanged,
                Sub()
                    ' Button1 is clicked as soon as the label first shows file 1, so with five
                    ' files one is deleted and four remain, as asserted below.
                    If da.Label2.Text.StartsWith("ファイル:1/") Then da.Button1.PerformClick()
                End Sub
            da.ShowDialog()
        End Using
        Assert.Equal(4, Directory.GetFiles(Path.Combine(Root, "t")).Length)
    End Sub

    <Fact>
    Public Sub SettingsTestRunSetsTheFiveEntriesAndKeepsTheRenamedFiles()
        Dim target As String = Path.Combine(Root, "t")
        ' The single folder gives an entry with no tab, and the other values follow CheckBox1 and
        ' RadioButton3 set below with the rest left unchecked.
        Dim entries() As String = {target, "1", "2", "0", "0"}
        MakeFile("t/a.txt")
        MakeFile("t/sub/b.txt")
        Using sets As New Settings
            sets.Show()
            sets.ListBox1.Items.Add(target)
            sets.CheckBox1.Checked = True
            sets.RadioButton3.Checked = True
            ' Button4 fills Setting and runs FrmMain in test mode, so the overwritten files are
            ' kept under new names.
            sets.Button4.PerformClick()
        End Using

        Assert.Equal(entries, Setting)
        Dim kept() As String = Directory.GetFiles(target, "*", SearchOption.AllDirectories)
        Assert.Equal(2, kept.Length)
        For Each f As String In kept
            Assert.DoesNotContain(Path.GetFileName(f), {"a.txt", "b.txt"})
            ' With method "2" the whole file is overwritten, so the bytes past 8192 must not all
            ' still be "A".
            Assert.Contains(File.ReadAllBytes(f).Skip(8192), Function(b) b <> 65)
        Next

        ' What the dialog saves, the task run reads back.
        Assert.True(SaveData(Sht))
        Setting = Nothing
        Assert.True(LoadData(Sht))
        Assert.Equal(entries, Setting)
    End Sub

    <Fact>
    Public Sub AFileThatCannotBeShreddedIsCountedAsAnError()
        Dim locked As String = MakeFile("t/locked.txt")
        MakeFile("t/free.txt")
        File.WriteAllText(Sht, Join({Path.Combine(Root, "t"), "0", "2", "0", "0"}, vbCr))
        Assert.True(LoadData(Sht))
        ' FileShare.None stops the run from opening the file, so shredding it fails while free.txt
        ' is still shredded and deleted.
        Using hold As New FileStream(locked, FileMode.Open, FileAccess.Read, FileShare.None),
              da As New FrmMain
            da.ShowDialog()
            Assert.Equal("1件のエラーがありました", da.Label3.Text)
            Assert.Equal(FormWindowState.Normal, da.WindowState)
        End Using
        Assert.Equal({locked}, Directory.GetFiles(Path.Combine(Root, "t")))
    End Sub

    <Fact>
    Public Sub Method2OverwritesTheWholeFileAndMethod1OnlyItsHead()
        TestFlg = True
        For Each typ As String In {"1", "2"}
            Dim f As String = MakeFile(typ & "/f.txt")
            Setting = {"", "0", typ, "0", "0"}
            ' Test mode keeps the shredded file under a name other than f.txt, as the only file in
            ' its folder.
            Assert.True(ShuMain(f))
            Assert.False(File.Exists(f))
            Dim kept() As Byte = File.ReadAllBytes(Directory.GetFiles(Path.Combine(Root, typ)).Single())
            Dim changed = Function(from As Integer, len As Integer) kept.Skip(from).Take(len).Any(Function(b) b <> 65)
            Assert.Equal(10000, kept.Length)
            Assert.True(changed(0, 4096))
            Assert.Equal(typ = "2", changed(4096, 4096))
            ' 8192 plus 1808 reaches the end at 10000, and method "1" leaves everything from 4096
            ' on untouched.
            Assert.Equal(typ = "2", changed(8192, 1808))
        Next
    End Sub

    <Fact>
    Public Sub OtherMethodsOnlyDeleteAndTestModeKeepsTheFile()
        Dim f As String = MakeFile("f.txt")
        Setting = {"", "0", "0", "0", "0"}
        TestFlg = True
        Assert.True(ShuMain(f))
        ' Method "0" in test mode neither writes nor renames, so the file keeps all its bytes.
        Assert.Equal(Enumerable.Repeat(CByte(65), 10000), File.ReadAllBytes(f))
        TestFlg = False
        Assert.True(ShuMain(f))
        Assert.Empty(Directory.GetFileSystemEntries(Root))
    End Sub

    <Fact>
    Public Sub EraseFolderRemovesNestedEmptyFoldersButKeepsTheTargetAndFilledOnes()
        Directory.CreateDirectory(Path.Combine(Root, "a/b/c"))
        MakeFile("d/e/f.txt")
        ' a/b/c holds only empty folders, so the whole chain goes, while d/e holds a file and
        ' stays, as does Root itself.
        EraseFolder(Root)
        Assert.Equal({Path.Combine(Root, "d")}, Directory.GetDirectories(Root))
        Assert.True(Directory.Exists(Path.Combine(Root, "d/e")))
    End Sub
End Class
