Imports System.Reflection

''' <summary>
''' The jobs of the program, driven through FormMain's controls with the device stand-in on the
''' line, then the rules they rest on. There is one line, so no two tests may run at once: they
''' stay in this one class.
''' </summary>
Public Class FormMainTests

	''' <summary>
	''' Drives FormMain through its buttons, combo boxes and text boxes, and checks its labels, its
	''' fields and what the device process prints. Tests that need the line create a Device before
	''' the form. Because Using disposes in reverse order, the form closes before the device process
	''' is killed and its link removed. The other tests run the form with no device, and some hand
	''' it replies directly through UpdateHeaders. Helpers show the form, wait for the connection,
	''' run a read and answer the settings dialog. Each helper waits through Device.WaitFor, so the
	''' form's handlers and timers keep running meanwhile.
	''' </summary>
	Private Const READY As String = "LA-688 collegato e pronto per la comunicazione..."

	Private Shared Function Shown() As FormMain
		Dim form As New FormMain()
		form.Show()
		Return form
	End Function

	''' <summary>
	''' The failure message is the label's current text, which shows how far the search got.
	''' </summary>
	Private Shared Sub Connect(ByVal form As FormMain)
		Assert.True(Device.WaitFor(Function() form.Label1.Text = READY), form.Label1.Text)
	End Sub

	''' <summary>
	''' The end of a read is taken to be the moment Button2 is enabled again; Button2 is also what
	''' starts a write.
	''' </summary>
	Private Shared Sub Read(ByVal form As FormMain)
		form.Button1.PerformClick()
		Assert.True(Device.WaitFor(Function() form.Button2.Enabled), "The read did not end")
	End Sub

	''' <summary>Hands a reply to the form as its receiver does.</summary>
	Private Shared Sub Reply(ByVal form As FormMain, ByVal frame As String)
		' Wraps the frame in STX and EOT, as the device's Send does, and calls the private
		' UpdateHeaders directly, so no serial port or device is needed.
		GetType(FormMain).GetMethod("UpdateHeaders", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {Chr(&H2) & frame & Chr(&H4)})
	End Sub

	''' <summary>Answers the next settings dialog from the UI thread; gives the indices it showed.</summary>
	Private Shared Function AnswerSettings(ByVal form As FormMain, ByVal choice() As Integer, ByVal accept As Boolean) As Integer()
		' The timer is started before Button3 is clicked, so its ticks, on the UI thread, can
		' answer the dialog while it is open.
		Dim answer As New Timer With {.Interval = 100}
		Dim indices() As Integer = Nothing
		AddHandler answer.Tick, Sub()
									Dim dialog As FormSettings = Application.OpenForms.OfType(Of FormSettings)().FirstOrDefault()
									If dialog IsNot Nothing AndAlso dialog.Visible Then
										' The timer stops before changing anything, so a later
										' tick cannot answer the same dialog twice.
										answer.Stop()
										Dim boxes() As ComboBox = {dialog.ComboBox1, dialog.ComboBox2, dialog.ComboBox3, dialog.ComboBox4}
										' The indices are captured before the choices are applied,
										' so they show the settings the dialog opened with;
										' indices stays Nothing if no visible dialog ever
										' appeared.
										indices = boxes.Select(Function(box) box.SelectedIndex).ToArray()
										For i As Integer = 0 To 3
											boxes(i).SelectedIndex = choice(i)
										Next
										If accept Then dialog.Button1.PerformClick() Else dialog.Button2.PerformClick()
									End If
								End Sub
		answer.Start()
		form.Button3.PerformClick()
		answer.Dispose()
		Return indices
	End Function

	<Fact>
	Public Sub StartShowsTheTitleImagesAndSearches()
		Using form As FormMain = Shown()
			Assert.Equal("HeaderManager  1.0.0.0", form.Text)
			Assert.NotNull(form.BackgroundImage)
			Assert.NotNull(form.Icon)
			Assert.True(Device.WaitFor(Function() form.Label1.Text.StartsWith("Ricerca dispositivo su ")), form.Label1.Text)
		End Using
	End Sub

	<Fact>
	Public Sub FindsTheDeviceOnTheNextPorts()
		Using device As New Device(), form As FormMain = Shown()
			Connect(form)
			Assert.Equal("/dev/ttyACM0  9600  N-8-1", form.Label2.Text)
			Assert.True(form.Button1.Enabled)
		End Using
	End Sub

	<Fact>
	Public Sub DropsASilentDeviceAndFindsItAgain()
		Using device As New Device(), form As FormMain = Shown()
			Connect(form)
			device.SwitchPower()
			' When powered off, the device answers nothing, so the form must drop it and search
			' again; 20 seconds allows for that timeout.
			Assert.True(Device.WaitFor(Function() form.Label1.Text.StartsWith("Ricerca dispositivo su "), 20), form.Label1.Text)
			device.SwitchPower()
			Assert.True(Device.WaitFor(Function() form.Label1.Text = READY), form.Label1.Text)
		End Using
	End Sub

	<Fact>
	Public Sub ReadsTheThreeRows()
		Using device As New Device("--row0", "1Alfa", "--row1", "2Beta", "--row2", "3Gamma"), form As FormMain = Shown()
			Connect(form)
			Read(form)
			Assert.Equal({"Alfa", "Beta", "Gamma"}, {form.TextBox1.Text, form.TextBox2.Text, form.TextBox3.Text})
			Assert.Equal({1, 2, 3}, {form.ComboBox1.SelectedIndex, form.ComboBox2.SelectedIndex, form.ComboBox3.SelectedIndex})
			Assert.True(form.TextBox1.Enabled And Not form.TextBox1.ReadOnly And form.ComboBox1.Enabled)
		End Using
	End Sub

	<Fact>
	Public Sub WritesTheThreeRows()
		Using device As New Device(), form As FormMain = Shown()
			Connect(form)
			Read(form)
			form.ComboBox1.SelectedIndex = 1
			form.TextBox1.Text = "Uno"
			form.ComboBox3.SelectedIndex = 3
			form.TextBox3.Text = "Tre"
			form.Button2.PerformClick()
			Assert.True(Device.WaitFor(Function() device.Printed.Contains("Stored row 2") And form.Button2.Enabled), device.Printed)
			' Each stored row is the format digit plus 24 padded characters; "1Uno" plus 21 spaces
			' is 25, and with "WH" and the row digit makes the 28-character payload the device
			' accepts.
			Assert.Contains("Stored row 0: 1Uno" & Space(21), device.Printed)
			' Row 1 was never edited, so the empty row it read, "0" plus 24 spaces, is written
			' back unchanged.
			Assert.Contains("Stored row 1: 0" & Space(24), device.Printed)
			Assert.Contains("Stored row 2: 3Tre" & Space(21), device.Printed)
		End Using
	End Sub

	<Fact>
	Public Sub RowFormatCutsGivesBackAndDisables()
		Using form As FormMain = Shown()
			form.ComboBox1.SelectedIndex = 0
			form.TextBox1.Text = "ABCDEFGHIJKLMNOPQRST"
			form.ComboBox1.SelectedIndex = 2
			' Format 2 cuts the text to 12 characters, format 1 gives back the full 20 with a
			' limit of 24, and format 4 disables the row.
			Assert.Equal("ABCDEFGHIJKL", form.TextBox1.Text)
			Assert.Equal(12, form.TextBox1.MaxLength)
			form.ComboBox1.SelectedIndex = 3
			Assert.Equal("ABCDEFGHIJKL", form.TextBox1.Text)
			form.ComboBox1.SelectedIndex = 1
			Assert.Equal("ABCDEFGHIJKLMNOPQRST", form.TextBox1.Text)
			Assert.Equal(24, form.TextBox1.MaxLength)
			form.ComboBox1.SelectedIndex = 4
			Assert.False(form.TextBox1.Enabled)
		End Using
	End Sub

	<Fact>
	Public Sub ClearDisablesAndEmptiesEveryRow()
		Using form As FormMain = Shown()
			form.ComboBox2.SelectedIndex = 0
			form.TextBox2.Text = "Testo"
			form.Button4.PerformClick()
			Assert.Equal({4, 4, 4}, {form.ComboBox1.SelectedIndex, form.ComboBox2.SelectedIndex, form.ComboBox3.SelectedIndex})
			Assert.Equal({"", "", ""}, {form.TextBox1.Text, form.TextBox2.Text, form.TextBox3.Text})
			Assert.False(form.TextBox2.Enabled)
		End Using
	End Sub

	<Fact>
	Public Sub SettingsShowTheLineAndApplyOnlyOnOK()
		Using form As FormMain = Shown()
			' Cancel must leave the port at 9600; OK then applies the choices {4, 0, 0, 1} as
			' 19200 baud, even parity, 7 data bits and two stop bits.
			Assert.Equal({3, 2, 1, 0}, AnswerSettings(form, {4, 0, 0, 1}, False))
			Assert.Equal(9600, form.SerialPort.BaudRate)
			Assert.Equal({3, 2, 1, 0}, AnswerSettings(form, {4, 0, 0, 1}, True))
			Assert.Equal(19200, form.SerialPort.BaudRate)
			Assert.Equal(IO.Ports.Parity.Even, form.SerialPort.Parity)
			Assert.Equal(7, form.SerialPort.DataBits)
			Assert.Equal(IO.Ports.StopBits.Two, form.SerialPort.StopBits)
			Assert.True(Device.WaitFor(Function() form.Label2.Text.EndsWith("  19200  E-7-2")), form.Label2.Text)
		End Using
	End Sub

	<Fact>
	Public Sub ChecksumIsTheXorOfThePayloadInHex()
		Using form As New FormMain()
			Dim checksum As MethodInfo = GetType(FormMain).GetMethod("Checksum", BindingFlags.NonPublic Or BindingFlags.Instance)
			' 'W' (0x57) XOR 'H' (0x48) gives 0x1F; an empty payload leaves the sum at 0, so "00".
			Assert.Equal("1F", checksum.Invoke(form, {"WH"}))
			Assert.Equal("00", checksum.Invoke(form, {""}))
		End Using
	End Sub

	<Fact>
	Public Sub IdentificationNamesTheModelOrKeepsSearching()
		For Each model As String() In {({"P16308", "SW-22 collegato e pronto per la comunicazione..."}),
									  ({"LA7150", "LA-715 collegato e pronto per la comunicazione..."}),
									  ({"XY1234", "Collegare lo strumento alla porta seriale..."})}
			Using form As FormMain = Shown()
				Reply(form, "H" & model(0))
				Assert.Equal(model(1), form.Label1.Text)
			End Using
		Next
	End Sub

	<Fact>
	Public Sub AnEditDropsTheCutText()
		Using form As FormMain = Shown()
			form.ComboBox3.SelectedIndex = 0
			form.TextBox3.Text = "ABCDEFGHIJKLMNOPQRST"
			form.ComboBox3.SelectedIndex = 3
			' Once the cut text has been edited, widening the format must keep the edited text,
			' not the longer one held before the cut.
			form.TextBox3.Text = "ABCDEFGHIJK"
			form.ComboBox3.SelectedIndex = 0
			Assert.Equal("ABCDEFGHIJK", form.TextBox3.Text)
		End Using
	End Sub

	<Fact>
	Public Sub ANakLeavesTheWriteUnfinishedUntilTheTickAbandonsIt()
		Using device As New Device(), form As FormMain = Shown()
			Connect(form)
			' The device is switched off so that only the replies given here reach the form. The
			' ACK for row 0 followed by a NAK for row 1 leaves the write pending, with Button2
			' disabled, until the form gives up and searches again.
			device.SwitchPower()
			Reply(form, "WH0" & Chr(&H6))
			Reply(form, "WH1" & Chr(&H15))
			Assert.False(form.Button2.Enabled)
			Assert.True(Device.WaitFor(Function() form.Label1.Text.StartsWith("Ricerca dispositivo su "), 20), form.Label1.Text)
		End Using
	End Sub

	<Fact>
	Public Sub ShortOrMalformedRepliesAreIgnored()
		Using form As FormMain = Shown()
			Reply(form, "HLA6880")
			' Each frame is too short, has a row digit other than 0 to 2, has a bad format digit,
			' or is a write reply with no ACK or NAK. None of them may change the status, the rows
			' or the buttons.
			For Each frame As String In {"H", "HLA6", "RH0", "RH01Corta", "RH51" & Space(24), "RHX1" & Space(24), "RH0X" & Space(24), "RH09" & Space(24), "WH0"}
				Reply(form, frame)
			Next
			Assert.Equal(READY, form.Label1.Text)
			Assert.Equal({"", "", ""}, {form.TextBox1.Text, form.TextBox2.Text, form.TextBox3.Text})
			Assert.True(form.Button1.Enabled And Not form.Button2.Enabled)
		End Using
	End Sub

End Class
