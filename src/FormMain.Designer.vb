<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
		Me.TextBox1 = New System.Windows.Forms.TextBox
		Me.TextBox2 = New System.Windows.Forms.TextBox
		Me.TextBox3 = New System.Windows.Forms.TextBox
		Me.ComboBox1 = New System.Windows.Forms.ComboBox
		Me.ComboBox2 = New System.Windows.Forms.ComboBox
		Me.ComboBox3 = New System.Windows.Forms.ComboBox
		Me.Button1 = New System.Windows.Forms.Button
		Me.Button2 = New System.Windows.Forms.Button
		Me.TimerApplication = New System.Windows.Forms.Timer(Me.components)
		Me.SerialPort = New System.IO.Ports.SerialPort(Me.components)
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Button3 = New System.Windows.Forms.Button
		Me.Button4 = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'TextBox1
		'
		Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBox1.Font = New System.Drawing.Font("Corbel", 10.5!)
		Me.TextBox1.ForeColor = System.Drawing.Color.Black
		Me.TextBox1.Location = New System.Drawing.Point(22, 57)
		Me.TextBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextBox1.MaxLength = 24
		Me.TextBox1.Name = "TextBox1"
		Me.TextBox1.Size = New System.Drawing.Size(305, 25)
		Me.TextBox1.TabIndex = 0
		'
		'TextBox2
		'
		Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBox2.Font = New System.Drawing.Font("Corbel", 10.5!)
		Me.TextBox2.ForeColor = System.Drawing.Color.Black
		Me.TextBox2.Location = New System.Drawing.Point(22, 97)
		Me.TextBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextBox2.MaxLength = 24
		Me.TextBox2.Name = "TextBox2"
		Me.TextBox2.Size = New System.Drawing.Size(305, 25)
		Me.TextBox2.TabIndex = 1
		'
		'TextBox3
		'
		Me.TextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TextBox3.Font = New System.Drawing.Font("Corbel", 10.5!)
		Me.TextBox3.ForeColor = System.Drawing.Color.Black
		Me.TextBox3.Location = New System.Drawing.Point(22, 137)
		Me.TextBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextBox3.MaxLength = 24
		Me.TextBox3.Name = "TextBox3"
		Me.TextBox3.Size = New System.Drawing.Size(305, 25)
		Me.TextBox3.TabIndex = 2
		'
		'ComboBox1
		'
		Me.ComboBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboBox1.ForeColor = System.Drawing.Color.Black
		Me.ComboBox1.FormattingEnabled = True
		Me.ComboBox1.Items.AddRange(New Object() {"Normale", "Doppia altezza", "Doppia larghezza", "Espanso", "Riga disattivata"})
		Me.ComboBox1.Location = New System.Drawing.Point(348, 57)
		Me.ComboBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ComboBox1.Name = "ComboBox1"
		Me.ComboBox1.Size = New System.Drawing.Size(115, 24)
		Me.ComboBox1.TabIndex = 3
		'
		'ComboBox2
		'
		Me.ComboBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboBox2.ForeColor = System.Drawing.Color.Black
		Me.ComboBox2.FormattingEnabled = True
		Me.ComboBox2.Items.AddRange(New Object() {"Normale", "Doppia altezza", "Doppia larghezza", "Espanso", "Riga disattivata"})
		Me.ComboBox2.Location = New System.Drawing.Point(348, 97)
		Me.ComboBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ComboBox2.Name = "ComboBox2"
		Me.ComboBox2.Size = New System.Drawing.Size(115, 24)
		Me.ComboBox2.TabIndex = 4
		'
		'ComboBox3
		'
		Me.ComboBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboBox3.ForeColor = System.Drawing.Color.Black
		Me.ComboBox3.FormattingEnabled = True
		Me.ComboBox3.Items.AddRange(New Object() {"Normale", "Doppia altezza", "Doppia larghezza", "Espanso", "Riga disattivata"})
		Me.ComboBox3.Location = New System.Drawing.Point(348, 137)
		Me.ComboBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ComboBox3.Name = "ComboBox3"
		Me.ComboBox3.Size = New System.Drawing.Size(115, 24)
		Me.ComboBox3.TabIndex = 5
		'
		'Button1
		'
		Me.Button1.Location = New System.Drawing.Point(212, 185)
		Me.Button1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(115, 28)
		Me.Button1.TabIndex = 6
		Me.Button1.Text = "Leggi"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'Button2
		'
		Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Button2.Location = New System.Drawing.Point(348, 185)
		Me.Button2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(115, 28)
		Me.Button2.TabIndex = 7
		Me.Button2.Text = "Scrivi"
		Me.Button2.UseVisualStyleBackColor = True
		'
		'TimerApplication
		'
		Me.TimerApplication.Interval = 2000
		'
		'Label1
		'
		Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label1.AutoEllipsis = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
		Me.Label1.Location = New System.Drawing.Point(21, 12)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(320, 16)
		Me.Label1.TabIndex = 8
		Me.Label1.Text = "Collegare lo strumento alla porta seriale..."
		'
		'Label2
		'
		Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label2.AutoEllipsis = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.DimGray
		Me.Label2.Location = New System.Drawing.Point(342, 14)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(126, 13)
		Me.Label2.TabIndex = 9
		Me.Label2.Text = "COM1  9600  N-8-1"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Button3
		'
		Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Button3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Button3.Location = New System.Drawing.Point(348, 238)
		Me.Button3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Button3.Name = "Button3"
		Me.Button3.Size = New System.Drawing.Size(115, 28)
		Me.Button3.TabIndex = 10
		Me.Button3.Text = "Impostazioni..."
		Me.Button3.UseVisualStyleBackColor = True
		'
		'Button4
		'
		Me.Button4.Location = New System.Drawing.Point(22, 185)
		Me.Button4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Button4.Name = "Button4"
		Me.Button4.Size = New System.Drawing.Size(115, 28)
		Me.Button4.TabIndex = 11
		Me.Button4.Text = "Pulisci"
		Me.Button4.UseVisualStyleBackColor = True
		'
		'FormMain
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
		Me.ClientSize = New System.Drawing.Size(484, 286)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Button4)
		Me.Controls.Add(Me.Button3)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.ComboBox3)
		Me.Controls.Add(Me.ComboBox2)
		Me.Controls.Add(Me.ComboBox1)
		Me.Controls.Add(Me.TextBox3)
		Me.Controls.Add(Me.TextBox2)
		Me.Controls.Add(Me.TextBox1)
		Me.DoubleBuffered = True
		Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormMain"
		Me.Text = "Ixdezo Header Manager"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
	Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
	Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
	Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents TimerApplication As System.Windows.Forms.Timer
	Friend WithEvents SerialPort As System.IO.Ports.SerialPort
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Button3 As System.Windows.Forms.Button
	Friend WithEvents Button4 As System.Windows.Forms.Button

End Class
