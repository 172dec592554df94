''' <summary>
''' These tests use the popup menu of a column's first cell. Item 0 refreshes the marks, 1 resets
''' the selected cells, 2 finds duplicates and 5 removes trailing placeholders; AddRows is called
''' directly.
''' </summary>
Public Class MenuTests
	<Fact>
	Public Sub MenuFindsDuplicatesInClickedColumn()
		Dim frm As frmMain = OpenMain("a" & vbCrLf & "b" & vbCrLf & "a" & vbCrLf & "a" & vbCrLf & "b" & vbCrLf & "c", "en", "x")
		OpenNeighbour(frm, "en")

		ChooseFromMenu(frm, 0, 2)

		Assert.Equal("Dublettensuche in Datei " & CStr(frm.dgv.Columns(0).HeaderCell.Tag) & vbCrLf &
			"Es wurden 2 Dubletten von 'a' gefunden" & vbCrLf &
			"Es wurde 1 Dublette von 'b' gefunden" & vbCrLf &
			"Insgesamt 2 Einträge mit Dubletten gefunden", frm.rtbStatus.Text)
		' a stands in rows 0, 2 and 3 and b in rows 1 and 4; each repeat is red, but each first
		' occurrence is not.
		Assert.Equal({False, False, True, True, True, False}, Enumerable.Range(0, 6).Select(Function(lRow) frm.dgv(0, lRow).Style.BackColor = Color.Red))

		ChooseFromMenu(frm, 1, 2)

		Assert.Equal("Es wurden keine Dubletten gefunden", frm.rtbStatus.Text)
	End Sub

	<Fact>
	Public Sub MenuResetsSelectedCellsAndRefreshes()
		Dim frm As frmMain = OpenMain("a" & vbCrLf & "b" & vbCrLf & "c", "en", "a" & vbCrLf & "x" & vbCrLf & "c")
		OpenNeighbour(frm, "en")
		frm.dgv.CurrentCell = frm.dgv(1, 1)
		frm.dgv(1, 2).Selected = True
		' Mono's grid opens the current cell for editing on a right click.
		frm.dgv.BeginEdit(False)

		' The selected cells of column 1, rows 1 and 2, get their row placeholders.
		ChooseFromMenu(frm, 1, 1)
		frm.dgv.CurrentCell = frm.dgv(0, 0)

		Assert.Equal({"a", "#0002#", "#0003#"}, Column(frm, 1))
		Assert.True(frm.cbStoreCfg.Enabled)

		ChooseFromMenu(frm, 1, 0)

		' Refresh compares #0003# with c to its left and marks it yellow.
		Assert.Equal(Color.Yellow, frm.dgv(1, 2).Style.BackColor)
	End Sub

	<Fact>
	Public Sub CutRowsRemovesTrailingPlaceholdersButNotFromIndexFiles()
		Dim frm As frmMain = OpenMain("a" & vbCrLf & "#0002#" & vbCrLf & "c" & vbCrLf & "#0004#" & vbCrLf,
			"en", "a" & vbCrLf & "b" & vbCrLf & "#0003#",
			"de.indizes", "1" & vbCrLf & "2" & vbCrLf & "3" & vbCrLf & "4" & vbCrLf & "#0005#")
		OpenNeighbour(frm, "en")
		OpenNeighbour(frm, "de.indizes")

		ChooseFromMenu(frm, 0, 5)

		' Only placeholders at the end of a column are cleared: #0004# becomes empty, and #0002#
		' before c stays. Row 4 is Nothing, and the grid keeps the five rows of de.indizes.
		Assert.Equal({"a", "#0002#", "c", "", Nothing}, Column(frm, 0))
		' en loses its trailing #0003# the same way.
		Assert.Equal({"a", "b", "", Nothing, Nothing}, Column(frm, 1))
		' The .indizes file keeps its trailing placeholder.
		Assert.Equal({"1", "2", "3", "4", "#0005#"}, Column(frm, 2))
	End Sub

	<Fact>
	Public Sub AddRowsFillsEveryColumnWithPlaceholders()
		Dim frm As frmMain = OpenMain("a", "en", "b")
		OpenNeighbour(frm, "en")

		CallMember(frm, "AddRows", 2)
		' Zero adds no row.
		CallMember(frm, "AddRows", 0)

		Assert.Equal({"a", "#0002#", "#0003#"}, Column(frm, 0))
		Assert.Equal({"b", "#0002#", "#0003#"}, Column(frm, 1))
	End Sub
End Class
