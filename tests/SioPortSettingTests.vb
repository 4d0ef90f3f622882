Public Class SioPortSettingTests

    ''' <summary>
    ''' 設定ダイアログでは番号を 7 にして button を押し、メッセージボックスは閉じる。
    ''' ダイアログに出ていた番号とボックスの見出しを shown に記録する
    ''' </summary>
    Private Shared Function Answer(ByVal button As String, ByVal shown As List(Of String)) As Timer
        Return AnswerModals(Sub(f)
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
    End Function

    Private Shared Sub ClickPortSetting(ByVal form As MainMenuForm)
        CType(form.MainMenuStrip.Items(0), ToolStripMenuItem).DropDownItems(0).PerformClick()
    End Sub

    <Fact>
    Public Sub OkSavesThePortThatTheNextStartReads()
        File.Delete(SettingFile)
        Dim shown As New List(Of String)
        Using form As New MainMenuForm, answerer = Answer("OkButton", shown)
            ClickPortSetting(form)
        End Using
        Assert.Equal({"3", "確認"}, shown)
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
        Dim shown As New List(Of String)
        Using form As New MainMenuForm, answerer = Answer("CancelButton1", shown)
            ClickPortSetting(form)
            Assert.Equal("COM3", GetField(form, "_sioPort"))
        End Using
        Assert.Equal({"3"}, shown)
        Assert.False(File.Exists(SettingFile))
    End Sub

    <Fact>
    Public Sub AnEmptySettingLeavesCom3()
        File.WriteAllText(SettingFile, "")
        Using form As New MainMenuForm
            Run(form, "readSioSetting")
            Assert.Equal("COM3", GetField(form, "_sioPort"))
        End Using
        File.Delete(SettingFile)
    End Sub
End Class
