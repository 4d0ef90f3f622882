<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Tests in this class share one real port and the setting file beside the exe, which is why the
''' assembly runs them one at a time.
''' </summary>
Public Class MainMenuFormTests

    ''' <summary>
    ''' The scan "AB(1)" plus LF should be typed as "AB 1 " plus CR while sending is on, and nothing
    ''' should be typed while it is off.
    ''' </summary>
    <Theory>
    <InlineData(True, "AB 1 " & vbCr)>
    <InlineData(False, "")>
    Public Sub OneTickTypesTheScanOnlyWhileSendingIsOn(ByVal sendEnable As Boolean, ByVal expected As String)
        Dim keys As New Text.StringBuilder
        ' Run を抜けると RcvTimer が動き出すので、フォームごと破棄する
        Using form As New MainMenuForm, target = KeyTarget(keys)
            Dim sio = CType(GetField(form, "_rs232c"), Sio)
            Assert.True(sio.OpenSio(SppPort))
            SetField(form, "_sendEnable", sendEnable)
            Scan("AB(1)" & vbLf)
            ' Waits for all 6 bytes (five characters and the LF) so that one tick sees the whole
            ' scan.
            Assert.True(PumpUntil(Function() sio.readLen() = 6))
            Run(form, "RcvTimer_Tick", Nothing, EventArgs.Empty)
            ' Waits up to one second for keys beyond the expected ones; a timeout is the normal
            ' outcome, so the result is ignored.
            PumpUntil(Function() keys.Length > expected.Length, 1)
            Assert.Equal(expected, keys.ToString)
            ' 送信しない間に受けたデータは捨てられる
            Assert.Equal(0, sio.readLen())
            sio.CloseSio()
        End Using
    End Sub

    <Fact>
    Public Sub MinimizedTurnsSendingOnMaximizedOffNormalKeepsIt()
        Dim form As New MainMenuForm
        Dim steps = {FormWindowState.Minimized, FormWindowState.Normal, FormWindowState.Maximized, FormWindowState.Normal}
        Dim seen As New List(Of Boolean)
        For Each state In steps
            form.WindowState = state
            ' The form is never shown, so OnSizeChanged is invoked by hand after each state
            ' change. Minimized turns sending on, Maximized turns it off, and Normal leaves it
            ' unchanged.
            Run(form, "OnSizeChanged", EventArgs.Empty)
            seen.Add(CBool(GetField(form, "_sendEnable")))
        Next
        Assert.Equal({True, True, False, False}, seen)
    End Sub

    <Fact>
    Public Sub StartOpensTheSavedPortMinimizedTypesScansAndExitClosesIt()
        ' The first line of the setting file is the port name the form opens at start.
        File.WriteAllText(SettingFile, SppPort & vbCrLf)
        Dim boxes As New List(Of String)
        Dim form As New MainMenuForm
        Using CloseBoxes(boxes)
            form.Show()
            Assert.True(PumpUntil(Function() form.WindowState = FormWindowState.Minimized))
            ' Exactly one box, titled 確認, must appear during startup.
            Assert.Equal({"確認"}, boxes)
            Assert.True(CBool(GetField(form, "_sendEnable")))

            Dim keys As New Text.StringBuilder
            Using target = KeyTarget(keys)
                Scan("X1" & vbLf)
                Assert.True(PumpUntil(Function() keys.ToString = "X1" & vbCr))
            End Using

            ' The second item of the first menu exits, which must dispose the form.
            CType(form.MainMenuStrip.Items(0), ToolStripMenuItem).DropDownItems(1).PerformClick()
            Assert.True(PumpUntil(Function() form.IsDisposed))
        End Using
        Dim sio = CType(GetField(form, "_rs232c"), Sio)
        ' After exit the port is closed, so BytesToRead throws. Reopening then succeeds, which
        ' shows the port was released.
        Assert.Throws(Of InvalidOperationException)(Function() sio.readLen())
        Assert.True(sio.OpenSio(SppPort))
        sio.CloseSio()
        File.Delete(SettingFile)
    End Sub

    <Fact>
    Public Sub StartOnAMissingPortShowsTheErrorAndStillCloses()
        ' Appending 9 to the port name gives a port expected not to exist, so opening it fails.
        File.WriteAllText(SettingFile, SppPort & "9" & vbCrLf)
        Dim boxes As New List(Of String)
        Dim form As New MainMenuForm
        Using CloseBoxes(boxes)
            form.Show()
            Assert.True(PumpUntil(Function() boxes.Count = 1))
            Assert.Equal({"えらー"}, boxes)
            Assert.False(CBool(GetField(form, "_sendEnable")))
            form.Close()
        End Using
        ' Closing a shown, non-modal form also disposes it.
        Assert.True(form.IsDisposed)
        File.Delete(SettingFile)
    End Sub
End Class
