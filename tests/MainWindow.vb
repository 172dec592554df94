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

	Function GetMember(ByVal o As Object, ByVal sName As String) As Object
		Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
		Dim oProperty As PropertyInfo = o.GetType().GetProperty(sName, flags)
		If oProperty IsNot Nothing Then Return oProperty.GetValue(o)
		Return o.GetType().GetField(sName, flags).GetValue(o)
	End Function

	Function CallMember(ByVal o As Object, ByVal sName As String, ParamArray aArgs() As Object) As Object
		Return o.GetType().GetMethod(sName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, aArgs)
	End Function
End Module
