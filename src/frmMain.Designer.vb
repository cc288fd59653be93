Partial Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		MyBase.Dispose(Disposing)
	End Sub
	
	'Required by the Windows Form Designer
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtInput As System.Windows.Forms.TextBox
	Friend WithEvents btnBrowse As System.Windows.Forms.Button
	Friend WithEvents tbMain As System.Windows.Forms.ToolBar
	Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents txtAuthor As System.Windows.Forms.TextBox
	Friend WithEvents txtKeywords As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents txtSubject As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents txtTitle As System.Windows.Forms.TextBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents btnGenerate As System.Windows.Forms.Button
	Friend WithEvents lblOutput As System.Windows.Forms.Label
	Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
	Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
	Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
	Friend WithEvents cdMain As System.Windows.Forms.OpenFileDialog
	Friend WithEvents cmbFont As System.Windows.Forms.ComboBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents cmbFontSize As System.Windows.Forms.ComboBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.mnuMain = New System.Windows.Forms.MainMenu
		Me.mnuFile = New System.Windows.Forms.MenuItem
		Me.mnuExit = New System.Windows.Forms.MenuItem
		Me.mnuAbout = New System.Windows.Forms.MenuItem
		Me.Label1 = New System.Windows.Forms.Label
		Me.txtInput = New System.Windows.Forms.TextBox
		Me.btnBrowse = New System.Windows.Forms.Button
		Me.tbMain = New System.Windows.Forms.ToolBar
		Me.Label2 = New System.Windows.Forms.Label
		Me.txtAuthor = New System.Windows.Forms.TextBox
		Me.txtKeywords = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.txtSubject = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.txtTitle = New System.Windows.Forms.TextBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.btnGenerate = New System.Windows.Forms.Button
		Me.lblOutput = New System.Windows.Forms.Label
		Me.cdMain = New System.Windows.Forms.OpenFileDialog
		Me.cmbFont = New System.Windows.Forms.ComboBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.cmbFontSize = New System.Windows.Forms.ComboBox
		Me.mnuMain.MenuItems.Add(Me.mnuFile)
		Me.mnuMain.MenuItems.Add(Me.mnuAbout)
		Me.mnuFile.MenuItems.Add(Me.mnuExit)
		Me.mnuFile.Text = "File"
		Me.mnuExit.Text = "Exit"
		Me.mnuAbout.Text = "About"
		Me.Label1.Location = New System.Drawing.Point(8, 16)
		Me.Label1.Size = New System.Drawing.Size(64, 16)
		Me.Label1.Text = "Input File:"
		Me.txtInput.Location = New System.Drawing.Point(72, 16)
		Me.txtInput.Size = New System.Drawing.Size(160, 22)
		Me.txtInput.Text = ""
		Me.btnBrowse.Location = New System.Drawing.Point(152, 48)
		Me.btnBrowse.Size = New System.Drawing.Size(72, 24)
		Me.btnBrowse.Text = "Browse.."
		Me.Label2.Location = New System.Drawing.Point(8, 80)
		Me.Label2.Size = New System.Drawing.Size(48, 16)
		Me.Label2.Text = "Author:"
		Me.txtAuthor.Location = New System.Drawing.Point(72, 80)
		Me.txtAuthor.Size = New System.Drawing.Size(160, 22)
		Me.txtAuthor.Text = ""
		Me.txtKeywords.Location = New System.Drawing.Point(72, 104)
		Me.txtKeywords.Size = New System.Drawing.Size(160, 22)
		Me.txtKeywords.Text = ""
		Me.Label3.Location = New System.Drawing.Point(8, 104)
		Me.Label3.Size = New System.Drawing.Size(64, 16)
		Me.Label3.Text = "Keywords:"
		Me.txtSubject.Location = New System.Drawing.Point(72, 128)
		Me.txtSubject.Size = New System.Drawing.Size(160, 22)
		Me.txtSubject.Text = ""
		Me.Label4.Location = New System.Drawing.Point(8, 128)
		Me.Label4.Size = New System.Drawing.Size(56, 16)
		Me.Label4.Text = "Subject:"
		Me.txtTitle.Location = New System.Drawing.Point(72, 152)
		Me.txtTitle.Size = New System.Drawing.Size(160, 22)
		Me.txtTitle.Text = ""
		Me.Label5.Location = New System.Drawing.Point(8, 152)
		Me.Label5.Size = New System.Drawing.Size(48, 16)
		Me.Label5.Text = "Title:"
		Me.btnGenerate.Location = New System.Drawing.Point(104, 208)
		Me.btnGenerate.Size = New System.Drawing.Size(128, 24)
		Me.btnGenerate.Text = "Generate PDF"
		Me.lblOutput.ForeColor = System.Drawing.Color.Red
		Me.lblOutput.Location = New System.Drawing.Point(0, 248)
		Me.lblOutput.Size = New System.Drawing.Size(240, 16)
		Me.cmbFont.Items.Add("Arial")
		Me.cmbFont.Items.Add("Courier")
		Me.cmbFont.Items.Add("Times-Roman")
		Me.cmbFont.Location = New System.Drawing.Point(72, 176)
		Me.cmbFont.Size = New System.Drawing.Size(112, 22)
		Me.Label6.Location = New System.Drawing.Point(8, 176)
		Me.Label6.Size = New System.Drawing.Size(56, 16)
		Me.Label6.Text = "Font:"
		Me.cmbFontSize.Items.Add("8")
		Me.cmbFontSize.Items.Add("10")
		Me.cmbFontSize.Items.Add("12")
		Me.cmbFontSize.Items.Add("14")
		Me.cmbFontSize.Items.Add("16")
		Me.cmbFontSize.Items.Add("18")
		Me.cmbFontSize.Items.Add("20")
		Me.cmbFontSize.Location = New System.Drawing.Point(184, 176)
		Me.cmbFontSize.Size = New System.Drawing.Size(48, 22)
		Me.Controls.Add(Me.cmbFontSize)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.cmbFont)
		Me.Controls.Add(Me.lblOutput)
		Me.Controls.Add(Me.btnGenerate)
		Me.Controls.Add(Me.txtTitle)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.txtSubject)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.txtKeywords)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.txtAuthor)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.btnBrowse)
		Me.Controls.Add(Me.txtInput)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.tbMain)
		Me.ClientSize = New System.Drawing.Size(240, 268)
		Me.Menu = Me.mnuMain
		Me.Text = "PocketPDF"
	End Sub
#End Region

End Class
