''' <summary>
''' テスト用: フォームの非公開メンバー、スタンドインのポート、メッセージの処理
''' </summary>
Friend Module Gui
    ''' <summary>
    ''' These flags let GetField, SetField and Run reach the form's private instance members.
    ''' Private members declared only on a base class are not found this way.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' スタンドインのポート (test.sh が SPP_PORT に入れる)
    ''' </summary>
    Friend ReadOnly SppPort As String = Environment.GetEnvironmentVariable("SPP_PORT")

    ''' <summary>
    ''' プログラムと同じく exe の場所に置く設定ファイル
    ''' </summary>
    Friend ReadOnly SettingFile As String = AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "sio.dll"

    ''' <summary>
    ''' If no field has this name, GetField returns Nothing and the call fails with
    ''' NullReferenceException.
    ''' </summary>
    Friend Function GetField(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetField(name, Hidden).GetValue(o)
    End Function

    Friend Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType().GetField(name, Hidden).SetValue(o, value)
    End Sub

    ''' <summary>
    ''' Any exception thrown by the invoked method arrives wrapped in TargetInvocationException, and
    ''' args must match the method's parameters.
    ''' </summary>
    Friend Sub Run(ByVal o As Object, ByVal name As String, ParamArray args() As Object)
        o.GetType().GetMethod(name, Hidden).Invoke(o, args)
    End Sub

    ''' <summary>
    ''' スキャナー側に書く (一行が一回のスキャン)
    ''' </summary>
    Friend Sub Scan(ByVal text As String)
        ' Each call replaces the whole content of the scanner-side file.
        File.WriteAllText(SppPort & ".scanner", text)
    End Sub

    ''' <summary>
    ''' done が True になるまで (最長 seconds 秒) メッセージを処理する
    ''' </summary>
    Friend Function PumpUntil(ByVal done As Func(Of Boolean), Optional ByVal seconds As Double = 5) As Boolean
        ' Returns False on timeout instead of throwing, so callers that need the condition wrap it
        ' in Assert.True.
        Dim start = DateTime.Now
        Do Until done()
            If (DateTime.Now - start).TotalSeconds > seconds Then Return False
            ' DoEvents lets the form's timers and events run on this thread while the loop waits.
            ' With the default 5 seconds and a 10 ms sleep, it polls about 500 times.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' 開いたモーダル画面 (メッセージボックス、ダイアログ) を answer に渡す。answer が閉じる
    ''' </summary>
    Friend Function AnswerModals(ByVal answer As Action(Of Form)) As Timer
        ' Tick runs on the UI thread, including inside the message loop of an open modal. Each
        ' tick answers only the first modal form it finds. The caller must dispose the timer to
        ' stop it.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then answer(f) : Exit For
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' メッセージボックスの見出しを boxes に記録して閉じる
    ''' </summary>
    Friend Function CloseBoxes(ByVal boxes As List(Of String)) As Timer
        Return AnswerModals(Sub(f)
                                boxes.Add(f.Text)
                                f.Close()
                            End Sub)
    End Function

    ''' <summary>
    ''' 前面のウィンドウ: フォーカスのあるテキストボックスが受けたキーを keys に記録する
    ''' </summary>
    Friend Function KeyTarget(ByVal keys As Text.StringBuilder) As Form
        Dim target As New Form
        Dim box As New TextBox
        AddHandler box.KeyPress, Sub(s, e) keys.Append(e.KeyChar)
        target.Controls.Add(box)
        target.Show()
        target.Activate()
        box.Focus()
        ' The keys only count once the box is really focused, so this waits for that; a timeout
        ' here is ignored.
        PumpUntil(Function() Form.ActiveForm Is target AndAlso box.Focused)
        Return target
    End Function
End Module
