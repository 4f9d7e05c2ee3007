Imports System.IO.Ports

''' <summary>
''' Classe per la definizione del Form principale
''' </summary>
''' <remarks></remarks>
Public Class FormMain

	''' <summary>
	''' The order is relied on: "&lt; CONNECTED" means no device has answered yet, and "&gt;=
	''' CONNECTED" means one has.
	''' </summary>
	Private Enum STATUS As Integer
		DISCONNECTED
		CONNECTING
		CONNECTED
		RECEIVING
		RECEIVED
		STORING
		STORED
	End Enum

	''' <summary>
	''' Values follow the item order of the format combo boxes and are sent as the single format
	''' digit. NONE is "Riga disattivata".
	''' </summary>
	Private Enum FORMAT As Integer
		NORMAL
		DOUBLE_HEIGHT
		DOUBLE_WIDTH
		BOLD
		NONE
	End Enum

	' Inizializzazioni delle variabili di stato
	Private comStatus As Integer = STATUS.DISCONNECTED
	''' <summary>
	''' One overflow buffer per row; index 0 to 2 matches TextBox1 to TextBox3.
	''' </summary>
	Private lastHeaders() As String = {String.Empty, String.Empty, String.Empty}

	Private lastDevice As String
	''' <summary>
	''' Counts probes sent since the last "H" reply.
	''' </summary>
	Private checkConnectionCounter As Integer

	''' <summary>
	''' Gestione dell'evento di caricamento del Form
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' Imposta titolo e versione del programma
		Me.Text = My.Application.Info.Title & "  " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.MinorRevision

		' Inizia a controllare il collegamento
		TimerApplication.Start()

	End Sub

	''' <summary>
	''' Gestione del quadro controllo
	''' </summary>
	''' <param name="newStatus"></param>
	''' <remarks></remarks>
	Private Sub SetStatus(ByVal newStatus As Integer)

		Select Case newStatus

			' DISCONNECTED: nessuna risposta dal dispositivo collegato
			' CONNECTING: ricerca dello stesso su tutte le porte
			Case STATUS.DISCONNECTED, STATUS.CONNECTING

				' Disabilitazione dei controlli
				ComboBox1.SelectedIndex = FORMAT.NONE
				ComboBox2.SelectedIndex = FORMAT.NONE
				ComboBox3.SelectedIndex = FORMAT.NONE
				ComboBox1.Enabled = False
				ComboBox2.Enabled = False
				ComboBox3.Enabled = False
				TextBox1.Text = String.Empty
				TextBox2.Text = String.Empty
				TextBox3.Text = String.Empty
				TextBox1.ReadOnly = True
				TextBox2.ReadOnly = True
				TextBox3.ReadOnly = True
				Button1.Enabled = False
				Button2.Enabled = False

				' Impostazione avviso in corso...
				Label1.Text = "Ricerca dispositivo su " & SerialPort.PortName & " in corso..."
				' Example: "COM1  9600  N-8-1". StopBits is printed as its number, so One gives 1
				' and Two gives 2. Mark and Space parity add no letter.
				Label2.Text = SerialPort.PortName
				Label2.Text &= "  " & SerialPort.BaudRate
				Select Case SerialPort.Parity
					Case Parity.None
						Label2.Text &= "  N"
					Case Parity.Even
						Label2.Text &= "  E"
					Case Parity.Odd
						Label2.Text &= "  O"
				End Select
				Label2.Text &= "-" & SerialPort.DataBits
				Label2.Text &= "-" & SerialPort.StopBits

			Case STATUS.CONNECTED
				' Disabilitazione dei controlli
				ComboBox1.SelectedIndex = FORMAT.NONE
				ComboBox2.SelectedIndex = FORMAT.NONE
				ComboBox3.SelectedIndex = FORMAT.NONE
				ComboBox1.Enabled = False
				ComboBox2.Enabled = False
				ComboBox3.Enabled = False
				TextBox1.Text = String.Empty
				TextBox2.Text = String.Empty
				TextBox3.Text = String.Empty
				TextBox1.ReadOnly = True
				TextBox2.ReadOnly = True
				TextBox3.ReadOnly = True
				Button1.Enabled = True
				Button2.Enabled = False

				' Impostazione avviso in corso...
				Label1.Text = lastDevice & " collegato e pronto per la comunicazione..."

			' RECEIVING: lettura dati in corso
			' STORING: scrittura dati in corso
			Case STATUS.RECEIVING, STATUS.STORING

				' Disabilitazione dei controlli
				ComboBox1.Enabled = False
				ComboBox2.Enabled = False
				ComboBox3.Enabled = False
				TextBox1.ReadOnly = True
				TextBox2.ReadOnly = True
				TextBox3.ReadOnly = True
				Button1.Enabled = False
				Button2.Enabled = False

			' RECEIVED: lettura dati completata (controlli abilitati)
			' STORED: scrittura dati completata (controlli abilitati)
			Case STATUS.RECEIVED, STATUS.STORED

				' Abilitazione dei controlli
				ComboBox1.Enabled = True
				ComboBox2.Enabled = True
				ComboBox3.Enabled = True
				TextBox1.ReadOnly = False
				TextBox2.ReadOnly = False
				TextBox3.ReadOnly = False
				Button1.Enabled = True
				Button2.Enabled = True

		End Select

		' Aggiornamento dello stato attuale
		comStatus = newStatus

	End Sub

	''' <summary>
	''' Definizione del delegate per l'aggiornamento dell'interfaccia dopo l'evento DataReceived
	''' </summary>
	''' <param name="data"></param>
	''' <remarks></remarks>
	Private Delegate Sub ReceivingDelegate(ByVal data As String)

	''' <summary>
	''' Gestione dell'evento DataReceived, per lo scatenamento dell'aggiornamento dell'interfaccia
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub SerialPort_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs) Handles SerialPort.DataReceived

		Try
			Dim data As String = String.Empty

			' This handler runs on a serial port thread, not the UI thread, so the frame is passed
			' on with BeginInvoke. ReadTo drops the EOT, so it is put back. A bare EOT gives an
			' empty string and nothing is posted. Read errors are swallowed, and the timer then
			' notices the silence.
			data = SerialPort.ReadTo(Chr(&H4))

			If data.Length > 0 Then
				data &= Chr(&H4)
			End If

			If data.Length > 0 Then
				BeginInvoke(New ReceivingDelegate(AddressOf UpdateHeaders), data)
			End If

		Catch

		End Try


	End Sub

	''' <summary>
	''' Gestione dell'aggiornamento dell'interfaccia
	''' </summary>
	''' <param name="data"></param>
	''' <remarks></remarks>
	Private Sub UpdateHeaders(ByVal data As String)

		Dim row As Integer
		Dim rowFormat As Integer
		Dim modelID As String
		Dim ctl As TextBox
		Dim cmb As ComboBox
		Dim maxLen As Integer

		' Replies of six characters or fewer are ignored, and the first character is not checked.
		If data.Length > 5 Then

			' Determina il tipo di risposta
			Select Case data.Substring(1, 1)

				Case "H"
					' Identificazione del dispositivo collegato
					If (data.Length > 8) Then

						' Controllo della risposta per vedere se si tratta di uno LA-688, -715, -800, -900
						' oppure di un SW-22
						modelID = data.Substring(2, 6)
						' Only the first identification sets lastDevice and the status; later
						' replies only reset checkConnectionCounter. An ID containing "LA" with no
						' matching digit leaves lastDevice as it was.
						If (modelID.Contains("P16308") Or modelID.Contains("LA")) Then

							' Solo se non era stato rilevato in precedenza, aggiorna lo stato dell'interfaccia
							If comStatus < STATUS.CONNECTED Then

								' Aggiorna il dipositivo collegato  
								If (modelID.Contains("P16308")) Then
									lastDevice = "SW-22"

								ElseIf modelID.Contains("LA6") Then
									lastDevice = "LA-688"

								ElseIf modelID.Contains("LA7") Then
									lastDevice = "LA-715"

								ElseIf modelID.Contains("LA8") Then
									lastDevice = "LA-800"

								ElseIf modelID.Contains("LA9") Then
									lastDevice = "LA-900"

								End If

								' Aggiorna lo stato
								SetStatus(STATUS.CONNECTED)

							End If

							' Annulla il contatore di controllo della connessione
							checkConnectionCounter = 0

						End If

					End If

				' Reply layout: index 1 "R", 2 "H", 3 row digit, 4 format digit, then space-padded
				' text from index 5. The length check of at least 30 characters keeps Substring(5,
				' 24) in range.
				Case "R"
					' Ricevuta lettura intestazione
					If data.Substring(2, 1) = "H" And IsNumeric(data.Substring(3, 1)) And data.Length > 29 Then

						' Read - riga ricevuta
						row = data.Substring(3, 1)

						If row < 3 Then

							' Determina il formato della riga
							If IsNumeric(data.Substring(4, 1)) Then
								rowFormat = data.Substring(4, 1)

								If rowFormat <= FORMAT.NONE Then

									' Aggiorna quadro controllo
									SetStatus(STATUS.RECEIVING)

									' Prepara il riferimento del controllo da aggiornare
									Select Case row
										Case 1
											ctl = TextBox2
											cmb = ComboBox2
										Case 2
											ctl = TextBox3
											cmb = ComboBox3
										Case Else
											ctl = TextBox1
											cmb = ComboBox1
									End Select

									' Lunghezza del testo in base al formato
									Select Case rowFormat
										Case FORMAT.DOUBLE_WIDTH
											maxLen = 12
										Case FORMAT.BOLD
											maxLen = 12
										Case Else
											maxLen = 24
									End Select

									' Setting the format first raises SelectedIndexChanged, which
									' trims the old text and sets MaxLength. The received text
									' then overwrites it and clears the saved overflow for this
									' row.
									cmb.SelectedIndex = rowFormat
									ctl.Text = data.Substring(5, maxLen).TrimEnd(" "c)
									ctl.SelectionStart = ctl.TextLength

									' Rows are read one at a time. Each reply for row 0 or 1
									' requests the next row with an "RH" frame that carries no
									' checksum, and row 2 ends the read.
									If row < 2 Then
										' Richiede la lettura della riga successiva
										SerialPort.Write(Chr(&H2) & "RH" & (row + 1) & Chr(&H4))
									Else
										' Aggiorna quadro controllo
										SetStatus(STATUS.RECEIVED)
									End If

								End If

							End If

						End If

					End If

				' Acknowledge layout: "W", "H", row digit, then ACK (&H6) at index 4. Each ack
				' sends the next row, and the ack for row 2 ends the write.
				Case "W"
					' Conferma scrittura intestazione
					If data.Substring(2, 1) = "H" And IsNumeric(data.Substring(3, 1)) And data.Substring(4, 1) = Chr(&H6) Then

						' Write - conferma 
						SetStatus(STATUS.STORING)

						row = data.Substring(3, 1)
						If row < 2 Then

							' Breve attesa prima dell'invio della riga successiva
							Dim resumeTime As DateTime = Now.AddMilliseconds(200)
							Do While resumeTime > Now
								Application.DoEvents()
							Loop

							' Invia la riga successiva
							SendRowHeader(row + 1)

						Else
							' Aggiorna quadro controllo
							SetStatus(STATUS.STORED)

						End If

					End If

			End Select

		End If

	End Sub

	''' <summary>
	''' Gestione dell'evento di tick del timer di controllo;
	''' controlla lo stato del dispositivo collegato e se richiesto ricerca sulle altre porte
	''' se presente tale dispositivo
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub TimerApplication_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerApplication.Tick

		Dim portsList As List(Of String)
		Dim indexOfCurrentCom As Integer
		' Static keeps the count across ticks.
		Static waitingCounter As Integer

		' Determina lo stato di ciò che si deve fare
		Select Case comStatus

			Case STATUS.DISCONNECTED
				SetStatus(STATUS.CONNECTING)

				portsList = New List(Of String)
				For Each portName As String In My.Computer.Ports.SerialPortNames
					portsList.Add(portName)
				Next

				' Imposta la porta
				If (portsList.Count > 0) Then

					' Imposta la successiva nella lista
					portsList.Sort()
					' A port missing from the list gives -1, so the search starts from the first
					' port. Names are sorted as strings, so "COM10" comes before "COM2".
					indexOfCurrentCom = portsList.IndexOf(SerialPort.PortName)
					indexOfCurrentCom += 1
					If indexOfCurrentCom >= portsList.Count Then
						indexOfCurrentCom = 0
					End If

					' Chiude la connessione 
					Try
						If SerialPort.IsOpen Then
							SerialPort.Close()
						End If
					Catch

					End Try

					' Tenta la riapertura sulla nuova porta
					SerialPort.PortName = portsList(indexOfCurrentCom)
					Try
						SerialPort.Open()

						' Lettura di testata
						If SerialPort.IsOpen Then
							SerialPort.Write(Chr(&H2) & "H" & Chr(&H4))
						End If

					Catch ex As Exception
						Label1.Text = ex.Message

					End Try

					' The status returns to DISCONNECTED even after a successful probe. Only an
					' "H" reply before the next tick moves it to CONNECTED; otherwise the next
					' tick tries the next port.
					SetStatus(STATUS.DISCONNECTED)

				Else
					' Nessuna porta trovata
					SetStatus(STATUS.DISCONNECTED)
					Label1.Text = "Nessuna porta seriale rilevata su questo sistema..."

				End If

				' Annulla il contatore di controllo della connessione
				checkConnectionCounter = 0

			Case STATUS.CONNECTED, STATUS.RECEIVED, STATUS.STORED

				' Controlla lo stato della connessione con il dispositivo; in caso di risposta nulla per
				' X tentativi lo stato connesso viene rimosso
				If (checkConnectionCounter > 2) Then
					' Each "H" reply resets the counter. After three unanswered probes, the fourth
					' tick drops the connection (about 8 s at the 2 s interval).
					SetStatus(STATUS.DISCONNECTED)
				Else
					' Ogni attimo invia il comando di controllo seriale
					If SerialPort.IsOpen Then
						SerialPort.Write(Chr(&H2) & "H" & Chr(&H4))
						checkConnectionCounter += 1
					End If
				End If

				' Annulla il contatore di attesa
				waitingCounter = 0

			' CONNECTING, RECEIVING and STORING land here. A read or write that gets no reply for
			' three ticks is abandoned on the fourth.
			Case Else
				' Stato di attesa (attende la risposta per RECEIVING o STORING
				' Se è previsto lo stato "connessione persa", lo dichiara
				If waitingCounter > 2 Then
					waitingCounter = 0
					SetStatus(STATUS.DISCONNECTED)
				Else
					' Per ora non fa nulla piu'
					waitingCounter += 1
				End If

		End Select

	End Sub

	''' <summary>
	''' Gestione del bottone di lettura dell'intestazione
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

		' Invia al dispositivo il comando per leggere l'intestazione
		If comStatus >= STATUS.CONNECTED Then
			If SerialPort.IsOpen Then
				' Richiede la lettura della prima riga
				SerialPort.Write(Chr(&H2) & "RH0" & Chr(&H4))
			End If
		End If

	End Sub

	''' <summary>
	''' Gestione del bottone di scrittura dell'intestazione
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

		If comStatus >= STATUS.CONNECTED Then
			If SerialPort.IsOpen Then
				SendRowHeader(0)
			End If
		End If

	End Sub

	''' <summary>
	''' Invia le intestazioni di riga sulla porta seriale
	''' </summary>
	''' <param name="row"></param>
	''' <remarks></remarks>
	Private Sub SendRowHeader(ByVal row As Integer)

		Dim data As String
		Dim ctl As TextBox
		Dim cmb As ComboBox
		Dim checksumDigits As String

		' Rows outside 0 to 2 send nothing.
		If row >= 0 And row < 3 Then
			' Prepara il riferimento del controllo da leggere
			Select Case row
				Case 1
					ctl = TextBox2
					cmb = ComboBox2
				Case 2
					ctl = TextBox3
					cmb = ComboBox3
				Case Else
					ctl = TextBox1
					cmb = ComboBox1
			End Select

			' Example: row 0, Normal, "ABC" gives "WH00ABC" plus 21 spaces. The frame is STX,
			' payload, ETX, two checksum characters, EOT.
			data = "WH" & row & cmb.SelectedIndex & ctl.Text.PadRight(24)
			checksumDigits = Checksum(data)
			SerialPort.Write(Chr(&H2) & data & Chr(&H3) & checksumDigits & Chr(&H4))
		End If

	End Sub

	''' <summary>
	''' Calcolo del checksum della stringa
	''' </summary>
	''' <param name="check"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Private Function Checksum(ByVal check As String) As String

		Dim sum As Integer
		Dim lowDigit As Integer
		Dim highDigit As Integer

		sum = &H0
		' XOR of the character codes of the payload only; STX, ETX and EOT are not included.
		' Example: "WH" gives &H57 Xor &H48 = &H1F, returned as "1F".
		For c As Integer = 1 To check.Length
			sum = sum Xor Asc(check(c - 1))
		Next

		' Each nibble becomes an uppercase hex digit. Values 0 to 9 map to "0" to "9"; 10 to 15
		' land past "9", and adding 7 moves them to "A" to "F".
		lowDigit = (sum And &HF) + &H30
		If lowDigit > &H39 Then
			lowDigit += 7
		End If

		' The mask keeps a multiple of 16, so the division is exact. Bits above the low byte never
		' reach the result.
		highDigit = (sum And &HF0) / &H10 + &H30
		If highDigit > &H39 Then
			highDigit += 7
		End If

		' The high nibble comes first.
		Return Chr(highDigit) & Chr(lowDigit)

	End Function

	''' <summary>
	''' Gestione dell'evento di cambio della selezione delle dimensioni dei caratteri
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub ComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged, ComboBox2.SelectedIndexChanged, ComboBox3.SelectedIndexChanged

		Dim row As Integer
		Dim ctl As TextBox
		Dim cmb As ComboBox
		Dim maxLen As Integer
		Dim newHeader As String

		' Determina la posizione
		Select Case True
			Case sender Is ComboBox2
				ctl = TextBox2
				cmb = ComboBox2
				row = 1
			Case sender Is ComboBox3
				ctl = TextBox3
				cmb = ComboBox3
				row = 2
			Case Else
				ctl = TextBox1
				cmb = ComboBox1
				row = 0
		End Select

		' Se il controllo non contiene il massimo numero di caratteri, aggiunge gli ultimi della
		' selezione di riga precedente
		maxLen = 24
		' Example: with 20 characters typed, choosing Double width keeps the first 12 and saves
		' the last 8 in lastHeaders(row). Choosing Bold keeps them saved, as they would not fit;
		' choosing Normal again appends them back to 20, unless the text was edited in between.
		' Appending raises TextChanged, so saved text is restored at most once.
		If (cmb.SelectedIndex = FORMAT.DOUBLE_WIDTH Or cmb.SelectedIndex = FORMAT.BOLD) Then
			maxLen = 12
		End If

		' Aggiusta la lunghezza verificando se c'è un elemento da copiare o no
		If (ctl.Text.Length > maxLen) Then

			' C'è troppo testo; lo toglie dalla mappa di schermo e lo salva
			newHeader = ctl.Text.Substring(maxLen, ctl.Text.Length - maxLen)
			' The text is cut before the overflow is stored, because setting Text raises
			' TextChanged, which empties lastHeaders(row). In the other order the saved overflow
			' would be lost at once.
			ctl.Text = ctl.Text.Substring(0, maxLen)
			lastHeaders(row) = newHeader

		ElseIf (ctl.Text.Length + lastHeaders(row).Length <= maxLen) Then
			' Non c'è testo; carica quello precedentemente immesso, se c'è
			ctl.Text &= lastHeaders(row)
		End If

		' Cambiamento della capacità del controllo
		ctl.MaxLength = maxLen

		' Disattiva il controllo se è forzatamente indisponibile
		If cmb.SelectedIndex = FORMAT.NONE Then
			ctl.Enabled = False
		Else
			ctl.Enabled = True
		End If

	End Sub

	''' <summary>
	''' Impostazione a vuoto della variabile di testo se il controllo cambia
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged, TextBox2.TextChanged, TextBox3.TextChanged

		' Determina la posizione
		Select Case True
			Case sender Is TextBox2
				' Any change to a box, typed or set by code, discards the overflow saved for that
				' row.
				lastHeaders(1) = String.Empty
			Case sender Is TextBox3
				lastHeaders(2) = String.Empty
			Case Else
				lastHeaders(0) = String.Empty
		End Select

	End Sub

	''' <summary>
	''' Gestione dell'azzeramento delle caselle di testo e delle disposizioni delle stesse
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

		' Choosing NONE disables each box through SelectedIndexChanged, and clearing the text also
		' discards the saved overflow.
		ComboBox1.SelectedIndex = FORMAT.NONE
		ComboBox2.SelectedIndex = FORMAT.NONE
		ComboBox3.SelectedIndex = FORMAT.NONE
		TextBox1.Text = String.Empty
		TextBox2.Text = String.Empty
		TextBox3.Text = String.Empty

	End Sub

	''' <summary>
	''' Gestione della finestra di configurazione dei parametri di comunicazione
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

		Dim baudrate As Integer
		Dim parityIndex As Integer
		Dim bits As Integer
		Dim stops As Integer
		Dim settingsForm As FormSettings


		' Precedenti impostazioni di comunicazione
		Select Case SerialPort.BaudRate
			' Dialog indices 0 to 7 are 1200 to 115200, with 9600 at 3. Any other rate is shown as
			' index 3 and written back as 9600.
			Case 1200
				baudrate = 0
			Case 2400
				baudrate = 1
			Case 4800
				baudrate = 2
			Case 19200
				baudrate = 4
			Case 38400
				baudrate = 5
			Case 57600
				baudrate = 6
			Case 115200
				baudrate = 7
			Case Else
				baudrate = 3
		End Select

		Select Case SerialPort.Parity
			Case Parity.Odd
				parityIndex = 1
			Case Parity.Even
				parityIndex = 0
			Case Else
				parityIndex = 2
		End Select

		Select Case SerialPort.DataBits
			Case 7
				bits = 0
			Case Else
				bits = 1
		End Select

		Select Case SerialPort.StopBits
			Case StopBits.One
				stops = 0
			Case Else
				stops = 1
		End Select

		' Imposta la finestra di dialogo
		settingsForm = New FormSettings()
		settingsForm.ComboBox1.SelectedIndex = baudrate
		settingsForm.ComboBox2.SelectedIndex = parityIndex
		settingsForm.ComboBox3.SelectedIndex = bits
		settingsForm.ComboBox4.SelectedIndex = stops

		' Mostra il form
		settingsForm.ShowDialog()

		If settingsForm.DialogResult = Windows.Forms.DialogResult.OK Then

			' Cambiamento dei parametri di comunicazione
			baudrate = settingsForm.ComboBox1.SelectedIndex
			parityIndex = settingsForm.ComboBox2.SelectedIndex
			bits = settingsForm.ComboBox3.SelectedIndex
			stops = settingsForm.ComboBox4.SelectedIndex

			' Si prepara ad impostare la comunicazione
			TimerApplication.Stop()
			SetStatus(STATUS.DISCONNECTED)

			Try
				' Se la porta è aperta, la chiude
				If SerialPort.IsOpen Then
					SerialPort.Close()
				End If

				Select Case baudrate
					Case 0
						SerialPort.BaudRate = 1200
					Case 1
						SerialPort.BaudRate = 2400
					Case 2
						SerialPort.BaudRate = 4800
					Case 4
						SerialPort.BaudRate = 19200
					Case 5
						SerialPort.BaudRate = 38400
					Case 6
						SerialPort.BaudRate = 57600
					Case 7
						SerialPort.BaudRate = 115200
					Case Else
						SerialPort.BaudRate = 9600
				End Select

				Select Case parityIndex
					Case 0
						SerialPort.Parity = Parity.Even
					Case 1
						SerialPort.Parity = Parity.Odd
					Case Else
						SerialPort.Parity = Parity.None
				End Select

				Select Case bits
					Case 0
						SerialPort.DataBits = 7
					Case Else
						SerialPort.DataBits = 8
				End Select

				Select Case stops
					Case 0
						SerialPort.StopBits = StopBits.One
					Case Else
						SerialPort.StopBits = StopBits.Two
				End Select

			Catch ex As Exception
				MsgBox(ex.Message)
			End Try

			TimerApplication.Start()

		End If

		settingsForm.Dispose()

	End Sub

End Class
