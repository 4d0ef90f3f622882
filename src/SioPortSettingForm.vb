Public Class SioPortSettingForm

    ''' <summary>
    ''' ポート番号 (COMn の n)
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SioPortNo As Integer
        Get
            Return CInt(PortNoNumericUpDown.Value)
        End Get
        Set(ByVal value As Integer)
            PortNoNumericUpDown.Value = value
        End Set
    End Property

    ''' <summary>
    ''' OK で閉じた場合 True
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property GetRet As Boolean
        Get
            Return Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End Get
    End Property
End Class
