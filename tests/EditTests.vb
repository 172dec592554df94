''' <summary>
''' These tests check the ways a cell's text is changed: the main text box, the grid's own editor
''' and the multi-line editor. They also check how saving and refreshing treat the result;
''' cbStoreCfg.Enabled shows whether anything is unsaved.
''' </summary>
Public Class EditTests
	<Fact>
	Public Sub TextBoxAndGridEditorWriteTheCell()
		Dim frm As frmMain = OpenMain("Hallo" & vbCrLf & "Welt")
		frm.dgv.CurrentCell = frm.dgv(0, 1)

		frm.tb.Text = "Erde"

		Assert.Equal("Erde", frm.dgv(0, 1).Value)
		Assert.True(frm.cbStoreCfg.Enabled)

		frm.dgv.CurrentCell = frm.dgv(0, 0)
		' Disabled by hand so that the assert below proves that the editor's key-up enabled it
		' again.
		frm.cbStoreCfg.Enabled = False
		frm.dgv.BeginEdit(False)
		Dim tbEditor As TextBox = CType(frm.dgv.EditingControl, TextBox)
		tbEditor.Text = "Servus"
		' OnKeyUp is protected, so it is invoked through reflection to raise the editor's KeyUp.
		CallMember(tbEditor, "OnKeyUp", New KeyEventArgs(Keys.S))

		Assert.Equal("Servus", frm.tb.Text)
		Assert.True(frm.cbStoreCfg.Enabled)
	End Sub

	<Fact>
	Public Sub MultiLineEditorShowsLineBreaksAndWritesBack()
		Dim frm As frmMain = OpenMain("ab")
		Dim frmEdit As Form = CType(GetMember(frm, "m_frmMultiLineEdit"), Form)
		Dim tbEdit As TextBox = CType(frmEdit.Controls(0), TextBox)
		frm.tb.SelectionStart = 1

		' Enter at caret 1 inserts the two characters \n instead of a line break and opens the
		' multi-line editor.
		CallMember(frm, "tb_KeyDown", frm.tb, New KeyEventArgs(Keys.Enter))

		Assert.Equal("a\nb", frm.tb.Text)
		Assert.True(frmEdit.Visible)
		Assert.Equal("a" & vbCrLf & "b", tbEdit.Text)
		' 3 is 1 for a plus 2 for \n, the same offset as after a and CR LF in the editor.
		Assert.Equal(3, tbEdit.SelectionStart)

		tbEdit.Text = "x" & vbCrLf & "y"

		' An edit in the editor comes back in \n form and reaches both tb and the cell.
		Assert.Equal("x\ny", frm.tb.Text)
		Assert.Equal("x\ny", frm.dgv(0, 0).Value)

		frmEdit.Hide()
		frm.cbMultiLineEdit.PerformClick()

		Assert.True(frmEdit.Visible)
		Assert.Equal("x" & vbCrLf & "y", tbEdit.Text)
	End Sub

	<Fact>
	Public Sub SaveWritesEveryColumnAndLeavesNothingUnsaved()
		Dim frm As frmMain = OpenMain("Hallo" & vbCrLf & "Welt", "en", "Hello")
		OpenNeighbour(frm, "en")
		frm.dgv.CurrentCell = frm.dgv(1, 1)
		frm.tb.Text = "World"

		frm.cbStoreCfg.PerformClick()

		' Lines are joined with CR LF with no line end after the last one; en gains its second
		' line from the edited cell.
		Assert.Equal("Hallo" & vbCrLf & "Welt", File.ReadAllText(StartFile))
		Assert.Equal("Hello" & vbCrLf & "World", File.ReadAllText(LangFile("en")))
		Assert.False(frm.cbStoreCfg.Enabled)
		' OpenFilesHaveChanges is private and read through reflection; a save clears it, and the
		' next edit sets it again.
		Assert.False(CBool(CallMember(frm, "OpenFilesHaveChanges")))
		frm.tb.Text = "Earth"
		Assert.True(CBool(CallMember(frm, "OpenFilesHaveChanges")))
	End Sub

	<Fact>
	Public Sub RefreshMarksCellsThatDifferFromTheirLeftNeighbour()
		Dim frm As frmMain = OpenMain("Hallo" & vbCrLf & "Welt", "en", "Hello" & vbCrLf & "Welt")
		OpenNeighbour(frm, "en")
		frm.dgv.CurrentCell = frm.dgv(1, 0)
		frm.tb.Text = "Hallo"
		' Written straight to Value, bypassing tb; after Refresh it is yellow because World
		' differs from Welt.
		frm.dgv(1, 1).Value = "World"

		frm.cbRefresh.PerformClick()
		frm.dgv.CurrentCell = frm.dgv(0, 0)

		Assert.Equal(Color.White, frm.dgv(1, 0).Style.BackColor)
		Assert.Equal(Color.Yellow, frm.dgv(1, 1).Style.BackColor)
	End Sub
End Class
