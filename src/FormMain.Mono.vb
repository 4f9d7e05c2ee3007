''' <summary>
''' Ricezione sotto Mono, che non genera mai l'evento DataReceived della porta seriale
''' </summary>
''' <remarks></remarks>
Partial Class FormMain

	''' <summary>
	''' Avvia, solo sotto Mono, il thread che sostituisce l'evento DataReceived
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub FormMain_LoadMono(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		If Type.GetType("Mono.Runtime") IsNot Nothing Then
			Dim receiver As New Threading.Thread(AddressOf ReceiveMono)
			receiver.IsBackground = True
			receiver.Start()
		End If

	End Sub

	''' <summary>
	''' Chiama il gestore di DataReceived ogni volta che la porta aperta ha dati in attesa
	''' </summary>
	''' <remarks></remarks>
	Private Sub ReceiveMono()

		Do
			Try
				If SerialPort.IsOpen AndAlso SerialPort.BytesToRead > 0 Then
					SerialPort_DataReceived(SerialPort, Nothing)
				End If
			Catch
			End Try
			Threading.Thread.Sleep(20)
		Loop

	End Sub

End Class
