' Stand-in for the device on the serial line (LA-688, LA-715, LA-800, LA-900, SW-22), which cannot
' be had here. It opens a pseudo-terminal, links its other end where the program looks for serial
' ports, and answers the frames of the header protocol from three rows held in memory.
' Options: --link PATH (/dev/ttyACM0), --id ID (LA6880; P16308 is an SW-22), --baud N (9600),
' --row0 TEXT, --row1 TEXT, --row2 TEXT (format digit, then the row's text).
' A line on standard input switches it off and on.
Imports System.Runtime.InteropServices
Imports System.Threading

Module DeviceStandIn

	Private Const STX As Char = Chr(&H2)
	Private Const ETX As Char = Chr(&H3)
	Private Const EOT As Char = Chr(&H4)
	Private Const ACK As Char = Chr(&H6)
	Private Const NAK As Char = Chr(&H15)

	<DllImport("libc", SetLastError:=True)> Private Function posix_openpt(ByVal flags As Integer) As Integer
	End Function
	<DllImport("libc", SetLastError:=True)> Private Function grantpt(ByVal fd As Integer) As Integer
	End Function
	<DllImport("libc", SetLastError:=True)> Private Function unlockpt(ByVal fd As Integer) As Integer
	End Function
	<DllImport("libc")> Private Function ptsname(ByVal fd As Integer) As IntPtr
	End Function
	<DllImport("libc", SetLastError:=True)> Private Function read(ByVal fd As Integer, ByVal buffer() As Byte, ByVal count As IntPtr) As IntPtr
	End Function
	<DllImport("libc", SetLastError:=True)> Private Function write(ByVal fd As Integer, ByVal buffer() As Byte, ByVal count As IntPtr) As IntPtr
	End Function
	<DllImport("libc", SetLastError:=True)> Private Function symlink(ByVal target As String, ByVal linkPath As String) As Integer
	End Function
	<DllImport("libc", SetLastError:=True)> Private Function tcgetattr(ByVal fd As Integer, ByVal termios() As Byte) As Integer
	End Function
	<DllImport("libc")> Private Function cfgetospeed(ByVal termios() As Byte) As UInteger
	End Function

	Private master As Integer
	Private modelId As String = "LA6880"
	Private baudRate As Integer = 9600
	Private rows() As String = {"0", "0", "0"}
	Private powerOn As Boolean = True

	Sub Main(ByVal args() As String)
		Dim linkPath As String = "/dev/ttyACM0"

		For i As Integer = 0 To args.Length - 2 Step 2
			Select Case args(i)
				Case "--link"
					linkPath = args(i + 1)
				Case "--id"
					modelId = args(i + 1)
				Case "--baud"
					baudRate = CInt(args(i + 1))
				Case "--row0", "--row1", "--row2"
					rows(CInt(args(i).Substring(5))) = args(i + 1)
			End Select
		Next
		For n As Integer = 0 To 2
			rows(n) = rows(n).Substring(0, 1) & rows(n).Substring(1).PadRight(24)
		Next

		' O_RDWR Or O_NOCTTY
		master = posix_openpt(&H102)
		If master < 0 OrElse grantpt(master) <> 0 OrElse unlockpt(master) <> 0 Then
			Throw New InvalidOperationException("No pseudo-terminal: error " & Marshal.GetLastWin32Error())
		End If
		Dim slave As String = Marshal.PtrToStringAnsi(ptsname(master))
		IO.File.Delete(linkPath)
		If symlink(slave, linkPath) <> 0 Then
			Throw New InvalidOperationException("Cannot link " & linkPath & ": error " & Marshal.GetLastWin32Error())
		End If
		Console.WriteLine("Device " & modelId & " on " & linkPath & " (" & slave & ") at " & baudRate & " baud")

		Dim reader As New Thread(AddressOf ReadFrames)
		reader.IsBackground = True
		reader.Start()

		' Each line switches the power; at the end of the input the device stays as it is.
		Do While Console.ReadLine() IsNot Nothing
			powerOn = Not powerOn
			Console.WriteLine(If(powerOn, "Power on", "Power off"))
		Loop
		reader.Join()
	End Sub

	' Collects what the program sends up to each EOT and answers the frame.
	Private Sub ReadFrames()
		Dim buffer(255) As Byte
		Dim frame As String = String.Empty

		Do
			Dim count As Integer = read(master, buffer, New IntPtr(buffer.Length)).ToInt32()
			If count <= 0 Then
				' No program has the line open
				Thread.Sleep(50)
				Continue Do
			End If
			For i As Integer = 0 To count - 1
				If buffer(i) = AscW(EOT) Then
					Answer(frame)
					frame = String.Empty
				Else
					frame &= ChrW(buffer(i))
				End If
			Next
		Loop
	End Sub

	Private Sub Answer(ByVal frame As String)
		Dim termios(63) As Byte
		Dim payload As String = frame.TrimStart(STX)
		Dim check As String = String.Empty

		If Not powerOn Then
			Return
		End If
		tcgetattr(master, termios)
		If cfgetospeed(termios) <> SpeedCode(baudRate) Then
			Console.WriteLine("Noise: the line does not run at " & baudRate & " baud")
			Return
		End If
		Console.WriteLine("Received " & Printable(frame))

		If payload.Contains(ETX) Then
			check = payload.Substring(payload.IndexOf(ETX) + 1)
			payload = payload.Substring(0, payload.IndexOf(ETX))
		End If

		If payload = "H" Then
			Send("H" & modelId)
		ElseIf payload.Length = 3 AndAlso payload.StartsWith("RH") AndAlso "012".Contains(payload(2)) Then
			Send(payload & rows(CInt(payload.Substring(2))))
		ElseIf payload.Length = 28 AndAlso payload.StartsWith("WH") AndAlso "012".Contains(payload(2)) Then
			If check = Checksum(payload) Then
				rows(CInt(payload.Substring(2, 1))) = payload.Substring(3)
				Console.WriteLine("Stored row " & payload(2) & ": " & payload.Substring(3))
				Send(payload.Substring(0, 3) & ACK)
			Else
				Console.WriteLine("Wrong checksum " & Printable(check))
				Send(payload.Substring(0, 3) & NAK)
			End If
		End If
	End Sub

	Private Sub Send(ByVal reply As String)
		Dim data() As Byte = Text.Encoding.ASCII.GetBytes(STX & reply & EOT)
		write(master, data, New IntPtr(data.Length))
	End Sub

	' XOR of the payload's character codes, as two uppercase hex digits
	Private Function Checksum(ByVal payload As String) As String
		Dim sum As Integer = 0
		For Each c As Char In payload
			sum = sum Xor AscW(c)
		Next
		Return (sum And &HFF).ToString("X2")
	End Function

	' The termios speed constant of a baud rate (Linux)
	Private Function SpeedCode(ByVal baud As Integer) As UInteger
		Select Case baud
			Case 1200
				Return 9
			Case 2400
				Return 11
			Case 4800
				Return 12
			Case 9600
				Return 13
			Case 19200
				Return 14
			Case 38400
				Return 15
			Case 57600
				Return &H1001
			Case Else
				Return &H1002
		End Select
	End Function

	Private Function Printable(ByVal text As String) As String
		Return text.Replace(STX, "<STX>").Replace(ETX, "<ETX>")
	End Function

End Module
