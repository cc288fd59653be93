Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports PocketPDF
Imports Xunit

Public Class PdfTests

	' Each byte of the PDF as one character.
	Private Shared ReadOnly Bytes As Encoding = Encoding.GetEncoding(28591)

	' Converts text as btnGenerate_Click sets it up after Browse.., in Courier 10: 60 lines a page
	' and about 91 characters a line.
	Private Shared Function Convert(ByVal text As String) As String
		' This sets the shared inputs directly and calls ConvertToPDF without the form. The output
		' goes beside the input with a .pdf extension.
		InputFile = Path.Combine(FormTests.NewFolder(), "in.txt")
		outputFile = Path.ChangeExtension(InputFile, "pdf")
		File.WriteAllText(InputFile, text)
		theFont = "Courier"
		theFontSize = 10
		ConvertToPDF()
		' Reading one character per byte keeps string offsets equal to file offsets.
		Return File.ReadAllText(outputFile, Bytes)
	End Function

	Private Shared Function Texts(ByVal pdf As String) As String()
		' Each drawn line appears as "T* (text\r\n) Tj". The lazy group captures the text, still
		' PDF-escaped, in page order.
		Return Regex.Matches(pdf, "T\* \((.*?)\r\n\) Tj").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
	End Function

	<Fact>
	Public Sub Generate_WritesAPdfThatReadersNeedNotRepair()
		Dim chosen As String = Path.Combine(FormTests.NewFolder(), "notes.txt")
		File.WriteAllText(chosen, "Café naïve (x) C:\new" & vbLf & "Second line" & vbLf)
		Dim said As String = Nothing
		Using f As New frmMain
			f.Show()
			f.txtInput.Text = chosen
			' A font size that is not a number makes Generate write no file.
			f.cmbFontSize.Text = "abc"
			f.btnGenerate.PerformClick()
			Assert.False(File.Exists(Path.ChangeExtension(chosen, "pdf")))
			f.cmbFontSize.Text = "10"
			f.txtTitle.Text = "My Title"
			f.cmbFont.SelectedIndex = 2
			' This is hooked only after the failed click, so it catches the box shown by the
			' second click. It records that box's Text and closes it.
			FormTests.WhenShown(Sub(d)
									said = d.Text
									d.Close()
								End Sub)
			f.btnGenerate.PerformClick()
		End Using
		Dim pdf As String = File.ReadAllText(Path.ChangeExtension(chosen, "pdf"), Bytes)

		' The startxref value is a byte offset, and the file uses CR line ends.
		Dim startxref As Integer = CInt(Regex.Match(pdf, "startxref\r(\d+)\r").Groups(1).Value)
		Assert.StartsWith("xref" & vbCr & "0 ", pdf.Substring(startxref))
		Dim entries As MatchCollection = Regex.Matches(pdf.Substring(startxref), "(\d{10}) 00000 n \r")
		' /Size also counts the free entry for object 0, so the in-use entries number Size minus
		' 1.
		Assert.Equal(CInt(Regex.Match(pdf, "/Size (\d+)").Groups(1).Value) - 1, entries.Count)
		For i As Integer = 0 To entries.Count - 1
			' Entry i must point at object i+1. For example, the first 10-digit offset must land
			' on "1 0 obj".
			Assert.StartsWith((i + 1) & " 0 obj" & vbCr, pdf.Substring(CInt(entries(i).Groups(1).Value)))
		Next
		For Each m As Match In Regex.Matches(pdf, "/Length (\d+) 0 R\r>>\rstream\r\n")
			' Each stream's length is stored as an indirect object. It must equal the distance
			' from just after "stream\r\n" to "endstream".
			Dim length As String = Regex.Match(pdf, "\r" & m.Groups(1).Value & " 0 obj\r(\d+)\r").Groups(1).Value
			Assert.Equal(CInt(length), pdf.IndexOf("endstream", m.Index) - (m.Index + m.Length))
		Next
		' Parentheses and the backslash come out escaped, and the accented letters come out as
		' single bytes.
		Assert.Equal({"Caf" & ChrW(233) & " na" & ChrW(239) & "ve \(x\) C:\\new", "Second line"}, Texts(pdf))
		Assert.Matches("/CreationDate \(D:\d{14}\)", pdf)
		Assert.Contains("/Title (My Title)", pdf)
		Assert.Contains("/BaseFont /Times-Roman", pdf)
		Assert.Equal("Complete", said)
	End Sub

	<Fact>
	Public Sub Pages_BreakAfterAFullPageAndAtAFormFeed()
		' These are 60 lines with no trailing LF, which fill exactly one page. A 61st line starts
		' a second page.
		Dim sixty As String = String.Join(vbLf, Enumerable.Repeat("line", 60))
		Assert.Contains("/Count 1", Convert(sixty))
		Assert.Contains("/Count 2", Convert(sixty & vbLf & "one more"))
		' The form feed forces a new page after "a", and the output then draws the text 2.
		Dim pdf As String = Convert("a" & vbLf & Chr(12) & "b")
		Assert.Contains("/Count 2", pdf)
		Assert.Contains("(2) Tj", pdf)
	End Sub

	<Fact>
	Public Sub LongLines_WrapAfterABreakCharacterOrAtTheLineLength()
		Dim words As String = String.Concat(Enumerable.Repeat("abcd ", 30))
		Dim pdf As String = Convert(words & vbLf & New String("x"c, 100))
		' The 30 words make 150 characters. The first line holds 18 words, 90 characters ending at
		' a space, and the remaining 12 words are trimmed onto the next line. The 100 x's have no
		' break character, so they split into 92 and 8.
		Assert.Equal({String.Concat(Enumerable.Repeat("abcd ", 18)), words.Substring(90).Trim(), New String("x"c, 92), New String("x"c, 8)}, Texts(pdf))
	End Sub

End Class
