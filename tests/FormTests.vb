Imports System.IO
Imports System.Windows.Forms
Imports PocketPDF
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class FormTests

	' Runs act on the modal dialog that a click opens, once the dialog waits for the user.
	Friend Shared Sub WhenShown(ByVal act As Action(Of Form))
		' h is declared before the lambda so that the lambda can remove its own handler. It
		' unhooks itself before calling act, so act runs only once even if more Idle events
		' follow.
		Dim h As EventHandler = Nothing
		h = Sub(s, e)
				' Idle is raised while the modal dialog's own message loop waits for input, so the
				' first modal open form is the dialog that the click opened. Until that dialog
				' exists, each Idle event does nothing.
				Dim d As Form = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Modal)
				If d IsNot Nothing Then
					RemoveHandler Application.Idle, h
					act(d)
				End If
			End Sub
		' This must be registered before the click, because PerformClick blocks inside the dialog
		' until act closes it.
		AddHandler Application.Idle, h
	End Sub

	Friend Shared Function NewFolder() As String
		' A random name under the temp path gives each caller its own empty folder. Nothing
		' deletes it afterwards.
		Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
	End Function

	<Fact>
	Public Sub Start_ChoosesArialAndSize10()
		Using f As New frmMain
			f.Show()
			Assert.Equal("Arial", f.cmbFont.Text)
			Assert.Equal("10", f.cmbFontSize.Text)
		End Using
	End Sub

	<Fact>
	Public Sub Browse_ShowsInputAndPdfBesideIt()
		Dim dir As String = NewFolder()
		Dim chosen As String = Path.Combine(dir, "notes.txt")
		File.WriteAllText(chosen, "x")
		WhenShown(Sub(d)
					  ' Typing the full path into the focused control and pressing the accept
					  ' button chooses the file the way a user would.
					  d.ActiveControl.Text = chosen
					  d.AcceptButton.PerformClick()
				  End Sub)
		Using f As New frmMain
			f.Show()
			f.cdMain.InitialDirectory = dir
			f.btnBrowse.PerformClick()
			Assert.Equal(chosen, f.txtInput.Text)
			' The output path keeps the folder and swaps only the extension, so notes.txt becomes
			' notes.pdf.
			Assert.Equal(Path.Combine(dir, "notes.pdf"), f.lblOutput.Text)
		End Using
	End Sub

	<Fact>
	Public Sub About_ShowsNameAndVersionAndOKCloses()
		Dim shown As String = Nothing
		WhenShown(Sub(d)
					  shown = DirectCast(d, frmAbout).lblName.Text
					  DirectCast(d, frmAbout).btnOK.PerformClick()
				  End Sub)
		Using f As New frmMain
			f.mnuAbout.PerformClick()
		End Using
		' The label text is captured inside the handler because the dialog is closed by the time
		' the click returns. Assert.Empty then confirms that OK really closed it.
		Assert.Equal("PocketPDF 1.0b", shown)
		Assert.Empty(Application.OpenForms.OfType(Of frmAbout)())
	End Sub

	' A new domain starts modPDF afresh, as the program does, and keeps Application.Exit from
	' the other tests' windows. Returns what the job stored as "result".
	Private Shared Function InNewDomain(ByVal job As CrossAppDomainDelegate) As Object
		' Reusing the current setup information lets the new domain load the same assemblies from
		' the same base directory.
		Dim d As AppDomain = AppDomain.CreateDomain("start", Nothing, AppDomain.CurrentDomain.SetupInformation)
		Try
			d.DoCallBack(job)
			' GetData returns Nothing when the job stored no result.
			Return d.GetData("result")
		Finally
			' Unloading in Finally means a job that throws still tears down its domain.
			AppDomain.Unload(d)
		End Try
	End Function

	<Fact>
	Public Sub Generate_BeforeAFileIsChosen_DoesNothing()
		InNewDomain(Sub()
						Using f As New frmMain
							f.Show()
							' This passes as long as no exception escapes the click.
							f.btnGenerate.PerformClick()
						End Using
					End Sub)
	End Sub

	<Fact>
	Public Sub Exit_ClosesTheWindow()
		Assert.Equal(True, InNewDomain(Sub()
										   Dim f As New frmMain
										   f.Show()
										   f.mnuExit.PerformClick()
										   ' The result goes through SetData because this lambda
										   ' runs in the other domain.
										   AppDomain.CurrentDomain.SetData("result", f.IsDisposed)
									   End Sub))
	End Sub

End Class
