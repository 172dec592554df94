' Stand-in for AccVbLib's frmMultiLineTextEdit: edits a text whose two-character "\n" sequences
' stand for line breaks, and reports each change of the user in that same form.
Namespace AccVbLib

	Public Class frmMultiLineTextEdit
		Inherits Form

		Public Event evTextChanged(ByRef sender As frmMultiLineTextEdit, ByRef sTxt As String)

		Private WithEvents m_tb As New TextBox()
		Private m_bSetting As Boolean = False

		Public Sub New()
			Text = "Mehrzeilig bearbeiten"
			ShowInTaskbar = False
			m_tb.Multiline = True
			m_tb.AcceptsReturn = True
			m_tb.ScrollBars = ScrollBars.Vertical
			m_tb.Dock = DockStyle.Fill
			Controls.Add(m_tb)
		End Sub
		'############################################################################
		' "\n" and CR LF are both two characters long, so lCaretPos needs no conversion.
		Public Sub SetText(ByVal sText As String, ByVal lCaretPos As Integer)
			m_bSetting = True
			m_tb.Text = sText.Replace("\n", vbCrLf)
			m_bSetting = False
			m_tb.Select(If(lCaretPos < 0, m_tb.TextLength, lCaretPos), 0)
			m_tb.Focus()
		End Sub
		'############################################################################
		Private Sub m_tb_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_tb.TextChanged
			If m_bSetting Then Exit Sub
			Dim sTxt As String = m_tb.Text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, "\n")
			RaiseEvent evTextChanged(Me, sTxt)
		End Sub
		'############################################################################
		' The caller keeps one editor for the program's life, so closing only hides it.
		Private Sub frmMultiLineTextEdit_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
			If e.CloseReason = CloseReason.UserClosing Then
				e.Cancel = True
				Hide()
			End If
		End Sub
	End Class
End Namespace
