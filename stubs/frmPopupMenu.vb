' Stand-in for AccVbLib's frmPopupMenu: a borderless menu of coloured items that reports the
' 0-based number of the item clicked and hides again.
Namespace AccVbLib

	Public Class frmPopupMenu
		Inherits Form

		Public Event evSelected(ByVal sender As Object, ByVal lItemNr As Integer)

		Public Sub New(ByVal sTitle As String)
			Text = sTitle
			FormBorderStyle = FormBorderStyle.None
			ShowInTaskbar = False
			TopMost = True
			ClientSize = New Size(260, 0)
		End Sub
		'############################################################################
		Public Sub AddItem(ByVal sText As String, ByVal lOleColor As Integer)
			Dim cbItem As New Button()
			cbItem.Text = sText
			cbItem.Tag = Controls.Count
			cbItem.BackColor = ColorTranslator.FromOle(lOleColor)
			cbItem.FlatStyle = FlatStyle.Flat
			cbItem.TextAlign = ContentAlignment.MiddleLeft
			cbItem.SetBounds(0, ClientSize.Height, ClientSize.Width, 22)
			AddHandler cbItem.Click, AddressOf Item_Click
			Controls.Add(cbItem)
			ClientSize = New Size(ClientSize.Width, ClientSize.Height + cbItem.Height)
		End Sub
		'############################################################################
		Private Sub Item_Click(ByVal sender As Object, ByVal e As EventArgs)
			Hide()
			RaiseEvent evSelected(Me, CInt(CType(sender, Button).Tag))
		End Sub
		'############################################################################
		Private Sub frmPopupMenu_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Deactivate
			Hide()
		End Sub
	End Class
End Namespace
