''' <summary>
''' These tests press keys in the grid: Delete and Enter for placeholders and new rows, Ctrl+C and
''' Ctrl+V for block copies, Ctrl+L to go back and F3 to find the next hit.
''' </summary>
Public Class KeyTests
	<Fact>
	Public Sub DeleteSetsPlaceholdersAndEnterOnLastRowAppendsOne()
		Dim frm As frmMain = OpenMain("Hallo" & vbCrLf & "Welt" & vbCrLf & "Datei")
		frm.dgv.CurrentCell = frm.dgv(0, 1)
		frm.dgv(0, 2).Selected = True

		PressKey(frm, Keys.Delete)

		' Delete covers the current cell and the selected one. Each cell gets the placeholder of
		' its 1-based row, zero-padded to four digits.
		Assert.Equal({"Hallo", "#0002#", "#0003#"}, Column(frm, 0))
		Assert.Equal("#0002#", frm.tb.Text)

		frm.dgv.CurrentCell = frm.dgv(0, 1)
		' Enter on a row other than the last adds no row.
		PressKey(frm, Keys.Enter)
		Assert.Equal(3, frm.dgv.RowCount)

		frm.dgv.CurrentCell = frm.dgv(0, 2)
		PressKey(frm, Keys.Enter)
		' Enter on the last row appends row 4 holding #0004#.
		Assert.Equal({"Hallo", "#0002#", "#0003#", "#0004#"}, Column(frm, 0))
	End Sub

	<Fact>
	Public Sub CopyPasteGoBackAndFindNext()
		Dim frm As frmMain = OpenMain("Hallo" & vbCrLf & "Welt" & vbCrLf & "Datei" & vbCrLf & "Welt", "en", "Hello" & vbCrLf & "World")
		OpenNeighbour(frm, "en")
		frm.dgv.CurrentCell = frm.dgv(0, 0)
		frm.dgv(1, 0).Selected = True
		frm.dgv(0, 1).Selected = True
		frm.dgv(1, 1).Selected = True

		PressKey(frm, Keys.C Or Keys.Control)
		frm.dgv.CurrentCell = frm.dgv(0, 2)
		' Mono's grid opens the cell on Ctrl+V and its editor pastes the whole clipboard itself.
		frm.dgv.BeginEdit(False)
		frm.dgv.EditingControl.Text = Clipboard.GetText()
		PressKey(frm, Keys.V Or Keys.Control)

		Assert.Equal({"Hallo", "Welt", "Hallo", "Welt"}, Column(frm, 0))
		Assert.Equal({"Hello", "World", "Hello", "World"}, Column(frm, 1))
		' The 2 by 2 block from rows 0 and 1 lands in rows 2 and 3, and the current cell stays at
		' its top left.
		Assert.Equal(New Point(0, 2), frm.dgv.CurrentCellAddress)
		Assert.True(frm.cbStoreCfg.Enabled)

		frm.dgv.CurrentCell = frm.dgv(1, 3)
		PressKey(frm, Keys.L Or Keys.Control)
		' Ctrl+L returns to (0,2), the cell that was current before (1,3).
		Assert.Equal(New Point(0, 2), frm.dgv.CurrentCellAddress)

		' Set directly so that F3 searches without asking for a text.
		SetMember(frm, "m_sFind", "orl")
		PressKey(frm, Keys.F3)
		' From (0,2) the search passes Hallo, Hello and Welt before the hit in World at (1,3), and
		' the hit is selected in tb.
		Assert.Equal(New Point(1, 3), frm.dgv.CurrentCellAddress)
		Assert.Equal("orl", frm.tb.SelectedText)
	End Sub
End Class
