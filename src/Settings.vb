''' <summary>
''' Collects the task settings on screen: folders picked with a folder dialog go into a list box and
''' can be removed by selecting them, alongside three check boxes and a three-way radio choice.
''' GetData packs these into the shared Setting array. Button3 then writes that array to a chosen
''' task file through SaveData, while Button4 hands it to a FrmMain run with TestFlg set.
''' </summary>
Public Class Settings

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' 対象フォルダの追加
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            ListBox1.Items.Add(FolderBrowserDialog1.SelectedPath)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' 対象フォルダの削除
        If ListBox1.SelectedIndex >= 0 Then ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Puts the five entries on screen into Setting, in the order that LoadData reads them.
    ''' </summary>
    Private Sub GetData()
        ReDim Setting(4)
        ' Folders are joined with tabs, so a single folder gives just its path with no tab.
        Setting(0) = Join(New ArrayList(ListBox1.Items).ToArray(), vbTab)
        Setting(1) = IIf(CheckBox1.Checked, "1", "0")
        Setting(2) = IIf(RadioButton3.Checked, "2", IIf(RadioButton2.Checked, "1", "0"))
        Setting(3) = IIf(CheckBox2.Checked, "1", "0")
        Setting(4) = IIf(CheckBox3.Checked, "1", "0")
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' タスクファイルの保存
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        GetData()
        SaveData(SaveFileDialog1.FileName)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' テストモードで実行
        GetData()
        TestFlg = True
        Dim da As New FrmMain
        da.ShowDialog()
        da.Dispose()
    End Sub

End Class
