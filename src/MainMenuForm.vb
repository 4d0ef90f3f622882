' Bridges a serial port to the keyboard. On load, the port name is read from a settings file
' beside the executable, the port is opened and the form minimizes itself. A timer then polls the
' port and replays each received character as a keystroke to whichever window has focus.
' Keystrokes are sent only while _sendEnable is set, which SizeChanged turns on when the form is
' minimized and off when it is maximized. Changing the port through the menu saves it to the same
' file but takes effect only after a restart.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Public Class MainMenuForm
    Private _rs232c As New Sio
    ''' <summary>
    ''' Default used when the settings file is missing, empty or unreadable; readSioSetting
    ''' overwrites it with the file's first line.
    ''' </summary>
    Private _sioPort As String = "COM3"
    ''' <summary>
    ''' Gate for keystroke output; it starts False, so nothing is typed until the form is minimized.
    ''' </summary>
    Private _sendEnable = False
    Private Sub MainMenuForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Label1.Visible = False

        '設定の読込み
        readSioSetting()

        ' Runs after readSioSetting so the port from the file, not the default, is opened.
        Call startSio()
    End Sub

    Private Sub MainMenuForm_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The timer is stopped before the port is closed so that no tick reads from a closed port.
        RcvTimer.Enabled = False
        _rs232c.CloseSio()
    End Sub

    Private Sub MainMenuForm_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        ' A Normal window state leaves the flag unchanged, so restoring from minimized keeps
        ' sending.
        If WindowState = FormWindowState.Minimized Then
            _sendEnable = True
        ElseIf WindowState = FormWindowState.Maximized Then
            _sendEnable = False
        End If
    End Sub


    Private Sub Menu1ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Menu1ToolStripMenuItem.Click
        dispPnoSetting()
    End Sub

    Private Sub Menu2ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Menu2ToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub RcvTimer_Tick(sender As System.Object, e As System.EventArgs) Handles RcvTimer.Tick
        Dim str As String

        ' The timer is paused while data is handled so the next tick cannot overlap a long
        ' SendKeys run; it is re-enabled at the end.
        RcvTimer.Enabled = False
        If _rs232c.readLen() = 0 Then
            '受信データなし
        Else
            'データ受信有り
            str = _rs232c.ReadData()
            ' Data read while sending is disabled is dropped, not buffered.
            If str <> "" And _sendEnable Then
                'キーデータ出力
                sendkeydat(str)
            End If
        End If
        RcvTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' キーデータ送信
    ''' </summary>
    ''' <param name="s">送信文字列</param>
    ''' <remarks></remarks>
    Private Sub sendkeydat(ByVal s As String)
        Dim cd As String

        '一文字づつ取り出し送信する
        For i As Integer = 0 To s.Length - 1
            ' Each character is sent on its own; for "A+B" followed by a line feed, the calls are
            ' "A", " ", "B" and "{ENTER}".
            cd = s.Substring(i, 1)
            If cd = vbLf Then
                System.Windows.Forms.SendKeys.Send("{ENTER}")
            ElseIf cd = "(" Or cd = ")" Or cd = "+" Or cd = "^" Or cd = "%" Or cd = "~" Or cd = "{" Or cd = "}" Then
                System.Windows.Forms.SendKeys.Send(" ")
            Else
                System.Windows.Forms.SendKeys.Send(cd)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' シリアル開始処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub startSio()
        If _rs232c.OpenSio(_sioPort) Then
            'シリアルポートを開くのに成功
            MessageBox.Show("最小化で起動します。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Minimizing fires SizeChanged, which sets _sendEnable before the timer starts
            ' polling.
            minForm()
            Label1.Visible = False
            RcvTimer.Enabled = True
        Else
            'シリアルポートを開くのに失敗
            Label1.Visible = False
            MessageBox.Show("シリアルポートが使用出来ません。" + vbCrLf + "設定を確認してください。", "えらー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' シリアルポート設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dispPnoSetting()
        Dim sioFormInst As SioPortSettingForm
        Dim ret As Boolean
        Dim portNo As Integer

        ' Expects _sioPort to be "COM" followed by digits; "COM3" gives "3" and port number 3.
        Dim portNoStr As String = _sioPort.Substring(3)

        sioFormInst = New SioPortSettingForm
        sioFormInst.SioPortNo = Integer.Parse(portNoStr)
        sioFormInst.ShowDialog()

        ' The result and the chosen number are read before Dispose releases the dialog.
        ret = sioFormInst.GetRet
        portNo = sioFormInst.SioPortNo
        sioFormInst.Dispose()

        ' Only the field and the settings file change; the port already open keeps running until
        ' the app is restarted.
        If ret = True Then
            _sioPort = "COM" + portNo.ToString
            '設定の保存
            If writeSioSetting() Then
                MessageBox.Show("アプリを立ち上げ直してください!", "確認", MessageBoxButtons.OK)
            Else
                MessageBox.Show("シリアルポート設定を保存出来ません。", "えらー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    ''' <summary>
    ''' シリアル設定ファイルに書き込む
    ''' </summary>
    ''' <returns>書き込めた時 True</returns>
    ''' <remarks></remarks>
    Private Function writeSioSetting() As Boolean
        Const cFname As String = "sio.dll"

        Dim dr As String
        Dim fName As String

        dr = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        fName = dr + cFname

        Try
            '書き込む
            Using sw As StreamWriter = New StreamWriter(fName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
                ' The file holds one line with the full port name and is overwritten on each save.
                sw.WriteLine(_sioPort)
            End Using
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' シリアル設定を読み込む
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub readSioSetting()
        Const cFname As String = "sio.dll"

        Dim dr As String
        Dim fName As String
        dr = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
        fName = dr + cFname

        ' If the file is missing, the default port is kept and startup continues with it.
        If Not File.Exists(fName) Then
            MessageBox.Show("シリアルポート設定を行って下さい!", "確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Try
            Dim str As String
            '読み込む
            Using sr As StreamReader = New StreamReader(fName, System.Text.Encoding.GetEncoding("shift_jis"))
                ' Only the first line is used; an empty file leaves _sioPort at its current value.
                While sr.Peek() >= 0
                    str = sr.ReadLine()
                    _sioPort = str
                    Exit While
                End While
            End Using
        Catch ex As Exception
            MessageBox.Show("シリアルポート設定を行って下さい!", "確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 最小化状態にする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub minForm()
        WindowState = FormWindowState.Minimized
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or &H200
            Return cp
        End Get
    End Property
End Class
