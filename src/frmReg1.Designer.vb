Partial Class frmReg1
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents lblRegFee As System.Windows.Forms.Label
	Friend WithEvents llNavigate As System.Windows.Forms.LinkLabel
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents lblPrice As System.Windows.Forms.Label
	Friend WithEvents txtName As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents txtSerial As System.Windows.Forms.TextBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents cmdReg As System.Windows.Forms.Button
	Friend WithEvents Label6 As System.Windows.Forms.Label
#End Region
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmReg1))
        Me.lblRegFee = New System.Windows.Forms.Label
        Me.llNavigate = New System.Windows.Forms.LinkLabel
        Me.lblPrice = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.txtSerial = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdReg = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblRegFee
        '
        Me.lblRegFee.Location = New System.Drawing.Point(40, 48)
        Me.lblRegFee.Name = "lblRegFee"
        Me.lblRegFee.Size = New System.Drawing.Size(144, 23)
        Me.lblRegFee.TabIndex = 0
        Me.lblRegFee.Text = "Current Registration Fee :"
        '
        'llNavigate
        '
        Me.llNavigate.Location = New System.Drawing.Point(168, 72)
        Me.llNavigate.Name = "llNavigate"
        Me.llNavigate.Size = New System.Drawing.Size(360, 23)
        Me.llNavigate.TabIndex = 0
        Me.llNavigate.TabStop = True
        Me.llNavigate.Text = "http://www.quatetec.example/popup/purchase.asp"
        '
        'lblPrice
        '
        Me.lblPrice.Location = New System.Drawing.Point(168, 48)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(296, 23)
        Me.lblPrice.TabIndex = 2
        Me.lblPrice.Text = "Please wait ... Obtaining Price from Server"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(472, 32)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Your trial has run out.  To continue using this software you must purchase a lice" & _
            "nse from us. "
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(40, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 23)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Purchase URL"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(30, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(455, 32)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "If you already obtained a registration from us, you may enter your infromation be" & _
            "low.  Please note that you must be connected to the internet in order to registe" & _
            "r this software."
        '
        'txtName
        '
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtName.Location = New System.Drawing.Point(197, 160)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(208, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.Text = ""
        '
        'txtSerial
        '
        Me.txtSerial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSerial.Location = New System.Drawing.Point(197, 184)
        Me.txtSerial.MaxLength = 50
        Me.txtSerial.Name = "txtSerial"
        Me.txtSerial.Size = New System.Drawing.Size(208, 20)
        Me.txtSerial.TabIndex = 2
        Me.txtSerial.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(109, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Full Name"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(109, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Serial Number"
        '
        'cmdReg
        '
        Me.cmdReg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdReg.Location = New System.Drawing.Point(197, 216)
        Me.cmdReg.Name = "cmdReg"
        Me.cmdReg.TabIndex = 3
        Me.cmdReg.Text = "Register"
        '
        'cmdCancel
        '
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Location = New System.Drawing.Point(277, 216)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(107, 104)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(300, 1)
        Me.Label6.TabIndex = 10
        '
        'frmReg1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(514, 264)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label6, Me.cmdCancel, Me.cmdReg, Me.txtSerial, Me.txtName, Me.Label5, Me.Label4, Me.Label3, Me.Label1, Me.Label2, Me.lblPrice, Me.llNavigate, Me.lblRegFee})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReg1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Register PELTARO Popup Destoyer 1.6"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
