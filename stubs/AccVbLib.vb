' Stand-in for the AccVbLib library: module AccVbLib and class Win32, with only the members that
' LorreTec calls, written from their callers.
Namespace AccVbLib

	Public Module AccVbLib

		Public Event evTerminate(ByVal sCause As String)

		' Kept open and locked while the program runs, so that a second copy finds the lock taken.
		Private m_oRunningLock As FileStream
		' The cell of the last hit, where F3 goes on behind it.
		Private m_oLastHit As DataGridViewCell
		'############################################################################
		Public Function AccVb_AppIsRunning() As Boolean
			If m_oRunningLock IsNot Nothing Then Return False
			Dim sName As String = Process.GetCurrentProcess().ProcessName
			Dim oLock As New FileStream(Path.Combine(Path.GetTempPath(), sName & ".running"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
			Try
				oLock.Lock(0, 1)
				m_oRunningLock = oLock
				Return False
			Catch ex As IOException
				oLock.Close()
				RaiseEvent evTerminate(sName & " läuft bereits.")
				Return True
			End Try
		End Function
		'############################################################################
		Public Function AccVb_GetAppBits() As Integer
			Return If(Environment.Is64BitProcess, 64, 32)
		End Function
		'############################################################################
		' A byte-order mark picks the encoding; without one the bytes are read as UTF-8 when they are
		' valid UTF-8, else as Windows-1252, which maps every byte. Bytes that do not fit the encoding
		' of a byte-order mark become U+FFFD and the conversion counts as failed, but the text is
		' given back whole, whatever bBreakOnFirstError and bIgnoreUnconvertible ask.
		Public Function AccVb_LoadStringFromFile(ByVal sFile As String, ByVal bBreakOnFirstError As Boolean, ByVal bIgnoreUnconvertible As Boolean, ByRef bConversionSuccessful As Boolean, ByVal oEncoding As Encoding, ByRef sMessage As String) As String
			Dim aBytes() As Byte
			bConversionSuccessful = False
			Try
				aBytes = File.ReadAllBytes(sFile)
			Catch ex As Exception
				sMessage = ex.Message
				Return ""
			End Try
			Dim sText As String
			Try
				Using oReader As New StreamReader(New MemoryStream(aBytes), If(oEncoding, New UTF8Encoding(False, True)), True)
					sText = oReader.ReadToEnd()
				End Using
			Catch ex As DecoderFallbackException
				sText = Encoding.GetEncoding(1252).GetString(aBytes)
			End Try
			bConversionSuccessful = Not sText.Contains(ChrW(&HFFFD))
			Return sText
		End Function
		'############################################################################
		Public Function AccVb_StoreStringIntoFile(ByVal sContent As String, ByVal sFile As String, ByVal bOverwrite As Boolean, ByVal bUnicode As Boolean, ByVal oEncoding As Encoding, ByRef sMessage As String) As Boolean
			If Not bOverwrite AndAlso File.Exists(sFile) Then
				sMessage = "Die Datei " & sFile & " existiert bereits."
				Return False
			End If
			Try
				' Without bUnicode the text is written as UTF-8 without a byte-order mark, which
				' AccVb_LoadStringFromFile reads back unchanged.
				File.WriteAllText(sFile, sContent, If(bUnicode, New UTF8Encoding(True), If(oEncoding, New UTF8Encoding(False))))
				Return True
			Catch ex As Exception
				sMessage = ex.Message
				Return False
			End Try
		End Function
		'############################################################################
		Public Sub AccVb_Display(ByVal oForm As Form, ByVal bAtMousePosition As Boolean, ByVal lOffsetX As Integer, ByVal lOffsetY As Integer, ByVal bModal As Boolean)
			If bAtMousePosition Then
				oForm.StartPosition = FormStartPosition.Manual
				oForm.Location = New Point(Cursor.Position.X + lOffsetX, Cursor.Position.Y + lOffsetY)
			End If
			If bModal Then
				oForm.ShowDialog()
			Else
				oForm.Show()
				oForm.BringToFront()
				oForm.Activate()
			End If
		End Sub
		'############################################################################
		' Searches the cell texts from the current cell on, left to right and then down. A new
		' search asks for the text first; F3 goes on behind the last hit in the same cell.
		Public Sub AccVb_Search(ByVal dgv As DataGridView, ByVal sTitle As String, ByRef sFind As String, ByRef lStartSearchPos As Integer, ByVal bNewSearch As Boolean)
			If bNewSearch Then sFind = InputBox("Suchen nach:", sTitle, sFind)
			If sFind = "" Then Exit Sub
			Dim lCol As Integer = 0
			Dim lRow As Integer = 0
			Dim lPos As Integer = 1
			If dgv.CurrentCell IsNot Nothing Then
				lCol = dgv.CurrentCell.ColumnIndex
				lRow = dgv.CurrentCell.RowIndex
				If Not bNewSearch AndAlso dgv.CurrentCell Is m_oLastHit Then lPos = lStartSearchPos + 1
			End If
			Do While lRow < dgv.RowCount
				Do While lCol < dgv.ColumnCount
					Dim lHit As Integer = InStr(lPos, CStr(dgv(lCol, lRow).Value), sFind, CompareMethod.Text)
					If lHit > 0 Then
						m_oLastHit = dgv(lCol, lRow)
						dgv.CurrentCell = m_oLastHit
						lStartSearchPos = lHit
						' The cell opens once the caller has taken the result, as its
						' EditingControlShowing handler expects.
						dgv.BeginInvoke(New MethodInvoker(Sub() dgv.BeginEdit(False)))
						Exit Sub
					End If
					lPos = 1
					lCol += 1
				Loop
				lCol = 0
				lRow += 1
			Loop
			lStartSearchPos = 0
			MsgBox("'" & sFind & "' wurde nicht gefunden.", MsgBoxStyle.Information, sTitle)
		End Sub
		'############################################################################
		' Lines of the clipboard's text go down the rows, tab-separated parts across the columns;
		' what falls outside the grid is dropped.
		Public Sub AccVb_PasteClipboard(ByVal dgv As DataGridView, ByVal bSelectPasted As Boolean)
			If dgv.CurrentCell Is Nothing OrElse Not Clipboard.ContainsText() Then Exit Sub
			' An edit in progress is ended first, so that it is not committed over the pasted text.
			dgv.EndEdit()
			Dim sText As String = Clipboard.GetText().Replace(vbCrLf, vbLf)
			' A line end after the last line closes it and starts no new one.
			If sText.EndsWith(vbLf) Then sText = sText.Substring(0, sText.Length - 1)
			Dim lFirstCol As Integer = dgv.CurrentCell.ColumnIndex
			Dim lFirstRow As Integer = dgv.CurrentCell.RowIndex
			Dim loPasted As New List(Of DataGridViewCell)
			Dim asLines() As String = sText.Split(CChar(vbLf))
			For lLine As Integer = 0 To Math.Min(asLines.Length, dgv.RowCount - lFirstRow) - 1
				Dim asParts() As String = asLines(lLine).Split(CChar(vbTab))
				For lPart As Integer = 0 To Math.Min(asParts.Length, dgv.ColumnCount - lFirstCol) - 1
					dgv(lFirstCol + lPart, lFirstRow + lLine).Value = asParts(lPart)
					loPasted.Add(dgv(lFirstCol + lPart, lFirstRow + lLine))
				Next
			Next
			If bSelectPasted Then
				dgv.CurrentCell = loPasted(loPasted.Count - 1)
				dgv.ClearSelection()
				For Each oCell As DataGridViewCell In loPasted
					oCell.Selected = True
				Next
			End If
		End Sub
	End Module
	'############################################################################
	Public Class Win32
		Public Shared Function SetCurrentDirectory(ByVal sPath As String) As Boolean
			Try
				Directory.SetCurrentDirectory(sPath)
				Return True
			Catch ex As Exception
				Return False
			End Try
		End Function
	End Class
End Namespace
