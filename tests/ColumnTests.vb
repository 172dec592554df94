''' <summary>
''' These tests open further .lang files of the folder as columns beside the start file and close
''' them again. They check which cells turn yellow, which names the selector lists and whether the
''' grid counts as changed.
''' </summary>
Public Class ColumnTests
	<Fact>
	Public Sub ClickInSelectorAddsFileAsNextColumn()
		Dim frm As frmMain = OpenMain("Hallo" & vbCrLf & "Welt", "en", "Hello" & vbCrLf & "Welt", "fr", "Bonjour")

		OpenNeighbour(frm, "en")

		Assert.Equal({"Hello", "Welt"}, Column(frm, 1))
		' The header's Tag holds the full path of the file the column shows.
		Assert.Equal(LangFile("en"), frm.dgv.Columns(1).HeaderCell.Tag)
		' Hello differs from Hallo to its left and is yellow; Welt equals its neighbour and is
		' not.
		Assert.Equal(Color.Yellow, frm.dgv(1, 0).Style.BackColor)
		Assert.NotEqual(Color.Yellow, frm.dgv(1, 1).Style.BackColor)
		' An opened file leaves the selector list, and cbOpenFiles shows the hidden selector
		' again.
		Assert.Equal({"fr"}, Selector(frm).lb.Items.Cast(Of String)())
		Selector(frm).Hide()
		frm.cbOpenFiles.PerformClick()
		Assert.True(Selector(frm).Visible)
	End Sub

	<Fact>
	Public Sub FilesOfOtherLengthsAndLineEndsFillTheirRowsOnly()
		' en ends with a line end but still gives only two rows. fr's four lines grow the grid to
		' four, and cells past a file's end stay Nothing.
		Dim frm As frmMain = OpenMain("a" & vbCrLf & "b" & vbCrLf & "c", "en", "a" & vbCrLf & "X" & vbCrLf, "fr", "a" & vbCrLf & "X" & vbCrLf & "c" & vbCrLf & "d")

		OpenNeighbour(frm, "en")
		OpenNeighbour(frm, "fr")

		Assert.Equal(4, frm.dgv.RowCount)
		Assert.Equal({"a", "b", "c", Nothing}, Column(frm, 0))
		Assert.Equal({"a", "X", Nothing, Nothing}, Column(frm, 1))
		Assert.Equal({"a", "X", "c", "d"}, Column(frm, 2))
		Dim aYellow = Enumerable.Range(0, 4).Select(Function(lRow) Enumerable.Range(1, 2).Select(Function(lCol) frm.dgv(lCol, lRow).Style.BackColor = Color.Yellow).ToArray()).ToArray()
		' Each cell is compared with its left neighbour. In row 1, en's X against b is yellow, but
		' fr's X against en's X is not. In row 2, fr's c against the empty en cell is yellow,
		' while the empty cell against c is not.
		Assert.Equal({({False, False}), ({True, False}), ({False, True}), ({False, True})}, aYellow)
	End Sub

	<Fact>
	Public Sub CloseColumnRenamesTheRestAndReturnsTheFileToTheSelector()
		Dim frm As frmMain = OpenMain("Hallo", "en", "Hello", "fr", "Bonjour")
		OpenNeighbour(frm, "en")
		OpenNeighbour(frm, "fr")
		frm.dgv.CurrentCell = frm.dgv(2, 0)
		frm.tb.Text = "Salut"

		' A left click 10 pixels inside the right edge of column 1, near its top, closes that
		' column.
		ClickGrid(frm, MouseButtons.Left, frm.dgv.GetColumnDisplayRectangle(1, False).Right - 10, 5)

		Assert.Equal({"file0", "file1"}, frm.dgv.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.Name))
		Assert.Equal("fr", frm.dgv.Columns(1).HeaderText)
		Assert.Equal({"en"}, Selector(frm).lb.Items.Cast(Of String)())
		Assert.True(frm.cbStoreCfg.Enabled)

		' Bonjour is fr's text on disk, so after this edit closing fr leaves nothing unsaved.
		frm.tb.Text = "Bonjour"
		ClickGrid(frm, MouseButtons.Left, frm.dgv.GetColumnDisplayRectangle(1, False).Right - 10, 5)

		Assert.Equal(1, frm.dgv.ColumnCount)
		Assert.False(frm.cbStoreCfg.Enabled)
	End Sub
End Class
