Option Strict Off
Option Explicit On

Partial Public Class frmAbout

	Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
		Me.lblName.Text = "PocketPDF " & AppVer
	End Sub

	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
		Me.Close()
	End Sub
End Class
