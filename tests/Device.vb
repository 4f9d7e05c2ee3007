Imports System.IO

''' <summary>
''' Runs the device stand-in of stubs/ on the line while a test drives FormMain, and pumps the
''' form's events while the test waits.
''' </summary>
Public NotInheritable Class Device
	Implements IDisposable

	Private ReadOnly output As New Text.StringBuilder
	Private ReadOnly standIn As New Process

	Public Sub New(ByVal ParamArray options() As String)
		Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/bin/Debug/net48/DeviceStandIn.exe")
		standIn.StartInfo = New ProcessStartInfo("mono", """" & exe & """ " & String.Join(" ", options))
		standIn.StartInfo.UseShellExecute = False
		standIn.StartInfo.RedirectStandardInput = True
		standIn.StartInfo.RedirectStandardOutput = True
		AddHandler standIn.OutputDataReceived, Sub(sender, e)
												   SyncLock output
													   output.AppendLine(e.Data)
												   End SyncLock
											   End Sub
		standIn.Start()
		standIn.BeginOutputReadLine()
		Assert.True(WaitFor(Function() Printed.Contains(" baud")), "The device stand-in did not start")
	End Sub

	''' <summary>What the stand-in has printed so far: each frame received and each row stored.</summary>
	Public ReadOnly Property Printed As String
		Get
			SyncLock output
				Return output.ToString()
			End SyncLock
		End Get
	End Property

	Public Sub SwitchPower()
		standIn.StandardInput.WriteLine()
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		standIn.Kill()
		standIn.WaitForExit()
		File.Delete("/dev/ttyACM0")
	End Sub

	''' <summary>Pumps the UI's events until the condition holds; False after the timeout.</summary>
	Public Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 15) As Boolean
		Dim deadline As DateTime = Now.AddSeconds(seconds)
		Do Until condition()
			If Now > deadline Then
				Return False
			End If
			Application.DoEvents()
			Threading.Thread.Sleep(10)
		Loop
		Return True
	End Function

End Class
