Imports System.Reflection

' Starts frmMain as the program does, from the start file that this process was given, and
' reaches what the user cannot reach through a control.
Module MainWindow
	Public ReadOnly StartFile As String = Command()
	Public ReadOnly Folder As String = Path.GetDirectoryName(StartFile)

	' Writes the start file and its neighbours (name, content, name, content, ...) as the only
	' .lang files of the folder, then creates and shows frmMain.
	Function OpenMain(ByVal sStartContent As String, ParamArray asNeighbours() As String) As frmMain
		For Each sFile As String In Directory.GetFiles(Folder, "*.lang")
			File.Delete(sFile)
		Next
		File.WriteAllText(StartFile, sStartContent)
		For lIdx As Integer = 0 To asNeighbours.Length - 1 Step 2
			File.WriteAllText(LangFile(asNeighbours(lIdx)), asNeighbours(lIdx + 1))
		Next
		Dim frm As New frmMain()
		frm.Show()
		Application.DoEvents()
		Return frm
	End Function

	Function LangFile(ByVal sName As String) As String
		Return Path.Combine(Folder, sName & ".lang")
	End Function

	Function Column(ByVal frm As frmMain, ByVal lCol As Integer) As String()
		Return Enumerable.Range(0, frm.dgv.RowCount).Select(Function(lRow) CStr(frm.dgv(lCol, lRow).Value)).ToArray()
	End Function

	Function Selector(ByVal frm As frmMain) As frmFileSelector
		Return CType(GetMember(frm, "m_oFileSelector"), frmFileSelector)
	End Function

	' Opens a file of the folder the way the user does, by clicking its name in the file selector.
	Sub OpenNeighbour(ByVal frm As frmMain, ByVal sName As String)
		Selector(frm).lb.SelectedIndex = Selector(frm).lb.Items.IndexOf(sName)
	End Sub

	' Clicks a mouse button over the grid at (x, y).
	Sub ClickGrid(ByVal frm As frmMain, ByVal oButton As MouseButtons, ByVal x As Integer, ByVal y As Integer)
		CallMember(frm, "dgv_MouseUp", frm.dgv, New MouseEventArgs(oButton, 1, x, y, 0))
	End Sub

	' Right-clicks the first cell of a column and clicks an item of the popup menu.
	Sub ChooseFromMenu(ByVal frm As frmMain, ByVal lCol As Integer, ByVal lItemNr As Integer)
		Dim rCell As Rectangle = frm.dgv.GetCellDisplayRectangle(lCol, 0, False)
		ClickGrid(frm, MouseButtons.Right, rCell.X + 5, rCell.Y + 5)
		CType(CType(GetMember(frm, "m_oPopupMenu"), Form).Controls(lItemNr), Button).PerformClick()
	End Sub

	' Presses a key in the grid and lets the grid's deferred handling run.
	Sub PressKey(ByVal frm As frmMain, ByVal eKey As Keys)
		CallMember(frm, "dgv_KeyDown", frm.dgv, New KeyEventArgs(eKey))
		Application.DoEvents()
	End Sub

	Function GetMember(ByVal o As Object, ByVal sName As String) As Object
		Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
		Dim oProperty As PropertyInfo = o.GetType().GetProperty(sName, flags)
		If oProperty IsNot Nothing Then Return oProperty.GetValue(o)
		Return o.GetType().GetField(sName, flags).GetValue(o)
	End Function

	Sub SetMember(ByVal o As Object, ByVal sName As String, ByVal oValue As Object)
		o.GetType().GetField(sName, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(o, oValue)
	End Sub

	Function CallMember(ByVal o As Object, ByVal sName As String, ParamArray aArgs() As Object) As Object
		Return o.GetType().GetMethod(sName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, aArgs)
	End Function
End Module
