''' <summary>
''' Opens the port setting dialog from the main form's first menu item and lets an AnswerModals
''' timer answer it, then checks what was saved to the setting file and what readSioSetting reads
''' back. SetPortTo7 records what the run showed, in order: the number the dialog displayed, the
''' title of each other modal box it closed, and the form's port afterward. Each fact first deletes,
''' empties or blocks the setting file, so the dialog starts from the default port 3.
''' </summary>
Public Class SioPortSettingTests

    ''' <summary>
    ''' シリアルポート設定を開き、番号を 7 にして button を押す。
    ''' ダイアログに出ていた番号、メッセージボックスの見出し、その後のフォームのポートを返す
    ''' </summary>
    Private Shared Function SetPortTo7(ByVal button As String) As List(Of String)
        ' The results are compared as a whole list, so a missing box or an extra box fails the
        ' test. For example, {"3", "確認", "COM7"} means the dialog showed 3, one box titled 確認 was
        ' closed, and the port became COM7.
        Dim shown As New List(Of String)
        Using form As New MainMenuForm, answerer = AnswerModals(
            Sub(f)
                If TypeOf f Is SioPortSettingForm Then
                    Dim field = CType(f.Controls("PortNoNumericUpDown"), NumericUpDown)
                    shown.Add(field.Value.ToString)
                    field.Value = 7
                    CType(f.Controls(button), Button).PerformClick()
                Else
                    shown.Add(f.Text)
                    f.Close()
                End If
            End Sub)
            CType(form.MainMenuStrip.Items(0), ToolStripMenuItem).DropDownItems(0).PerformClick()
            shown.Add(CStr(GetField(form, "_sioPort")))
        End Using
        Return shown
    End Function

    <Fact>
    Public Sub OkSavesThePortThatTheNextStartReads()
        File.Delete(SettingFile)
        Assert.Equal({"3", "確認", "COM7"}, SetPortTo7("OkButton"))
        Assert.Equal("COM7", File.ReadAllLines(SettingFile)(0))
        Using nextStart As New MainMenuForm
            Run(nextStart, "readSioSetting")
            Assert.Equal("COM7", GetField(nextStart, "_sioPort"))
        End Using
        File.Delete(SettingFile)
    End Sub

    <Fact>
    Public Sub CancelChangesNothing()
        File.Delete(SettingFile)
        Assert.Equal({"3", "COM3"}, SetPortTo7("CancelButton1"))
        Assert.False(File.Exists(SettingFile))
    End Sub

    <Fact>
    Public Sub AFailedSaveIsReportedAndNotAskedToRestart()
        ' A directory at the setting file's path makes the save fail. OK must then show the えらー
        ' box instead of 確認, yet the form's port still becomes COM7.
        Directory.CreateDirectory(SettingFile)
        Try
            Assert.Equal({"3", "えらー", "COM7"}, SetPortTo7("OkButton"))
        Finally
            Directory.Delete(SettingFile)
        End Try
    End Sub

    <Fact>
    Public Sub AnEmptySettingLeavesCom3()
        ' An empty file has no first line, so the form keeps its default port.
        File.WriteAllText(SettingFile, "")
        Using form As New MainMenuForm
            Run(form, "readSioSetting")
            Assert.Equal("COM3", GetField(form, "_sioPort"))
        End Using
        File.Delete(SettingFile)
    End Sub
End Class
