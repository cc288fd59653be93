Partial Class frmAbout
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Friend WithEvents lblName As System.Windows.Forms.Label
	Friend WithEvents btnOK As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblName = New System.Windows.Forms.Label
		Me.btnOK = New System.Windows.Forms.Button
		Me.lblName.Location = New System.Drawing.Point(8, 16)
		Me.lblName.Size = New System.Drawing.Size(224, 16)
		Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnOK.Location = New System.Drawing.Point(84, 48)
		Me.btnOK.Size = New System.Drawing.Size(72, 24)
		Me.btnOK.Text = "OK"
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.lblName)
		Me.AcceptButton = Me.btnOK
		Me.ClientSize = New System.Drawing.Size(240, 88)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "About"
	End Sub
#End Region

End Class
