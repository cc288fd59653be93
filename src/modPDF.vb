Option Strict Off
Option Explicit

Module modPDF
	Public AppVer As String = "1.0b"
    Public author As String ' As String
    Public creator As String '  As String
    Public keywords As String '  As String
    Public subject As String '  As String
    Public Title As String '  As String

	Public InputFile As String '  As String
    Public outputFile As String ' As String

	Dim wtr As System.IO.TextWriter
	Public theFont As String ' As String
    Public theFontSize As Integer '  As Integer


	Dim pdf As System.IO.File ' As System.IO.File
    Dim textFile As System.IO.File '  As System.IO.File

	Dim inStream As System.IO.FileStream '  As System.IO.FileStream
    Dim obj As Integer '  As Integer
    Dim pageHeight As Integer '  As Integer
    Dim pageWidth As Integer '  As Integer
    Dim BaseFont As String '  As String
    Dim pointsize As Single '  As Single
    Dim vertSpace As Double '  As Double
    Dim rotate As Integer '  As Integer
    Dim lines As Integer '  As Integer
    Dim cache As String ' As String
    Dim linelen As Double '  As Double
    Dim pageno As Integer '  As Integer
    Dim npagex As Integer '  As Integer
    Dim npagey As Integer ' As Integer
    Dim position As Integer '  As Integer
    Dim location() As Integer '  As Integer
    Dim info As Integer '  As Integer
    Dim encoding As Integer ' As Integer
    Dim root As Integer '  As Integer
    Dim Tpages As Integer '  As Integer
    Dim resources As Integer '  As Integer
    Dim lineno As Integer '  As Integer
    Dim pageObj() As Integer '  As Integer

    Public Sub ConvertToPDF()
		' The writer appends to an existing file, so the old one is deleted first; byte offsets in
		' the xref table are counted from zero. Code page 1252 writes one byte a character, as the
		' font's WinAnsiEncoding reads it.
		If System.IO.File.Exists(outputFile) Then
			System.IO.File.Delete(outputFile)
		End If

		wtr = New System.IO.StreamWriter(outputFile, True, System.Text.Encoding.GetEncoding(1252))

		'init values
		initFont(theFont, theFontSize, 0, 8.5, 11)

		WriteStart()
		WriteHead()

		WritePages()

		endpdf()

		wtr.Close()

	End Sub

	Private Sub initFont(ByVal FontName As String, ByVal FontSize As Integer, ByVal Rotation As Integer, ByVal pwidth As Single, ByVal pheight As Single)

		' Inches to points: a Letter page of 8.5 by 11 gives 612 by 792.
		pageHeight = (72 * pheight)
		pageWidth = (72 * pwidth)
		BaseFont = FontName
		pointsize = FontSize
		vertSpace = FontSize * 1.2
		rotate = Rotation
		' Lines per page after a 72-point margin. At size 10 the leading is 12, so (792 - 72) / 12
		' = 60 lines.
		lines = (pageHeight - 72) / vertSpace

		Select Case LCase(FontName)
			Case "courier"
                ' A rough character count per line. Courier at size 10 gives 1.5 * 612 / 10, about
                ' 91 characters.
                linelen = 1.5 * pageWidth / pointsize
			Case "arial"
                linelen = 2 * pageWidth / pointsize
			Case Else
                linelen = 2.2 * pageWidth / pointsize
		End Select

		obj = 0
        ' The page number is centred across the width (306 on Letter) and sits 25 points above the
        ' bottom.
        npagex = pageWidth / 2
		npagey = 25

		pageno = 0

		position = 0

		cache = ""

	End Sub

	Private Sub writepdf(ByVal text As String)
		Try
			text = text & vbCr
			position = position + Len(text)
			wtr.Write(text)
			wtr.Flush()
		Catch ex As Exception
			MsgBox(Err.Number & ": " & Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "Error Writing PDF")
			Err.Clear()
		End Try
	End Sub

	Private Sub WriteStart()
		' This function writes the file header.
		writepdf("%PDF-1.2")
		'this is the comment to be binary, though it should be modified
		writepdf("%" & Chr(226) & Chr(227) & Chr(207) & Chr(211))

	End Sub

	Private Sub WriteHead()
		' This function writes the document trailer, file information and fonts.
		' It may be integrated into a separate function in later versions.
		Dim theDate As String
		Try
			' Document information
			theDate = "D:" & Format(Now(), "yyyyMMddHHmmss")
			obj = obj + 1
			' Keeps one spare slot, so StartPage can store the contents object's offset without
			' another ReDim.
			ReDim Preserve location(obj + 1)
			location(obj) = position
			info = obj
			writepdf(obj & " 0 obj")
			writepdf("<<")
			writepdf("/Author (" & EscapeText(author) & ")")
			writepdf("/CreationDate (" & theDate & ")")
			writepdf("/Creator (" & creator & ")")
			writepdf("/Producer (" & creator & ")")
			writepdf("/Title (" & EscapeText(Title) & ")")
			writepdf("/Subject (" & EscapeText(subject) & ")")
			writepdf("/Keywords (" & EscapeText(keywords) & ")")
			writepdf(">>")
			writepdf("endobj")
			' Object numbers are fixed here: info 1, root 2, pages 3, font 4, encoding 5,
			' resources 6. Root and pages are only reserved; endpdf writes them and fills in their
			' offsets.
			obj = obj + 1
			root = obj
			obj = obj + 1
			Tpages = obj
			encoding = obj + 2
			resources = obj + 3
			' Font information
			obj = obj + 1
			ReDim Preserve location(obj + 1)
			location(obj) = position
			writepdf(obj & " 0 obj")
			writepdf("<<")
			writepdf("/Type /Font")
			writepdf("/Subtype /Type1")
			writepdf("/Name /F1")
			writepdf("/Encoding " & encoding & " 0 R")
			writepdf("/BaseFont /" & BaseFont)
			writepdf(">>")
			writepdf("endobj")
			obj = obj + 1
			ReDim Preserve location(obj + 1)
			location(obj) = position
			writepdf(obj & " 0 obj")
			writepdf("<<")
			writepdf("/Type /Encoding")
			writepdf("/BaseEncoding /WinAnsiEncoding")
			writepdf(">>")
			writepdf("endobj")
			obj = obj + 1
			ReDim Preserve location(obj + 1)
			location(obj) = position
			writepdf(obj & " 0 obj")
			writepdf("<<")
			' obj - 2 is the font object written just above.
			writepdf("  /Font << /F1 " & (obj - 2) & " 0 R >>")
			writepdf("  /ProcSet [ /PDF /Text ]")
			writepdf(">>")
			writepdf("endobj")

		Catch ex As Exception
			MsgBox(Err.Number & ": " & Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "Error Writing PDF Header")
			Err.Clear()
		End Try
	End Sub

	Private Sub WritePages()
		' This function actually does all the work, reading from a text file and
		' writing it to the PDF document.
		Dim curline As String
		Dim obstart As String
		Dim breakAt As Integer
		Dim lineLength As Integer
		Dim srInputFile As System.IO.StreamReader
		Dim line As String
		Try
            'read text file
			srInputFile = New System.IO.StreamReader(InputFile)
			curline = " "
			obstart = StartPage()
			' Starts at -1 so the first ReadLine brings it to 0.
			lineno = -1
			While Not curline Is Nothing
				curline = srInputFile.ReadLine
				lineno = lineno + 1
				If Not curline Is Nothing Then
					If lineno >= lines Or InStr(curline, vbFormFeed) > 0 Then
						' Moves the text matrix to the footer position, prints the page number,
						' and closes the page before the current line is written.
						writepdf("1 0 0 1 " & npagex & " " & npagey & " Tm")
						writepdf("(" & pageno & ") Tj")
						writepdf("/F1 " & pointsize & " Tf")
						endpage(CLng(obstart))
						obstart = StartPage()
					End If
					curline = EscapeText(curline)
					curline = Trim(curline)
					If Len(curline) > linelen Then ' Word wrap
						While Len(curline) > linelen
							line = Left(curline, linelen)
							lineLength = Len(line)
							' Looks back from the end for a break character, but no further than
							' half the line. If none is found the line is cut hard at linelen. The
							' break character stays on the line being written.
							For breakAt = lineLength To lineLength \ 2 Step -1
								If InStr("*&^%$#,. ;<=>[])}!" & ControlChars.Quote, Mid(line, breakAt, 1)) Then
									line = Left(line, breakAt)
									Exit For
								End If
							Next
							curline = Mid(curline, Len(line) + 1)
							writepdf("T* (" & line & vbCrLf & ") Tj")
							lineno = lineno + 1
							If lineno >= lines Or InStr(curline, vbFormFeed) > 0 Then
								writepdf("1 0 0 1 " & npagex & " " & npagey & " Tm")
								writepdf("(" & pageno & ") Tj")
								writepdf("/F1 " & pointsize & " Tf")
								endpage(CLng(obstart))
								obstart = StartPage()
							End If
						End While
						lineno = lineno + 1
					End If
					writepdf("T* (" & curline & vbCrLf & ") Tj")
				End If
			End While
            srInputFile.Close()
            
			'print last page
			writepdf("1 0 0 1 " & npagex & " " & npagey & " Tm")
			writepdf("(" & pageno & ") Tj")
			writepdf("/F1 " & pointsize & " Tf")
			endpage(CLng(obstart))
		Catch ex As Exception
			MsgBox(Err.Number & ": " & Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "Error Writing PDF Pages")
			Err.Clear()
		End Try
	End Sub

	Private Function StartPage() As String
		Try
			obj = obj + 1
			' Each page takes three objects in a row: the page, its contents (obj + 1) and the
			' length (obj + 2).
			ReDim Preserve location(obj + 1)
			location(obj) = position
			pageno = pageno + 1
			ReDim Preserve pageObj(pageno + 1)
			pageObj(pageno) = obj
			writepdf(obj & " 0 obj")
			writepdf("<<")
			writepdf("/Type /Page")
			writepdf("/Parent " & Tpages & " 0 R")
			writepdf("/Resources " & resources & " 0 R")
			obj = obj + 1
			writepdf("/Contents " & obj & " 0 R")
			writepdf("/Rotate " & rotate)
			writepdf(">>")
			writepdf("endobj")

			location(obj) = position
			writepdf(obj & " 0 obj")
			writepdf("<<")
			' The length is written later as an indirect object by endpage. No other object may be
			' allocated between StartPage and endpage, or this reference points to the wrong
			' number.
			writepdf("/Length " & obj + 1 & " 0 R")
			writepdf(">>")
			writepdf("stream")
			' The keyword's line must end in CR LF, so LF follows the CR that writepdf wrote.
			wtr.Write(vbLf)
			position = position + 1
			Dim pageStart As Long
			' The stream length is counted from here, after the "stream" line, up to the point
			' just before "endstream".
			pageStart = position
			writepdf("BT")
			writepdf("/F1 " & pointsize & " Tf")
			' Text starts 50 points from the left and 40 from the top. TL sets the leading that
			' each T* moves down.
			writepdf("1 0 0 1 50 " & (pageHeight - 40) & " Tm")
			writepdf(vertSpace & " TL")
			StartPage = CStr(pageStart)
		Catch ex As Exception
			MsgBox(Err.Number & ": " & Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "Error Writing PDF StartPage")
			Err.Clear()
		End Try
	End Function

	Private Sub endpage(ByVal streamstart As Long)
		Dim streamend As Long
		Try
			writepdf("ET")
			streamend = position
			writepdf("endstream")
			writepdf("endobj")
			obj = obj + 1
			ReDim Preserve location(obj + 1)
			location(obj) = position
			writepdf(obj & " 0 obj")
			writepdf(streamend - streamstart)
			writepdf("endobj")
			' Resets the count for the next page.
			lineno = 0
		Catch ex As Exception
			MsgBox(Err.Number & ": " & Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "Error Writing PDF EndPage")
			Err.Clear()
		End Try
	End Sub

	Private Sub endpdf()
		Dim i As Integer
		Dim kids As String
		Dim startxref As Long
		Try
			' Root
            location(root) = position
			writepdf(root & " 0 obj")
			writepdf("<<")
			writepdf("/Type /Catalog")
			writepdf("/Pages " & Tpages & " 0 R")
			writepdf(">>")
			writepdf("endobj")

			' Pages
			location(Tpages) = position
			writepdf(Tpages & " 0 obj")
			writepdf("<<")
			writepdf("/Type /Pages")
			writepdf("/Count " & pageno)
			writepdf("/MediaBox [ 0 0 " & pageWidth & " " & pageHeight & " ]")

			kids = "/Kids [ "
			For i = 1 To pageno
				kids = kids & pageObj(i) & " 0 R "
			Next
			kids = kids & "]"
			writepdf(kids)
			writepdf(">>")
			writepdf("endobj")

			' xref
			startxref = position
			writepdf("xref")
			writepdf("0 " & obj + 1)
			' This line is 19 characters plus vbCr, which is the 20-byte xref entry size. The
			' entries below match it.
			writepdf("0000000000 65535 f ")
			For i = 1 To obj
				writepdf(Format(location(i), "0000000000") & " 00000 n ")
			Next

			' trailer
			writepdf("trailer")
			writepdf("<<")
			' Size includes entry 0, the free head of the list.
			writepdf("/Size " & obj + 1)
			writepdf("/Root " & root & " 0 R")
			writepdf("/Info " & info & " 0 R")
			writepdf(">>")
			writepdf("startxref")
			writepdf(startxref)
			writepdf("%%EOF")
		Catch ex As Exception
			MsgBox(Err.Number & ": " & Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "Error Writing PDF FileEnd")
			Err.Clear()
		End Try
	End Sub

	Public Function ReplaceText(ByVal Text As String, ByVal TextToReplace As String, ByVal NewText As String) As String
		Return Replace(Text, TextToReplace, NewText, 1, -1, CompareMethod.Binary)

	End Function

	' Escapes the backslash, then the parentheses, so that they stay text in a PDF string.
	Private Function EscapeText(ByVal Text As String) As String
		Return ReplaceText(ReplaceText(ReplaceText(Text, "\", "\\"), "(", "\("), ")", "\)")
	End Function

End Module
