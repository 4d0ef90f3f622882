''' <summary>
''' シリアルポート (Bluetooth SPP の仮想 COM ポート) の送受信
''' </summary>
''' <remarks></remarks>
Public Class Sio
    Private _port As SerialPort

    ''' <summary>
    ''' ポートを開く
    ''' </summary>
    ''' <param name="portName">ポート名 (例: COM3)</param>
    ''' <returns>開けた場合 True</returns>
    ''' <remarks></remarks>
    Public Function OpenSio(ByVal portName As String) As Boolean
        Try
            _port = New SerialPort(portName)
            _port.Open()
            Return True
        Catch ex As Exception
            _port = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 受信待ちのバイト数
    ''' </summary>
    ''' <remarks></remarks>
    Public Function readLen() As Integer
        Return _port.BytesToRead
    End Function

    ''' <summary>
    ''' 受信済みの文字列を取り出す
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ReadData() As String
        Return _port.ReadExisting()
    End Function

    ''' <summary>
    ''' ポートを閉じる (開いていなければ何もしない)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseSio()
        If _port IsNot Nothing Then
            _port.Close()
        End If
    End Sub
End Class
