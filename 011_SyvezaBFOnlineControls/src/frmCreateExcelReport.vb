' Dialog that schedules an Excel report for e-mail delivery. The constructor fills in the report
' name and the current user's address, restricts the delivery date to tomorrow onward, and
' translates the labels. OK checks the address, asks the session to save the schedule, and closes
' the form only when saving succeeds.
Imports Infragistics.Win.UltraWinEditors

Public Class frmCreateExcelReport

	Dim _er As ExcelReport
	Dim _currentUser As Syveza.BFOnline.Library.DTO.CompanyUser = Syveza.SharedSession.Session.Users.CurrentUser
	Public Sub New(ByVal er As ExcelReport)
		_er = er
		InitializeComponent()
		RapportText.Text = _er.Name
		EmailText.Text = _currentUser.Email
		' The default and the minimum are both now plus one day, so today cannot be chosen, and
		' the current time of day is carried along.
		CType(ReceiveRimeCal, UltraDateTimeEditor).Value = Date.Now.AddDays(1)
		CType(ReceiveRimeCal, UltraDateTimeEditor).MinDate = Date.Now.AddDays(1)
		OKBtn.Text = Syveza.SharedSession.Session.Translate.GetText("OK")
		CancelBtn.Text = Syveza.SharedSession.Session.Translate.GetText("CANCEL")
		Rapport.Text = Syveza.SharedSession.Session.Translate.GetText("REPORT")
		Email.Text = Syveza.SharedSession.Session.Translate.GetText("EMAIL")
		ReceiveDate.Text = Syveza.SharedSession.Session.Translate.GetText("RECEIVE_DATE")
		Me.Text = Syveza.SharedSession.Session.Translate.GetText("EXCELREPORT_TITLE")

	End Sub


	Private Sub OKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKBtn.Click
		If String.IsNullOrWhiteSpace(EmailText.Text) Then
			MessageBox.Show(Syveza.SharedSession.Session.Translate.GetText("ENTER_EMAIL"), Syveza.SharedSession.Session.Translate.GetText("ERRORS"))
			Return
		End If
		Try
			' The MailAddress constructor serves only as a format check: a malformed address
			' throws and lands in the Catch below.
			Dim ema As New System.Net.Mail.MailAddress(EmailText.Text)

			' The date is read back from the editor's text through CDate, so it is parsed with the
			' current culture. A False result keeps the form open.
			If Syveza.SharedSession.Session.ExcelReports.saveExcelReport(_er.ID, _currentUser.Id, EmailText.Text, CDate(ReceiveRimeCal.Text)) Then
				MessageBox.Show(Syveza.SharedSession.Session.Translate.GetText("REPORT_SCHEDL"), _
								Syveza.SharedSession.Session.Translate.GetText("INFO"))
				Me.Close()
			Else
				MessageBox.Show(Syveza.SharedSession.Session.Translate.GetText("REPORT_EXISTS"), _
								Syveza.SharedSession.Session.Translate.GetText("ERRORS"))
			End If
		Catch ex As Exception
			MessageBox.Show(Syveza.SharedSession.Session.Translate.GetText("WRONG_EMAIL_FORMAT"), _
			   Syveza.SharedSession.Session.Translate.GetText("ERRORS"))
		End Try
	End Sub


	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelBtn.Click
		Me.Close()
	End Sub

End Class
