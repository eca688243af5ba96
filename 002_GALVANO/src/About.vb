' Fills the About dialog's application and library version labels on load, outside the designer,
' and swaps the picture on English systems. Clicking the link opens a web page through explorer.
Namespace GALVANO
Public Class About
	Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
		Try
			VisitLink()
		Catch ex As Exception
			' If explorer cannot be started, a localized resource message is shown instead of the
			' exception escaping the handler.
			MessageBox.Show(Garretor.App_Language_Resources.Form_Global_About_Form_Label1)
		End Try

	End Sub

	Sub VisitLink()
		LinkLabel1.LinkVisited = True
		System.Diagnostics.Process.Start("explorer", "https://www.vendor.example/")
	End Sub
	Private Sub About_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		If Not DesignMode Then
			AppVer.Text = MainForm.VersionStr()
			LibVer.Text = MainForm.LibVersionStr()
			If Language.SysLanguage = Language.LanguageEnum.英文 Then PictureBox1.Image = My.Resources.景泰1
		End If
	End Sub
End Class
End Namespace
