' Main window that turns a chosen text file into a PDF. Browsing or typing sets the input path,
' and the output path is derived from it by swapping the extension for "pdf". Generate checks that
' the file exists and that the font size is positive. It then copies the form's metadata and font
' choices into fields and calls ConvertToPDF.
Option Strict Off
Option Explicit On

Partial Public Class frmMain

	Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
	End Sub

	Public Shared Sub Main()
		System.Windows.Forms.Application.Run(New frmMain())
	End Sub
	
	Private Sub btnBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBrowse.Click
        With Me.cdMain
            .Filter = "Text Files (*.txt)|*.txt"
            ' The file name is read whether or not the dialog was cancelled, so the blank check
            ' below stops an empty path from producing an output name.
            .ShowDialog()
            InputFile = .FileName
        End With
		
        Me.txtInput.Text = InputFile
		
        If InputFile.Trim <> "" Then
            ' This drops the last three characters and appends "pdf", so "C:\notes.txt" becomes
            ' "C:\notes.pdf".
            outputFile = Mid(InputFile, 1, Len(InputFile) - 3) & "pdf"
            Me.lblOutput.Text = outputFile
        End If
		
    End Sub
	
	Private Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
		System.Windows.Forms.Application.Exit()
	End Sub
	
	Private Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
		Dim newfrmAbout As New frmAbout
		newfrmAbout.ShowDialog()
	End Sub

    Private Sub btnGenerate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnGenerate.Click
        ' Nothing is generated until an input file that exists is chosen or typed.
        InputFile = Me.txtInput.Text
        If Not System.IO.File.Exists(InputFile) Then Exit Sub
        ' The path is derived again here because the input box may have been edited by hand after
        ' browsing.
        outputFile = Mid(InputFile, 1, Len(InputFile) - 3) & "pdf"
        Me.lblOutput.Text = outputFile

        author = Me.txtAuthor.Text.Trim
        creator = "PocketPDF " & AppVer
        keywords = Me.txtKeywords.Text.Trim
        subject = Me.txtSubject.Text.Trim
        Title = Me.txtTitle.Text.Trim
        theFont = Me.cmbFont.Text
        ' Val reads only leading digits and gives 0 for non-numeric text, so "12pt" becomes 12 and
        ' "abc" becomes 0, which generates nothing.
        theFontSize = CInt(Val(Me.cmbFontSize.Text))
        If theFontSize <= 0 Then Exit Sub

        ConvertToPDF()

        MsgBox("PDF file " & outputFile & " created successfully", MsgBoxStyle.OkOnly, "Complete")

    End Sub
	
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Preselecting the combo entries gives Generate a usable font and size without any user
		' choice.
		Me.cmbFont.SelectedIndex = 0
		Me.cmbFontSize.SelectedIndex = 1
	End Sub
End Class
