''' <summary>
''' A form that shows a set of line-based ".lang" files side by side in one grid, one column per
''' file and one row per line, so that line N of every file can be compared and edited. The
''' constructor takes the first file from the command line; more files arrive from the file selector
''' and analysis windows through AddFile, and closing a column hands its file back to the selector.
''' cbStoreCfg.Enabled serves as the shared unsaved-changes flag: edits set it, StoreColumn writes
''' columns back to disk, and closing the form or a column asks before discarding. The current cell
''' is highlighted by saving its four colors in m_ptOldcell/m_aOldColors and restoring them on the
''' next cell change, so any routine that recolors cells must also update m_aOldColors(0). Grid key
''' presses are queued with BeginInvoke and run after the grid has finished its own key handling.
''' </summary>
Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Directory of the file given on the command line; it is shown in the title and passed to the
	''' file selector.
	''' </summary>
	Dim m_sWorkingDir As String
	'############################################################################
	Dim WithEvents m_oFileSelector As frmFileSelector
	''' <summary>
	''' Number of file columns loaded so far; AddFile uses it as the index of the next column and
	''' names that column "file" &amp; m_lFileCnt, and CloseColumn lowers it again.
	''' </summary>
	Dim m_lFileCnt As Integer
	'============================================================================
	Dim m_bForminitialized As Boolean = False
	'----------------------------------------------------------------------------
	Dim m_tbGrid As System.Windows.Forms.TextBox
	''' <summary>
	''' Search state shared with AccVb_Search: the search text, a flag that a hit is pending, and
	''' the start position of the hit.
	''' </summary>
	Dim m_sFind As String = ""
	''' <summary>
	''' Set after a search that has a non-empty m_sFind; dgv_EditingControlShowing then selects the
	''' hit in tb and clears this flag.
	''' </summary>
	Dim m_bSuche As Boolean = False
	''' <summary>
	''' 1-based position of the hit inside the cell text; dgv_EditingControlShowing subtracts 1 to
	''' select it in tb.
	''' </summary>
	Dim m_lStartSearchPos As Integer = 0
	'############################################################################
	Dim m_ptOldcell As System.Drawing.Point
	''' <summary>
	''' Saved colors of the highlighted cell: 0 BackColor, 1 SelectionBackColor, 2 ForeColor, 3
	''' SelectionForeColor, in the order RestoreColor writes them back.
	''' </summary>
	Dim m_aOldColors() As Color = New Color(3) {}
	Dim m_ptPositionBeforeInsert As System.Drawing.Point
	'############################################################################
	Dim WithEvents m_oPopupMenu As AccVbLib.frmPopupMenu
	'----------------------------------------------------------------------------
	Dim m_lContextColumn As Integer
	'============================================================================
	Dim m_losDubletten As List(Of String)
	Dim m_sLastInsert As String
	'============================================================================
	Dim WithEvents m_frmAnalyse As frmAnalyse
	''' <summary>
	''' True when Enter was pressed on the last row; it is read later by EnterPressed, after the
	''' grid has already moved the current cell.
	''' </summary>
	Dim m_bBottom As Boolean = False
	'============================================================================
	Dim m_colProjektNotLanguageFile As Color = Color.Red
	Dim m_colLanguageFileNotProjekt As Color = Color.BlueViolet
	'============================================================================
	Dim WithEvents m_frmMultiLineEdit As New AccVbLib.frmMultiLineTextEdit
	'============================================================================
	Public Sub New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
		m_bForminitialized = True
		' initialize m_oldcell to 0 and  restore colors abfangen index kann nicht negativ sein
		m_ptOldcell = New Point(0, 0)
		' Default colors so that the first RestoreColor, which targets cell (0,0), writes plain
		' colors.
		m_aOldColors = {Color.White, Color.FromKnownColor(KnownColor.Highlight), Color.Black, Color.White}

		m_frmAnalyse = New frmAnalyse

		' TerminateHandler is also hooked to the library's termination event, so that event closes
		' the form and ends the process as well.
		AddHandler AccVbLib.AccVbLib.evTerminate, AddressOf TerminateHandler
		AccVbLib.AccVbLib.AccVb_AppIsRunning()

		Try
			Dim sFileName As String
			' Command() returns the argument text without the program name, so an empty string
			' means no file was given.
			sFileName = Command()

			If Len(sFileName) = 0 Then
				MsgBox("Beim Start von " & Application.ProductName & " müssen Pfad/Name der zu bearbeitenden Datei als Parameter in der Kommandozeile übergeben werden!", MsgBoxStyle.Information, Application.ProductName & " Ver. " & Application.ProductVersion)
				TerminateHandler("Abbruch: Fehlender Kommandozeilen-Parameter.")
			End If

			' A path quoted as a whole has its outer quotes removed: for example "de.lang" in
			' quotes (length 9) becomes Mid(…, 2, 7) = de.lang. A single quote character, or an
			' opening quote without a closing one, ends the program.
			If Strings.Left(sFileName, 1) = """" Then
				If Len(sFileName) < 2 Then
					MsgBox("Unzulässiges Argument:" & Chr(13) & sFileName)
					TerminateHandler("Abbruch: Unzulässiges Argument")
				ElseIf Strings.Right(sFileName, 1) = """" Then
					sFileName = Mid(sFileName, 2, Len(sFileName) - 2)
				Else
					MsgBox("Unzulässiges Argument:" & Chr(13) & sFileName)
					TerminateHandler("Abbruch: Unzulässiges Argument")
				End If
			End If

			' ##################################################################################################################
			' ------------------------------------------------------------------------------------------------------------------
			If IO.File.Exists(sFileName) Then
				If System.IO.Path.GetExtension(sFileName) = ".lang" Then
					' GetFullPath resolves a relative argument first, so the working directory is
					' always absolute.
					m_sWorkingDir = IO.Path.GetDirectoryName(IO.Path.GetFullPath(sFileName))

					Dim sAbsoluteFile As String
					' AddFile expects the path without the extension and appends ".lang" itself.
					sAbsoluteFile = m_sWorkingDir + IO.Path.DirectorySeparatorChar + IO.Path.GetFileNameWithoutExtension(sFileName)
					AddFile(sAbsoluteFile)

					m_oFileSelector = New frmFileSelector(m_sWorkingDir)
					' The file already shown is taken out of the selector's list so it cannot be
					' opened a second time; CloseColumn puts it back.
					m_oFileSelector.RemoveFileFromList(IO.Path.GetFileNameWithoutExtension(sFileName))

					' The order of these items sets the item numbers 0 to 5 that
					' m_oPopupMenu_Selected switches on, so adding or moving an item needs both
					' places changed.
					m_oPopupMenu = New AccVbLib.frmPopupMenu("")
					m_oPopupMenu.AddItem("Refresh", &HD4D0C8)
					m_oPopupMenu.AddItem("Markierte Zellen auf Index zurücksetzen", &HD4D0C8)
					m_oPopupMenu.AddItem("Dubletten suchen", &HD4D0C8)
					m_oPopupMenu.AddItem("Projekt analysieren...", &HD4D0C8)
					m_oPopupMenu.AddItem("Zeilen hinzufügen...", &HD4D0C8)
					m_oPopupMenu.AddItem("Zeilen abschneiden", &HD4D0C8)
					m_losDubletten = New List(Of String)
				Else
					MsgBox("Es können nur Dateien mit der Endung .lang eingelesen werden")
					TerminateHandler("Abbruch: Ungültige Datei Erweiterung")
				End If
			Else
				MsgBox("Die als Argument angegebene Datei " & Chr(13) & sFileName & Chr(13) & "wurde nicht gefunden!")
				TerminateHandler("Abbruch: Datei nicht gefunden")
			End If
			' ==================================================================================================================
			' ##################################################################################################################
		Catch exp As Exception
			MsgBox(exp.ToString())
		End Try
	End Sub
	'############################################################################
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' The title shows "x64" when AccVb_GetAppBits returns 64 and "x86" for any other value.
		Text = " Melnorel Multi Language Editor Ver. " & Application.ProductVersion & _
				" x" & If(AccVbLib.AccVbLib.AccVb_GetAppBits = 64, "64", "86") & " - Synoptical View - " + m_sWorkingDir
	End Sub
	'############################################################################
	Private Sub frmMain_Shown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown
		' The file selector opens 20 pixels below and right of the main window's top-left corner,
		' once the main window is first visible.
		m_oFileSelector.Top = Me.Top + 20
		m_oFileSelector.Left = Me.Left + 20
		m_oFileSelector.Show()
		m_oFileSelector.Activate()
	End Sub
	'############################################################################
	Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles Me.FormClosing
		' An enabled Save button means unsaved edits, so only then is the user asked; End then
		' ends the whole process, including the other windows.
		If cbStoreCfg.Enabled Then
			If MsgBox("Änderungen vor dem Schließen speichern?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
				cbStoreCfg_Click(cbStoreCfg, New EventArgs())
			End If
		End If
		End
	End Sub
	'############################################################################
	Private Sub cbOpenFiles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbOpenFiles.Click
		m_oFileSelector.Show()
		m_oFileSelector.Focus()
	End Sub
	'############################################################################
	Private Sub cbStoreCfg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbStoreCfg.Click
		' Every column is written back, including unchanged ones, and the Save button is disabled
		' afterwards.
		For lIdx As Integer = 0 To dgv.ColumnCount - 1
			StoreColumn(lIdx)
		Next
		cbStoreCfg.Enabled = False
	End Sub
	'############################################################################
	Private Sub cbRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbRefresh.Click
		' reset all cells of the first column to white
		For lRow As Integer = 0 To dgv.RowCount - 1
			dgv(0, lRow).Style.BackColor = System.Drawing.Color.White
			' When the highlighted cell is recolored, its saved color is updated too, or
			' RestoreColor would bring back the old color when the cell is left.
			If m_ptOldcell.X = 0 And m_ptOldcell.Y = lRow Then m_aOldColors(0) = System.Drawing.Color.White
		Next lRow
		'----------------------------------------------------------------------------
		' compare each column with its left neighbour
		' compare from the 2nd column on - the 1st has no left neighbour
		For i32Col As Integer = 1 To dgv.ColumnCount - 1
			' Values are compared as strings, so a Nothing cell and an empty cell count as equal.
			For lRow As Integer = 0 To dgv.RowCount - 1
				If CStr(dgv(i32Col - 1, lRow).Value) <> CStr(dgv(i32Col, lRow).Value) Then
					dgv(i32Col, lRow).Style.BackColor = System.Drawing.Color.Yellow
					If m_ptOldcell.X = i32Col And m_ptOldcell.Y = lRow Then m_aOldColors(0) = System.Drawing.Color.Yellow
				Else
					dgv(i32Col, lRow).Style.BackColor = System.Drawing.Color.White
					If m_ptOldcell.X = i32Col And m_ptOldcell.Y = lRow Then m_aOldColors(0) = System.Drawing.Color.White
				End If
			Next lRow
		Next i32Col
		' A cell whose style alone changed is not always redrawn by itself.
		dgv.Refresh()
	End Sub
	'############################################################################
	Private Sub dgv_CurrentCellChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dgv.CurrentCellChanged
		' The previous cell gets its saved colors back before the new cell's colors are saved, so
		' the highlight never ends up saved as a real color.
		RestoreColor()

		' X is -1 when there is no current cell, such as while columns are removed; nothing is
		' saved then.
		If dgv.CurrentCellAddress.X > -1 Then
			m_ptOldcell = dgv.CurrentCellAddress
			m_aOldColors(0) = dgv.CurrentCell.Style.BackColor
			m_aOldColors(1) = dgv.CurrentCell.Style.SelectionBackColor
			m_aOldColors(2) = dgv.CurrentCell.Style.ForeColor
			m_aOldColors(3) = dgv.CurrentCell.Style.SelectionForeColor

			' Normal and selection colors are both set to the same values, so the current cell
			' looks the same whether or not it is selected.
			dgv.CurrentCell.Style.BackColor = Color.LightSkyBlue
			dgv.CurrentCell.Style.SelectionBackColor = Color.LightSkyBlue
			dgv.CurrentCell.Style.ForeColor = Color.Black
			dgv.CurrentCell.Style.SelectionForeColor = Color.Black


			' Shows the cell text in tb; tb_TextChanged finds it unchanged, so setting it does not
			' set the unsaved flag.
			If Not tb Is Nothing Then
				tb.Text = CStr(dgv.CurrentCell.Value)
			End If
		End If
	End Sub
	'############################################################################
	Private Delegate Sub gridKeydownDelegate()
	'############################################################################
	Private Sub dgv_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv.KeyDown
		' KeyData holds the key together with its modifiers, so the Ctrl cases match only Ctrl
		' plus that letter with no other modifier.
		Select Case e.KeyData
			Case Keys.Enter
				' The last-row check has to happen here, because by the time EnterPressed runs the
				' grid has already moved the current cell.
				If dgv.CurrentCellAddress.Y = dgv.RowCount - 1 Then
					m_bBottom = True
				Else
					m_bBottom = False
				End If
				' BeginInvoke queues each action until the grid's own key handling is done, so the
				' action sees the cell position and selection that result from it.
				BeginInvoke(New gridKeydownDelegate(AddressOf EnterPressed))
			Case Keys.F Or Keys.Control
				BeginInvoke(New gridKeydownDelegate(AddressOf CtrlFPressed))
			Case Keys.C Or Keys.Control
				BeginInvoke(New gridKeydownDelegate(AddressOf CtrlCPressed))
			Case Keys.V Or Keys.Control
				BeginInvoke(New gridKeydownDelegate(AddressOf CtrlVPressed))
			Case Keys.L Or Keys.Control
				BeginInvoke(New gridKeydownDelegate(AddressOf CtrlLPressed))
			' Delete resets the selected cells to their line placeholder instead of leaving them
			' empty; see DelPressed.
			Case Keys.Delete
				BeginInvoke(New gridKeydownDelegate(AddressOf DelPressed))
			Case Keys.F1
				BeginInvoke(New gridKeydownDelegate(AddressOf F1Pressed))
			Case Keys.F3
				BeginInvoke(New gridKeydownDelegate(AddressOf F3Pressed))
		End Select
	End Sub
	'############################################################################
	Private Sub dgv_EditingControlShowing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv.EditingControlShowing
		' The grid reuses one editing TextBox, so the handler is taken off first to keep it from
		' being attached more than once.
		If Not m_tbGrid Is Nothing Then
			RemoveHandler m_tbGrid.KeyUp, AddressOf dgvtb_KeyUp
		End If
		m_tbGrid = eventArgs.Control
		' A pending search hit is shown in tb with the found text selected; m_lStartSearchPos is
		' 1-based, so a hit at position 5 selects from index 4 for Len(m_sFind) characters.
		If m_bSuche And m_lStartSearchPos > 0 Then
			tb.Text = m_tbGrid.Text
			tb.Focus()
			tb.Select(m_lStartSearchPos - 1, Len(m_sFind))
			m_bSuche = False
		End If
		If Not m_tbGrid Is Nothing Then
			AddHandler m_tbGrid.KeyUp, AddressOf dgvtb_KeyUp
		End If
	End Sub
	'############################################################################
	Private Sub dgvtb_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		If Not tb Is Nothing Then
			' Each key released in the cell editor copies the editor text to tb and marks the data
			' as changed, so tb tracks what is typed before the edit is committed.
			tb.Text = CType(sender, System.Windows.Forms.TextBox).Text
		End If
		cbStoreCfg.Enabled = True
	End Sub
	'############################################################################
	Private Sub dgv_CellPainting(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgv.CellPainting
		' A regular-style copy of the row header font is used for all three header kinds and
		' disposed at the end.
		Dim composedFont As Font = CType(eventSender, System.Windows.Forms.DataGridView).RowHeadersDefaultCellStyle.Font
		Dim fontToSet As New Font(composedFont.FontFamily, composedFont.Size, FontStyle.Regular)

		' Row headers show RowIndex + 1, so the numbers match the 1-based line numbers that the
		' #NNNN# placeholders use.
		If eventArgs.ColumnIndex = -1 And eventArgs.RowIndex >= 0 Then
			' Paint the row header of consecutive, correctly numbered rows

			With eventArgs
				' Text is right-aligned: it is drawn at the right edge minus the measured width
				' and centered vertically by half of the spare height.
				Dim cellSize As SizeF = New SizeF(TextRenderer.MeasureText(CStr(.RowIndex + 1), fontToSet).Width, TextRenderer.MeasureText(CStr(.RowIndex), fontToSet).Height)

				.PaintBackground(.ClipBounds, False)
				Using vBrush As New SolidBrush(CType(eventSender, System.Windows.Forms.DataGridView).RowHeadersDefaultCellStyle.ForeColor) 'this is the brush color of the text
					.Graphics.DrawString((.RowIndex + 1).ToString(), fontToSet, vBrush, .CellBounds.Right - cellSize.Width, .CellBounds.Top + (.CellBounds.Height - cellSize.Height) / 2)
				End Using

				.Handled = True
			End With
		ElseIf eventArgs.ColumnIndex = -1 AndAlso eventArgs.RowIndex = -1 Then
			' Paint the header text of the row header column with "Nr."
			With eventArgs
				Dim cellSize As SizeF = New SizeF(TextRenderer.MeasureText("Nr.", fontToSet).Width, TextRenderer.MeasureText(CStr(.RowIndex), fontToSet).Height)

				.PaintBackground(.ClipBounds, False)
				Using vBrush As System.Drawing.SolidBrush = New SolidBrush(CType(eventSender, System.Windows.Forms.DataGridView).RowHeadersDefaultCellStyle.ForeColor) 'this is the brush color of the text
					.Graphics.DrawString("Nr.", fontToSet, vBrush, .CellBounds.Right - cellSize.Width, .CellBounds.Top + (.CellBounds.Height - cellSize.Height) / 2)
				End Using

				.Handled = True
			End With
		ElseIf eventArgs.RowIndex = -1 Then
			' Paint an "X" at the right edge of each column header for closing the column
			With eventArgs
				Dim cellSize As SizeF = New SizeF(TextRenderer.MeasureText("X", fontToSet).Width, TextRenderer.MeasureText(CStr(.RowIndex), fontToSet).Height)

				.PaintBackground(.ClipBounds, False)
				Using vBrush As System.Drawing.SolidBrush = New SolidBrush(CType(eventSender, System.Windows.Forms.DataGridView).RowHeadersDefaultCellStyle.ForeColor) 'this is the brush color of the text
					.Graphics.DrawString("X", fontToSet, vBrush, .CellBounds.Right - cellSize.Width, .CellBounds.Top + (.CellBounds.Height - cellSize.Height) / 2)
				End Using
				' The column header's own content is painted after the "X", so the file name still
				' appears; dgv_MouseUp and dgv_MouseMove treat the rightmost 20 pixels of the
				' header as the X.
				.PaintContent(.ClipBounds)
				.Handled = True
			End With
		End If
		fontToSet.Dispose()
	End Sub
	'############################################################################
	Private Sub dgv_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles dgv.MouseUp
		Dim ht As DataGridView.HitTestInfo = dgv.HitTest(eventArgs.X, eventArgs.Y)
		Select Case eventArgs.Button
			Case System.Windows.Forms.MouseButtons.Left
				If ht.Type = DataGridViewHitTestType.ColumnHeader Then
					' The displayed rectangle gives the header's visible right edge; a release
					' within the 20 pixels left of it counts as a click on the X.
					Dim maxXpos As Integer = dgv.GetColumnDisplayRectangle(ht.ColumnIndex, False).Right
					If eventArgs.X > maxXpos - 20 AndAlso eventArgs.X < maxXpos Then
						' close the column; unsaved changes are checked before
						CloseColumn(ht.ColumnIndex)
						'We just redraw the widget
						dgv.Refresh()
					End If
				End If
			Case System.Windows.Forms.MouseButtons.Right
				' The column under the pointer is saved for the menu actions; it is -1 outside any
				' column, and MarkDublets and AnalyseProject check that range.
				m_lContextColumn = ht.ColumnIndex
				' A right click may have opened the current cell for editing; ending that edit
				' keeps it from undoing the menu's changes and from showing the editor's own menu.
				dgv.EndEdit()
				' The popup opens near the pointer with the given offsets, and its choice comes
				' back in m_oPopupMenu_Selected.
				AccVbLib.AccVbLib.AccVb_Display(m_oPopupMenu, True, -20, -26, False)
		End Select
	End Sub
	'############################################################################
	Private Sub dgv_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles dgv.MouseMove

		' If we are hovering the upper right corner of a column header
		'     Write a Tooltip

		Dim ht As DataGridView.HitTestInfo = dgv.HitTest(eventArgs.X, eventArgs.Y)

		If ht.Type = DataGridViewHitTestType.ColumnHeader Then
			Dim maxXpos As Integer = dgv.GetColumnDisplayRectangle(ht.ColumnIndex, False).Right
			' Uses the same 20-pixel zone as dgv_MouseUp, so the tooltip appears exactly where a
			' click would close the column.
			If eventArgs.X > maxXpos - 20 AndAlso eventArgs.X < maxXpos Then
				ToolTip1.SetToolTip(dgv, "Diese Spalte schliessen")
				Exit Sub
			End If
		End If
		' Anywhere else on the grid the hint is taken off again.
		If ToolTip1.GetToolTip(dgv) <> "" Then ToolTip1.SetToolTip(dgv, "")
	End Sub
	Private Sub rtbStatus_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbStatus.VisibleChanged
		' The status box is set back to 100 pixels high each time it is shown or hidden.
		rtbStatus.Height = 100
	End Sub
	'############################################################################
	Private Sub tb_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tb.TextChanged
		' TextChanged may fire while InitializeComponent is still running, before the grid is
		' ready, so it is ignored until the constructor sets the flag.
		If Not m_bForminitialized Then Exit Sub
		If dgv.CurrentCell Is Nothing Then
			Exit Sub
		End If
		' Text is written into the cell only when it differs, so echoing cell text into tb does
		' not mark the data as changed.
		If Not dgv.CurrentCell.ReadOnly Then
			If CStr(dgv.CurrentCell.Value) <> tb.Text Then
				dgv.CurrentCell.Value = tb.Text
				cbStoreCfg.Enabled = True
			End If
		End If
	End Sub
	'############################################################################
	Private Sub tb_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tb.KeyDown
		Select Case e.KeyData
			Case Keys.Enter
				Dim lCurrentPosition As Integer
				lCurrentPosition = tb.SelectionStart
				' Enter in tb inserts the two characters backslash and n at the caret, not a real
				' line break; setting tb.Text writes this through tb_TextChanged into the current
				' cell.
				tb.Text = tb.Text.Substring(0, lCurrentPosition) & "\n" & tb.Text.Substring(lCurrentPosition)
				' fill the multiline window with the current cellcontent and show it
				AccVbLib.AccVbLib.AccVb_Display(m_frmMultiLineEdit, False, 0, 0, False)
				m_frmMultiLineEdit.SetBounds(Left + 20, Top + 60, Math.Max(100, Width - 40), 200)
				m_frmMultiLineEdit.SetText(tb.Text, lCurrentPosition + 2)
			Case Keys.F1
				Help()
			Case Keys.F3
				' F3 repeats the search and Ctrl+F starts a new one, the same as the grid's
				' F3Pressed and CtrlFPressed.
				AccVbLib.AccVbLib.AccVb_Search(dgv, Me.Text, m_sFind, m_lStartSearchPos, False)
				If Len(m_sFind) Then
					m_bSuche = True
				End If
			Case Keys.F Or Keys.Control
				AccVbLib.AccVbLib.AccVb_Search(dgv, Me.Text, m_sFind, m_lStartSearchPos, True)
				If Len(m_sFind) Then
					m_bSuche = True
				End If
		End Select
	End Sub
	'############################################################################
	Private Sub TerminateHandler(ByVal sCause As String)
		' End follows Close so the process stops right away, even when called from the constructor
		' before the form is shown.
		Close()
		End
	End Sub
	'############################################################################
	Private Sub m_oFileSelector_FileSelected(ByVal sFileName As String) Handles m_oFileSelector.FileSelected
		' A file chosen in the selector is added as a new rightmost column.
		AddFile(sFileName)
	End Sub
	'############################################################################
	Private Sub m_oPopupMenu_Selected(ByVal eventSender As Object, ByVal lItemNr As Integer) Handles m_oPopupMenu.evSelected
		' Item numbers follow the order in which the constructor added the items.
		Select Case lItemNr
			Case 0 'Refresh'
				cbRefresh_Click(Me, New EventArgs)
			Case 1 'reset all rows to id'
				ResetMarkedCells()
			Case 2 'mark all Dubletten'
				MarkDublets()
			Case 3 'analyse the project'
				AnalyseProject()
			Case 4 'neue Zeilen hinzufügen'
				AddNewRows()
			Case 5 'Zeilen abschneiden'
				CutRows()
		End Select
	End Sub
	'############################################################################
	Private Sub frmAnalyse_FileSelected(ByVal sFileName As String) Handles m_frmAnalyse.evFileSelected
		Dim bFound As Boolean = False
		For lIdx As Integer = 0 To dgv.ColumnCount - 1
			' Column tags hold the full path with ".lang", so an exact match means the file is
			' already shown.
			If CType(dgv.Columns(lIdx).HeaderCell.Tag, String) = sFileName Then
				bFound = True
				Exit For
			End If
		Next lIdx

		If Not bFound Then
			' The ".lang" extension is removed because AddFile appends it again.
			AddFile(System.IO.Directory.GetParent(sFileName).ToString & IO.Path.DirectorySeparatorChar & IO.Path.GetFileNameWithoutExtension(sFileName))
		End If
	End Sub
	'############################################################################
	Private Sub frmAnalyse_ResetCells(ByVal sFileName As String) Handles m_frmAnalyse.evResetCells
		Dim lColIdx As Integer = -1
		'------------------------------------------------------------------------------
		For lIdx As Integer = 0 To dgv.ColumnCount - 1
			If CType(dgv.Columns(lIdx).HeaderCell.Tag, String) = sFileName Then
				lColIdx = lIdx
				Exit For
			End If
		Next lIdx
		'------------------------------------------------------------------------------
		If lColIdx <> -1 Then
			' i runs from 1 to RowCount, so row i - 1 covers every row from 0 to RowCount - 1.
			For i As Integer = 1 To dgv.RowCount
				dgv(lColIdx, i - 1).Style.BackColor = Color.White
				If lColIdx = m_ptOldcell.X And i - 1 = m_ptOldcell.Y Then m_aOldColors(0) = Color.White
			Next i
		Else
			rtbStatus.Text = "Fehler beim Markieren von Zellen: Spalte für Datei " & sFileName & " nicht gefunden."
		End If
	End Sub
	'############################################################################
	Private Sub frmAnalyse_MarkCell(ByVal sFileName As String, ByVal lLine As Integer, ByVal i32Reason As Integer) Handles m_frmAnalyse.evMarkCell
		Dim lColIdx As Integer = -1
		'------------------------------------------------------------------------------
		For lColumnIdx As Integer = 0 To dgv.ColumnCount - 1
			If CType(dgv.Columns(lColumnIdx).HeaderCell.Tag, String) = sFileName Then
				lColIdx = lColumnIdx
				Exit For
			End If
		Next lColumnIdx
		'------------------------------------------------------------------------------
		If lColIdx <> -1 Then
			' lLine is a 1-based line number. Reason 1 paints m_colLanguageFileNotProjekt and
			' reason 2 paints m_colProjektNotLanguageFile; other values only select the cell.
			dgv(lColIdx, lLine - 1).Selected = True
			Select Case i32Reason
				Case 1
					dgv(lColIdx, lLine - 1).Style.BackColor = m_colLanguageFileNotProjekt
					' When the marked cell is the highlighted one, its saved color is updated so
					' the mark survives the next cell change.
					If lColIdx = m_ptOldcell.X And lLine - 1 = m_ptOldcell.Y Then m_aOldColors(0) = m_colLanguageFileNotProjekt
				Case 2
					dgv(lColIdx, lLine - 1).Style.BackColor = m_colProjektNotLanguageFile
					If lColIdx = m_ptOldcell.X And lLine - 1 = m_ptOldcell.Y Then m_aOldColors(0) = m_colProjektNotLanguageFile
			End Select
		Else
			rtbStatus.Text = "Fehler beim Markieren von Zellen: Spalte für Datei " & sFileName & " nicht gefunden."
		End If
	End Sub
	'############################################################################
	Private Sub frmAnalyse_SetCellToIndex(ByVal sFileName As String, ByVal lLine As Integer) Handles m_frmAnalyse.evSetCellToIndex
		Dim lColIdx As Integer = -1
		'------------------------------------------------------------------------------
		For lColumnIdx As Integer = 0 To dgv.ColumnCount - 1
			If CType(dgv.Columns(lColumnIdx).HeaderCell.Tag, String) = sFileName Then
				lColIdx = lColumnIdx
				Exit For
			End If
		Next lColumnIdx
		'------------------------------------------------------------------------------
		If lColIdx <> -1 AndAlso lLine > 0 Then
			' lLine is a 1-based line number, so the cell is at row lLine - 1 and gets that line's
			' placeholder.
			dgv(lColIdx, lLine - 1).Value = "#" & Format(lLine, "0000") & "#"
			' Writing the placeholder counts as an unsaved change.
			cbStoreCfg.Enabled = True
		Else
			rtbStatus.Text = "Fehler beim Setzen von Zellen auf Index: Spalte für Datei " & sFileName & " nicht gefunden."
		End If
	End Sub
	'############################################################################
	Private Sub cbMultiLineEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMultiLineEdit.Click, dgv.DoubleClick
		' Also runs on a double click in the grid; the editor gets tb's text, which holds the
		' current cell's value.
		AccVbLib.AccVbLib.AccVb_Display(m_frmMultiLineEdit, True, -200, -30, False)
		' -1 is passed as the caret position here, where tb_KeyDown passes the position after the
		' inserted characters.
		m_frmMultiLineEdit.SetText(tb.Text, -1)
	End Sub
	'############################################################################
	Private Sub m_frmMultiLineEdit_evTextChanged(ByRef sender As AccVbLib.frmMultiLineTextEdit, ByRef sTxt As String) Handles m_frmMultiLineEdit.evTextChanged
		' Text coming back from the multi-line editor goes through tb, so tb_TextChanged stores it
		' in the current cell and sets the unsaved flag.
		tb.Text = sTxt
	End Sub
	'############################################################################
	' Method for renumbering all selected cells in a column
	'############################################################################
	Private Sub ResetMarkedCells()
		' Each selected cell gets the placeholder for its 1-based row, for example row index 11
		' becomes "#0012#"; cells already holding it are skipped so they do not set the unsaved
		' flag.
		For Each dgvcell As DataGridViewCell In dgv.SelectedCells
			If CStr(dgvcell.Value) = "#" & Format(dgvcell.RowIndex + 1, "0000") & "#" Then
				Continue For
			Else
				dgvcell.Value = "#" & Format(dgvcell.RowIndex + 1, "0000") & "#"
				cbStoreCfg.Enabled = True
			End If
		Next dgvcell
	End Sub
	'############################################################################
	' Method for finding dublets in a column
	'############################################################################
	Private Sub MarkDublets()
		' Does nothing when the last right click was outside any column.
		If m_lContextColumn < 0 OrElse m_lContextColumn >= dgv.ColumnCount Then Exit Sub
		Dim duplets As Integer = 0
		Dim sDublette As String = ""
		Dim sReport As String = ""
		m_losDubletten.Clear()

		sReport = "Dublettensuche in Datei " & CStr(dgv.Columns(m_lContextColumn).HeaderCell.Tag) & vbCrLf
		For y As Integer = 0 To dgv.RowCount - 1
			' Empty cells are never counted as duplicates.
			If CStr(dgv(m_lContextColumn, y).Value) = "" Then
				Continue For
			End If
			' A value already reported is skipped, so its later copies do not each create a new
			' report line.
			If m_losDubletten.Contains(CStr(dgv(m_lContextColumn, y).Value)) Then
				Continue For
			End If
			' Each non-empty value is compared with all rows below it. For the values
			' "a","b","a","a": row 0 finds rows 2 and 3, so row 0 is selected, rows 2 and 3 turn
			' red, and one line reports two copies of 'a'; rows 2 and 3 are then skipped as
			' already reported.
			For i = y + 1 To dgv.RowCount - 1
				If CStr(dgv(m_lContextColumn, y).Value) = CStr(dgv(m_lContextColumn, i).Value) Then
					sDublette = CStr(dgv(m_lContextColumn, i).Value)
					duplets += 1
					dgv(m_lContextColumn, y).Selected = True
					dgv(m_lContextColumn, i).Style.BackColor = Color.Red
					If m_lContextColumn = m_ptOldcell.X And i = m_ptOldcell.Y Then m_aOldColors(0) = Color.Red
				End If
			Next
			If duplets > 0 Then
				' "n " is added for a plural count, giving "Es wurden 2 Dubletten" against "Es
				' wurde 1 Dublette".
				sReport &= "Es wurde" & If(duplets > 1, "n ", " ") & duplets & " Dublette" & If(duplets > 1, "n ", " ") & "von '" & sDublette & "' gefunden" & vbCrLf
				m_losDubletten.Add(sDublette)
				duplets = 0
			End If
		Next
		If m_losDubletten.Count = 0 Then
			rtbStatus.Text = "Es wurden keine Dubletten gefunden"
		Else
			sReport = sReport & "Insgesamt " & m_losDubletten.Count & " Einträge mit Dubletten gefunden"
			rtbStatus.Text = sReport
		End If
		rtbStatus.Visible = True
	End Sub
	Private Sub AnalyseProject()
		' A new analysis window replaces the old one each time; because the field is WithEvents,
		' its event handlers now follow the new window.
		m_frmAnalyse = New frmAnalyse
		If m_lContextColumn > -1 AndAlso m_lContextColumn < dgv.ColumnCount Then
			m_frmAnalyse.tbLanguagefile.Text = dgv.Columns(m_lContextColumn).HeaderCell.Tag
			' The project directory is two levels above the language file: a file at
			' proj/lang/de.lang gives proj.
			m_frmAnalyse.tbProjectdir.Text = System.IO.Directory.GetParent(IO.Directory.GetParent(dgv.Columns(m_lContextColumn).HeaderCell.Tag).ToString).ToString
		End If
		m_frmAnalyse.Show()
		m_frmAnalyse.Focus()
	End Sub
	'############################################################################
	' Method for appending a given number of empty rows to all files in synoptical view
	'############################################################################
	Private Sub AddNewRows()
		' Val gives 0 for an empty, cancelled or non-numeric answer, and AddRows adds nothing for
		' 0 or less.
		Dim lNumber As Integer = Val(InputBox("Anzahl neuer Zeilen:", "LorreTec - Zeilen hinzufügen", "10"))
		AddRows(lNumber)
	End Sub
	'############################################################################
	' Method for cutting the extraneous entries (save empty entries) from the bottom of all columns in synoptical view
	'############################################################################
	Private Sub CutRows()
		' Highest 0-based row index that still holds content in any column; it starts at 0, so the
		' first row always remains.
		Dim lMaximumFileLineCount As Integer = 0
		For lFile As Integer = 0 To dgv.ColumnCount - 1
			' Placeholders in columns whose file path contains ".indizes" are never cleared; they
			' count as content, so these columns keep their rows.
			Dim bIndexFile As Boolean = CStr(dgv.Columns(lFile).HeaderCell.Tag).Contains(".indizes")
			'------------------------------------------------------------------------------------------------------------------
			' in a column, traverse the column from the bottom up
			' as long as each entry is numbered correctly or empty, remove it from the display.
			' If the entry is savely numbered, it was saved on the hard drive.
			'------------------------------------------------------------------------------------------------------------------
			For lRowIdx As Integer = dgv.RowCount - 1 To 0 Step -1
				' Each column is scanned from the bottom up: empty cells are passed over, matching
				' placeholders are cleared, and the first other value stops the scan and sets the
				' row that must be kept.
				If CStr(dgv(lFile, lRowIdx).Value) = "" Then
					' empty cell always can be deleted
					Continue For
				ElseIf Not bIndexFile AndAlso CStr(dgv(lFile, lRowIdx).Value) = "#" + Format(lRowIdx + 1, "0000") + "#" Then
					' correctly numbered cell indicates cell is stored on harddrive an can be removed without data loss
					dgv(lFile, lRowIdx).Value = ""
					cbStoreCfg.Enabled = True
				Else
					' Example: with five rows where rows 4 and 5 hold "#0004#" and "#0005#" and
					' row 3 holds text, the placeholders are cleared and index 2 is recorded, so
					' only three rows remain if no other column goes lower.
					lMaximumFileLineCount = Math.Max(lMaximumFileLineCount, lRowIdx)
					Exit For
				End If
			Next lRowIdx
		Next lFile
		' Removal runs from the bottom so the indices still to be checked do not shift.
		For lRowIdx As Integer = dgv.RowCount - 1 To 0 Step -1
			If lRowIdx <= lMaximumFileLineCount Then
				' nothing to do, row is needed
			Else
				dgv.Rows.RemoveAt(lRowIdx)
			End If
		Next lRowIdx
	End Sub
	'############################################################################
	' one shortkey message window to be open always
	'############################################################################
	Private Sub Help()
		' Lists the grid shortcuts handled in dgv_KeyDown.
		MsgBox("Available functions:" & vbCr & vbCr & "Ctrl-C" & vbTab & "Copy" & vbCr & "Ctrl-F" & vbTab & "Find" & vbCr & "Ctrl-V" & vbTab & "Paste" & vbCr & "F3" & vbTab & "Find next")
	End Sub
	'############################################################################
	Private Sub RestoreColor()
		Try
			' Writes the four saved colors back to the cell that was last highlighted.
			dgv(m_ptOldcell.X, m_ptOldcell.Y).Style.BackColor = m_aOldColors(0)
			dgv(m_ptOldcell.X, m_ptOldcell.Y).Style.SelectionBackColor = m_aOldColors(1)
			dgv(m_ptOldcell.X, m_ptOldcell.Y).Style.ForeColor = m_aOldColors(2)
			dgv(m_ptOldcell.X, m_ptOldcell.Y).Style.SelectionForeColor = m_aOldColors(3)

		Catch
			'ignore first call with invalid address
		End Try

	End Sub
	'############################################################################
	Private Sub EnterPressed()
		' Only on the last row does Enter add a new placeholder row, and the queued Down key moves
		' into it.
		If m_bBottom Then
			AddRows(1)
			System.Windows.Forms.SendKeys.Send("{DOWN}")
			cbStoreCfg.Enabled = True
		End If
	End Sub
	'############################################################################
	Private Sub CtrlFPressed()
		AccVbLib.AccVbLib.AccVb_Search(dgv, Me.Text, m_sFind, m_lStartSearchPos, True)
		If Len(m_sFind) Then
			m_bSuche = True
		End If
	End Sub
	'############################################################################
	Private Sub CtrlCPressed()
		' Places the selected cells on the clipboard in the grid's own format.
		System.Windows.Forms.Clipboard.Clear()
		' ################################################################################
		System.Windows.Forms.Clipboard.SetDataObject(dgv.GetClipboardContent())
		' ================================================================================
	End Sub
	'############################################################################
	Private Sub CtrlVPressed()
		' The position before the paste is remembered so the cursor can return to it afterwards;
		' Ctrl+L jumps back to the same place later.
		m_ptPositionBeforeInsert.X = dgv.CurrentCell.ColumnIndex
		m_ptPositionBeforeInsert.Y = dgv.CurrentCell.RowIndex
		AccVbLib.AccVbLib.AccVb_PasteClipboard(dgv, True)
		' The current cell is reset to where the paste started, and tb shows that cell's new
		' value.
		CtrlLPressed()
		tb.Text = CStr(dgv.CurrentCell.Value)
		cbStoreCfg.Enabled = True
	End Sub
	'############################################################################
	Private Sub CtrlLPressed()
		' Before the first paste this position is (0,0).
		dgv.CurrentCell = dgv(m_ptPositionBeforeInsert.X, m_ptPositionBeforeInsert.Y)
		dgv.Refresh()
	End Sub
	'############################################################################
	Private Sub DelPressed()
		For Each dgvcell As DataGridViewCell In dgv.SelectedCells
			' Each selected cell gets its line placeholder, for example row index 0 becomes
			' "#0001#".
			dgvcell.Value = "#" & Format(dgvcell.RowIndex + 1, "0000") & "#"
		Next dgvcell
		tb.Text = CStr(dgv.CurrentCell.Value)
		cbStoreCfg.Enabled = True
	End Sub
	'############################################################################
	Private Sub F1Pressed()
		Help()
	End Sub
	'############################################################################
	Private Sub F3Pressed()
		' Continues the previous search from its last hit; Ctrl+F instead starts a new search.
		AccVbLib.AccVbLib.AccVb_Search(dgv, Me.Text, m_sFind, m_lStartSearchPos, False)
		If Len(m_sFind) Then
			m_bSuche = True
		End If
	End Sub
	'############################################################################
	Private Sub AddFile(ByVal sFilename As String)
		Dim sContent As String
		Dim lOffset As Integer
		Dim lStartContent As Integer
		Dim lEndContent As Integer
		Dim sComplete As String

		' sFilename has no extension; the full name with ".lang" becomes the column's tooltip and
		' tag, and the tag is what all other methods use to find the file.
		sComplete = sFilename & ".lang"

		' try to add an additional column to the grid
		' this won't work if there's already an additional column for the already
		' added files
		If dgv.ColumnCount <= m_lFileCnt Then
			' A column is added only when none exists yet at index m_lFileCnt; otherwise the
			' existing column is reused and refilled.
			dgv.Columns.Add("file" & m_lFileCnt, sFilename)
			dgv.Columns("file" & m_lFileCnt).SortMode = DataGridViewColumnSortMode.NotSortable
		End If

		' in any case, set some display properties for the (maybe newly) added column
		dgv.Columns("file" & m_lFileCnt).HeaderText = System.IO.Path.GetFileName(sFilename)
		dgv.Columns("file" & m_lFileCnt).Width = 160
		dgv.Columns("file" & m_lFileCnt).HeaderCell.ToolTipText = sComplete
		' The tag holds the full path with extension and is matched by the analysis handlers,
		' CloseColumn and StoreColumn.
		dgv.Columns("file" & m_lFileCnt).HeaderCell.Tag = sComplete

		'get the content of the file
		sContent = AccVbLib.AccVbLib.AccVb_LoadStringFromFile(sComplete, True, False, False, Nothing, "")

		'The goal for this loop is to store every line into a different row

		lOffset = 0
		lStartContent = 1
		' Lines are split on CRLF. For "a" CRLF "b": InStr gives 2, row 0 gets "a", the next start
		' is 4, no further CRLF is found, and the tail step below puts "b" in row 1.
		lEndContent = InStr(lStartContent, sContent, vbCrLf)
		While lEndContent <> 0
			' The grid grows to the longest file loaded so far; rows added for a longer file hold
			' Nothing in the other columns.
			dgv.RowCount = Math.Max(dgv.RowCount, lOffset + 1)
			dgv.Item(m_lFileCnt, lOffset).Value = Mid$(sContent, lStartContent, lEndContent - lStartContent)
			' A line that differs from the same line in the column to its left is painted yellow,
			' as cbRefresh_Click does.
			If m_lFileCnt > 0 AndAlso CStr(dgv(m_lFileCnt, lOffset).Value) <> CStr(dgv(m_lFileCnt - 1, lOffset).Value) Then
				dgv(m_lFileCnt, lOffset).Style.BackColor = System.Drawing.Color.Yellow
			End If
			lOffset += 1
			' + 2 skips the two characters of CRLF.
			lStartContent = lEndContent + 2
			lEndContent = InStr(lStartContent, sContent, vbCrLf)
		End While

		' After the loop, lStartContent points past the last CRLF; text ending in CRLF or empty
		' text gives lEndContent = lStartContent, so no extra row is added.
		lEndContent = Len(sContent) + 1

		'This pushes the last line into the field if the last entry is not followed by vbCrLf
		If lEndContent > lStartContent Then
			dgv.RowCount = Math.Max(dgv.RowCount, lOffset + 1)
			dgv.Item(m_lFileCnt, lOffset).Value = Mid$(sContent, lStartContent, lEndContent - lStartContent)
			If m_lFileCnt > 0 AndAlso CStr(dgv(m_lFileCnt, lOffset).Value) <> CStr(dgv(m_lFileCnt - 1, lOffset).Value) Then
				dgv(m_lFileCnt, lOffset).Style.BackColor = System.Drawing.Color.Yellow
			End If
		End If
		'----------------------------------------------------------------------------'
		m_lFileCnt += 1
	End Sub
	'############################################################################'
	Private Sub CloseColumn(ByVal lIdx As Integer)
		' The last remaining column cannot be closed.
		If lIdx = 0 And dgv.Columns.Count = 1 Then
			MsgBox("Es muss mindestens eine Datei geöffnet bleiben", MsgBoxStyle.Information, Application.ProductName & " Ver. " & Application.ProductVersion)
		Else
			If lIdx < 0 Or lIdx > dgv.Columns.Count - 1 Then
				Exit Sub
			End If

			Dim sCloseFile As String = CType(dgv.Columns(lIdx).HeaderCell.Tag, String)

			'Before closing, check for changes that need to be saved
			CheckColumn(lIdx)

			' The unsaved-changes check runs before the column is removed, while its cells can
			' still be read and written.
			dgv.Columns.RemoveAt(lIdx)

			' The closed file goes back into the selector's list so it can be opened again.
			m_oFileSelector.AddFileToList(sCloseFile)

			m_lFileCnt -= 1

			For lColumnIdx As Integer = 0 To dgv.ColumnCount - 1
				' Remaining columns are renamed file0 to fileN-1 so that AddFile's naming by
				' m_lFileCnt matches column positions again.
				dgv.Columns(lColumnIdx).Name = "file" & lColumnIdx
			Next

			' After the close, the Save button stays enabled only if another open file still
			' differs from its disk content.
			cbStoreCfg.Enabled = OpenFilesHaveChanges()
		End If
	End Sub
	'############################################################################
	Private Sub CheckColumn(ByVal lIdx As Integer)
		'Before closing, check for changes that need to be saved
		Dim sLoadContent As String = ""
		Dim sDisplayedContent As String = ""
		' The displayed column is joined with CRLF and compared with the file as loaded from disk;
		' only a difference leads to the save question.
		Dim sFilename As String = CType(dgv.Columns(lIdx).HeaderCell.Tag, String)

		sLoadContent = AccVbLib.AccVbLib.AccVb_LoadStringFromFile(sFilename, True, False, False, Nothing, "")

		For lLine As Integer = 0 To dgv.RowCount - 1
			sDisplayedContent = sDisplayedContent & CStr(dgv(lIdx, lLine).Value) & vbCrLf
		Next

		' TrimEnd strips every trailing CR and LF character, not just the last CRLF, so empty rows
		' at the bottom drop out as well, the same way StoreColumn builds its text.
		sDisplayedContent = sDisplayedContent.TrimEnd(CType(vbCrLf, Char()))

		If sDisplayedContent <> sLoadContent Then
			If MsgBox("Änderungen in der Datei '" & sFilename & "' vor dem Schließen speichern?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
				StoreColumn(lIdx)
			End If
		End If
	End Sub
	'############################################################################'
	Private Sub AddRows(ByVal i32Number As Integer)
		' Zero or negative counts add nothing.
		If i32Number > 0 Then
			' add the new rows to the DGV
			Dim i32FirstNewLine = dgv.RowCount
			' New rows are added at the bottom; each cell in them, in every column, then gets its
			' line placeholder.
			dgv.Rows.Add(i32Number)
			' DGV rows are created with emty value (Nothing); we want the index values which are {line number}, therefore fill these values
			For lRow As Integer = i32FirstNewLine To i32FirstNewLine + i32Number - 1
				For lFile As Integer = 0 To dgv.ColumnCount - 1
					' With ten rows, adding two fills rows 10 and 11 with "#0011#" and "#0012#".
					dgv(lFile, lRow).Value = "#" & Format(lRow + 1, "0000") & "#"
				Next lFile
			Next lRow
		End If
	End Sub
	'############################################################################
	Private Sub StoreColumn(ByVal i32File As Integer)
		' The column's tag gives the target file path, extension included.
		Dim sFilename As String = CType(dgv.Columns(i32File).HeaderCell.Tag, String)
		Dim sContent As String = ""
		For lRow As Integer = 0 To dgv.RowCount - 1
			sContent = sContent & CStr(dgv(i32File, lRow).Value) & vbCrLf
		Next

		' Cut the last vbCrLf
		sContent = sContent.TrimEnd(CType(vbCrLf, Char()))

		' The text built from the rows, joined with CRLF and trimmed at the end, is written to
		' that path.
		AccVbLib.AccVbLib.AccVb_StoreStringIntoFile(sContent, sFilename, True, True, Nothing, "")
	End Sub
	'############################################################################
	Private Function OpenFilesHaveChanges() As Boolean
		Dim bFound As Boolean = False
		' Each open file is reloaded and compared with its column, the same way CheckColumn does
		' it.
		For Each column As DataGridViewColumn In dgv.Columns
			Dim sFilename As String = CType(column.HeaderCell.Tag, String)
			Dim sLoadContent As String = AccVbLib.AccVbLib.AccVb_LoadStringFromFile(sFilename, True, False, False, Nothing, "")
			Dim sDisplayedContent As String = ""
			For lLine As Integer = 0 To dgv.RowCount - 1
				sDisplayedContent = sDisplayedContent & CType(dgv(column.Index, lLine).Value, String) & vbCrLf
			Next

			sDisplayedContent = sDisplayedContent.TrimEnd(CType(vbCrLf, Char()))

			' The first difference found ends the loop and returns True.
			If sLoadContent <> sDisplayedContent Then
				bFound = True
				Exit For
			End If
		Next
		Return bFound
	End Function
End Class
