' Runs a folder-erasing pass on a background thread while this form shows its progress, then
' optionally powers the machine off. Load starts EraseDoWork, which walks the tab-separated folder
' list from Setting(0), hands each file to ShuMain and counts failures in Terr. Every label update
' goes to the UI thread through Invoke with ChangeText delegates. The button and the worker share
' RunFlg, which the button clears to stop the loop, and Sdf, which is set only when every task
' finishes. EndRu reports the outcome, calls ShtDwn when Setting(4) asks for it, and starts
' Timer1, whose tick closes the form.
Imports System.Runtime.InteropServices
Imports System.Threading

Public Class FrmMain

    Public Delegate Sub ChangeText(ByVal Data As String)

    Dim Res As Long
    Dim RunFlg As Boolean
    Dim Terr As Long

    Public Enum ExitWindows As Integer
        EWX_LOGOFF = &H0
        EWX_SHUTDOWN = &H1
        EWX_REBOOT = &H2
        EWX_POWEROFF = &H8
        EWX_RESTARTAPPS = &H40
        EWX_FORCE = &H4
        EWX_FORCEIFHUNG = &H10
    End Enum

    ''' <summary>
    ''' Pack:=1 keeps Luid directly after the 4-byte count, giving 4 + 8 + 4 = 16 bytes to match the
    ''' native layout for a single privilege entry; default alignment would pad Luid out to offset
    ''' 8.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Private Structure TOKEN_PRIVILEGES
        Public PrivilegeCount As Integer
        Public Luid As Long
        Public Attributes As Integer
    End Structure

    Private Declare Function GetCurrentProcess Lib "kernel32.dll" () As IntPtr

    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Shared Function AdjustTokenPrivileges(
    ByVal TokenHandle As IntPtr,
    ByVal DisableAllPrivileges As Boolean,
    ByRef NewState As TOKEN_PRIVILEGES,
    ByVal BufferLength As Integer,
    ByVal PreviousState As IntPtr,
    ByVal ReturnLength As IntPtr) _
    As Boolean
    End Function

    <DllImport("advapi32.dll", SetLastError:=True)>
    Public Shared Function OpenProcessToken(
    ByVal ProcessHandle As IntPtr,
    ByVal DesiredAccess As Integer,
    ByRef TokenHandle As IntPtr) As Boolean
    End Function

    <DllImport("advapi32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Public Shared Function LookupPrivilegeValue(
    ByVal lpSystemName As String,
    ByVal lpName As String,
    ByRef lpLuid As Long) As Boolean
    End Function

    <DllImport("user32.dll", EntryPoint:="ExitWindowsEx", SetLastError:=True)>
    Public Shared Function ExitWindowsEx(ByVal uFlags As ExitWindows, ByVal dwReason As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Enables the shutdown privilege on this process's token, which ExitWindowsEx needs before it
    ''' can power the machine off.
    ''' </summary>
    Public Sub AdjustToken()
        Const SE_PRIVILEGE_ENABLED As Integer = &H2
        Const TOKEN_ADJUST_PRIVILEGES As Integer = &H20
        Const TOKEN_QUERY As Integer = &H8
        Const SE_SHUTDOWN_NAME As String = "SeShutdownPrivilege"

        ' Token privileges exist only on NT-family platforms, so elsewhere the method returns
        ' without touching anything.
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
            Exit Sub
        End If
        Dim hProcess As IntPtr
        hProcess = GetCurrentProcess()
        Dim hToken As IntPtr
        Call OpenProcessToken(hProcess, (TOKEN_ADJUST_PRIVILEGES Or TOKEN_QUERY), hToken)
        Dim privilege As New TOKEN_PRIVILEGES
        privilege.Attributes = SE_PRIVILEGE_ENABLED
        privilege.PrivilegeCount = 1
        ' Passing Nothing as the system name looks the privilege up on the local machine, and the
        ' LUID is written straight into the structure.
        LookupPrivilegeValue(Nothing, SE_SHUTDOWN_NAME, privilege.Luid)
        ' A BufferLength of 0 with a null PreviousState means the prior privilege state is not
        ' returned.
        AdjustTokenPrivileges(hToken, False, privilege, 0, IntPtr.Zero, IntPtr.Zero)
    End Sub

    Private Sub ShtDwn()
        ' シャットダウンの実行
        AdjustToken()
        ' EWX_FORCE closes applications without asking them, so unsaved work in them is lost.
        Call ExitWindowsEx(ExitWindows.EWX_POWEROFF Or ExitWindows.EWX_FORCE, &H0)
    End Sub

    Dim Trd As Thread
    Dim Sdf As Boolean

    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Button1.Text = "中断"
        Try
            With Timer1
                ' The timer stays off until EndRu enables it, and the form then closes 3 seconds
                ' later.
                .Interval = 3000
                .Enabled = False
            End With
            '削除処理開始
            Trd = New Thread(AddressOf EraseDoWork)
            ' A background thread does not keep the process alive, so closing the form ends the
            ' erase even in the middle of the loop.
            Trd.IsBackground = True
            Trd.Start()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            If Button1.Text = "確認" Then
                Application.Exit()
            End If
            Button1.Text = "中断中"
            Button1.Enabled = False
            ' The worker checks RunFlg after each file, so the stop takes effect once the current
            ' file is done.
            RunFlg = False

        Catch ex As Exception

        End Try
    End Sub

    Private Sub EraseDoWork()
        Try
            Dim MyFolders As New ArrayList
            Dim B1 As ChangeText = New ChangeText(AddressOf TextChangeA)
            Dim B2 As ChangeText = New ChangeText(AddressOf TextChangeB)
            Dim B3 As ChangeText = New ChangeText(AddressOf TextChangeC)
            Dim ED As ChangeText = New ChangeText(AddressOf EndRu)

            ' Setting(0) holds the task folders separated by tabs, and each entry is processed in
            ' order.
            Dim Tasks = Setting(0).Split(vbTab)
            Dim F1 As Long
            Dim F2 As Long
            Dim F3 As Long

            Terr = 0
            Sdf = False
            RunFlg = True
            For F1 = 0 To Tasks.Length - 1
                Invoke(B3, "タスク:" & (F1 + 1) & "/" & Tasks.Length & "処理中")
                MyFolders.Clear()
                If IO.Directory.Exists(Tasks(F1)) Then
                    GetSubFolder(Tasks(F1), MyFolders)
                    ' The root folder counts as folder 1, so subfolders are numbered from 2. With
                    ' 3 subfolders the label shows 1 / 4 here and 2 / 4 to 4 / 4 in the loop
                    ' below.
                    Invoke(B1, "フォルダ:1 / " & MyFolders.Count + 1 & "処理中")
                    Dim MyFiles() = IO.Directory.GetFiles(Tasks(F1), "*.*")
                    For F2 = 0 To MyFiles.Length - 1
                        If IO.File.Exists(MyFiles(F2)) Then
                            Invoke(B2, "ファイル:" & (F2 + 1) & "/ " & MyFiles.Length & "処理中")
                            ' IIf leaves Terr unchanged when ShuMain returns True and adds one
                            ' when it returns False.
                            Terr = IIf(ShuMain(MyFiles(F2)), Terr, Terr + 1)
                        End If
                        If RunFlg = False Then
                            ' Jumping to ReadEnd skips Sdf = True, so EndRu reports an abort and
                            ' never shuts down.
                            GoTo ReadEnd
                        End If
                    Next
                    ' Subfolders collected by GetSubFolder are processed only when Setting(1) is
                    ' "1".
                    If Setting(1) = "1" Then
                        For F2 = 0 To MyFolders.Count - 1
                            If IO.Directory.Exists(MyFolders(F2)) Then
                                Invoke(B1, "フォルダ:" & F2 + 2 & " / " & MyFolders.Count + 1 & "処理中")
                                Dim MyFiles2() = IO.Directory.GetFiles(MyFolders(F2), "*.*")
                                For F3 = 0 To MyFiles2.Length - 1
                                    Invoke(B2, "ファイル:" & (F3 + 1) & "/ " & MyFiles2.Length & "処理中")
                                    If IO.File.Exists(MyFiles2(F3)) Then
                                        Terr = IIf(ShuMain(MyFiles2(F3)), Terr, Terr + 1)
                                        If RunFlg = False Then
                                            GoTo ReadEnd
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If

                    If Setting(3) = "1" Then
                        ' EraseFolder runs on the task root only after its files, and its
                        ' subfolders if enabled, have been handled; a False result adds one error.
                        Terr = IIf(EraseFolder(Tasks(F1)), Terr, Terr + 1)
                    End If
                End If
            Next
            ' Reached only when every task completed without an abort.
            Sdf = True
ReadEnd:
            ' Invoke blocks until EndRu has run on the UI thread.
            Invoke(ED, "")

            Exit Sub
        Catch ex As Exception
            Dim ED As ChangeText = New ChangeText(AddressOf EndRu)
            ' The form may be closed already, and then this Invoke fails too.
            Try
                ' Any non-empty Data tells EndRu that an exception ended the run.
                Invoke(ED, "Err")
            Catch ex2 As Exception
            End Try
            Exit Sub
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Me.Close()
    End Sub

    Private Sub TextChangeA(ByVal Data As String)
        Label1.Text = Data
    End Sub
    Private Sub TextChangeB(ByVal Data As String)
        Label2.Text = Data
    End Sub
    Private Sub TextChangeC(ByVal Data As String)
        Label3.Text = Data
        ' The tray icon text mirrors the task progress, so it can be read from the icon.
        NotifyIcon1.Text = Data
    End Sub
    Private Sub EndRu(ByVal Data As String)
        '終了動作
        Label1.Text = ""
        Label2.Text = ""
        ' An empty Data means the loop ended, at its end (Sdf) or by abort. Any other value means an
        ' exception was caught.
        If Data = "" Then
            If Terr = 0 Then
                Label3.Text = IIf(Sdf, "正常終了", "中断しました")
            Else
                Label3.Text = Terr.ToString & "件のエラーがありました"
                ' The window is restored so that the error count is visible.
                Me.WindowState = FormWindowState.Normal
            End If
        Else
            Label3.Text = "例外エラー発生"
        End If

        ' Shutdown needs both Setting(4) = "1" and a completed run, so aborted runs never power
        ' off; TestFlg replaces the shutdown with a message.
        If Setting(4) = "1" And Sdf = True Then
            If TestFlg Then
                MsgBox("テストモードではシャットダウンしません。", MsgBoxStyle.Information, "テストモード")
            Else
                ShtDwn()
            End If
        End If

        ' The button stays disabled while Timer1 counts down the 3 seconds before Timer1_Tick
        ' closes the form.
        Button1.Enabled = False
        Timer1.Enabled = True
    End Sub

    Private Sub NotifyIcon1_DoubleClick(sender As Object, e As EventArgs) Handles NotifyIcon1.DoubleClick
        Me.WindowState = FormWindowState.Normal
    End Sub

End Class
