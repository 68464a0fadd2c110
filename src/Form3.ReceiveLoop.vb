Imports System.Threading

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    Private receiver As Thread

    ''' <summary>
    ''' Mono never raises SerialPort.DataReceived, so after Open this loop calls its handler whenever
    ''' bytes wait, until the port closes or a later Open starts a new loop.
    ''' </summary>
    Private Sub StartReceiver()
        receiver = New Thread(AddressOf ReceiveLoop)
        receiver.IsBackground = True
        receiver.Start()
    End Sub

    Private Sub ReceiveLoop()
        Try
            Do While SerialPort.IsOpen AndAlso receiver Is Thread.CurrentThread
                If SerialPort.BytesToRead > 0 Then SerialPort_DataReceived(SerialPort, Nothing) Else Thread.Sleep(5)
            Loop
        Catch ex As Exception
            ' The port or the window closed under the loop.
        End Try
    End Sub

End Class
