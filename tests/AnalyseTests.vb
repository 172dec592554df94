''' <summary>
''' Most tests write a project folder of .vb files next to the start file, open the analysis window
''' from the popup menu of column 0, point it at that folder and press Start. They then read the
''' status text, the colour of the Start button and what the analysis did to the rows of the
''' language file. OpenAnalysis builds this setup and returns frmMain through its ByRef argument, so
''' each test can inspect the grid as well.
''' </summary>
Public Class AnalyseTests
	''' <summary>
	''' Seven rows with 1-based indices 1 to 7; rows 3 and 5 hold only the placeholder of their own
	''' index, #0003# and #0005#.
	''' </summary>
	Private Const LanguageFile As String = "Titel" & vbCrLf & "x" & vbCrLf & "#0003#" & vbCrLf & "Text4" & vbCrLf & "#0005#" & vbCrLf & "Text6" & vbCrLf & "Text7"

	' Writes a project folder of its own with the given .vb files (name, content, ...), opens the
	' start file and opens the analysis from the menu of its column.
	Private Function OpenAnalysis(ByRef frm As frmMain, ParamArray asFiles() As String) As frmAnalyse
		Dim sProject As String = Path.Combine(Folder, "project")
		' Deleting the folder first keeps the files of an earlier test out of this one's analysis.
		If Directory.Exists(sProject) Then Directory.Delete(sProject, True)
		' The sub folder exists before any file is written, so a name such as sub/Other.vb needs
		' no folder of its own, and the analysis must look into subfolders to find it.
		Directory.CreateDirectory(Path.Combine(sProject, "sub"))
		' asFiles must alternate relative file name and content.
		For lIdx As Integer = 0 To asFiles.Length - 1 Step 2
			File.WriteAllText(Path.Combine(sProject, asFiles(lIdx)), asFiles(lIdx + 1))
		Next
		frm = OpenMain(LanguageFile)
		' Item 3 of column 0's popup menu opens the analysis, and the window is then read from the
		' private field m_frmAnalyse.
		ChooseFromMenu(frm, 0, 3)
		Dim frmAnalysis As frmAnalyse = CType(GetMember(frm, "m_frmAnalyse"), frmAnalyse)
		Assert.Equal(StartFile, frmAnalysis.tbLanguagefile.Text)
		' The proposed project folder is the parent of the start file's folder, so it is replaced
		' by the test's own folder.
		Assert.Equal(Path.GetDirectoryName(Folder), frmAnalysis.tbProjectdir.Text)
		frmAnalysis.tbProjectdir.Text = sProject
		Return frmAnalysis
	End Function

	Private Function Colors(ByVal frm As frmMain) As Color()
		Return Enumerable.Range(0, frm.dgv.RowCount).Select(Function(lRow) frm.dgv(0, lRow).Style.BackColor).ToArray()
	End Function

	<Fact>
	Public Sub AnalysisCountsAndMarksTextsOfTheProject()
		Dim frm As frmMain = Nothing
		Dim frmAnalysis As frmAnalyse = OpenAnalysis(frm,
			"Main.vb", "Label1.Text = MultiLang_Text(4, ""Text4"")" & vbCrLf &
				"Label2.Text = GetRow(100 + aIdx(i), 1)" & vbCrLf & "'#RANGE aIdx(i) 5-6#" & vbCrLf & "' #0003#" & vbCrLf &
				"Private Sub AppSpecificOptionsHandler(ByRef los As List(Of String))" & vbCrLf & "los.Add(MultiLang_Text(7, ""Text7""))" & vbCrLf & "End Sub",
			"sub/Other.vb", "Label3.Text = MultiLang_Row(12, 1)",
			"notes.txt", "#0007#")
		frmAnalysis.rbLanguageNotProjectMark.Checked = True
		frmAnalysis.rbProjectNotLanguagefileMark.Checked = True

		frmAnalysis.cbStart.PerformClick()

		' Index 3 appears only in the comment "' #0003#" and index 5 only through the range 5-6 of
		' aIdx(i). Both rows hold placeholders, which gives the 2. Index 12 from sub/Other.vb lies
		' past the seven rows, which gives the 1 and "(12,)".
		Assert.Equal("1 Texte in Sprachdatei aber nicht im Projekt" & vbCrLf &
			"2 Texte im Projekt aber nur Indizes in Sprachdatei" & vbCrLf &
			"1 Texte im Projekt aber nicht in Sprachdatei (Sprachdatei zu kurz?)" & vbCrLf & "(12,)", frmAnalysis.rtbStatus.Text)
		Assert.Equal(Color.Lime, frmAnalysis.cbStart.BackColor)
		Dim w As Color = Color.White
		' Rows 2 and 4, the placeholders, are red. Row 6, Text7, is the one text counted as
		' unused, even though index 7 occurs inside AppSpecificOptionsHandler and in notes.txt.
		' Rows 0 and 1 are neither counted nor marked.
		Assert.Equal({w, w, Color.Red, w, Color.Red, w, Color.BlueViolet}, Colors(frm))
	End Sub

	<Fact>
	Public Sub UnusedTextsAreSetBackToPlaceholders()
		Dim frm As frmMain = Nothing
		Dim frmAnalysis As frmAnalyse = OpenAnalysis(frm, "Main.vb", "x = GetText(4, 1) & GetText(6, 2)")
		frmAnalysis.rbLanguageNotProjectSetIndizes.Checked = True

		frmAnalysis.cbStart.PerformClick()

		' Of the unused indices only 7 turns from Text7 into #0007#. Titel and x at indices 1 and
		' 2 keep their texts, and 3 and 5 already are placeholders.
		Assert.Equal({"Titel", "x", "#0003#", "Text4", "#0005#", "Text6", "#0007#"}, Column(frm, 0))
		' The reset counts as an unsaved change.
		Assert.True(frm.cbStoreCfg.Enabled)
	End Sub

	<Fact>
	Public Sub MissingOrRepeatedRangesAreWarningsAndNothingIsCompared()
		Dim frm As frmMain = Nothing
		Dim frmAnalysis As frmAnalyse = OpenAnalysis(frm, "Main.vb",
			"a = MultiLang_Text(300 + j, 1)" & vbCrLf & "'#RANGE j 1-2#" & vbCrLf & "'#RANGE j 3-4#" & vbCrLf & "b = GetText(200 + k, 1)")
		frmAnalysis.rbLanguageNotProjectSetIndizes.Checked = True

		frmAnalysis.cbStart.PerformClick()

		Dim sFile As String = Path.Combine(frmAnalysis.tbProjectdir.Text, "Main.vb")
		Assert.Equal("Es traten Fehler beim Analysieren der Projektdateien auf. Bitte beheben sie zunächst diese Fehler und starten sie dann die Analyse erneut." &
			vbCrLf & "Warnung: In Datei '" & sFile & "': Für Variable 'j' wurden mehrere Ranges gefunden." &
			vbCrLf & "Warnung: In Datei '" & sFile & "': Für Variable 'k' wurde keine Range gefunden.", frmAnalysis.rtbStatus.Text)
		Assert.Equal(Color.Red, frmAnalysis.cbStart.BackColor)
		' After these warnings nothing is compared, so Text7 keeps its text although resetting is
		' chosen.
		Assert.Equal("Text7", frm.dgv(0, 6).Value)
	End Sub

	<Fact>
	Public Sub LanguageFileDialogStartsInTheFolderOfTheNamedFile()
		Dim frm As frmMain = Nothing
		Dim frmAnalysis As frmAnalyse = OpenAnalysis(frm)
		' Cancels each file dialog once it shows.
		Using tmr As New Timer With {.Interval = 300}
			' The timer ticks on the UI thread while the modal dialog runs its own message loop,
			' so closing the open modal form ends the dialog as a cancel.
			AddHandler tmr.Tick, Sub()
									 Dim frmDialog As Form = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Modal)
									 If frmDialog IsNot Nothing Then frmDialog.Close()
								 End Sub
			tmr.Start()

			frmAnalysis.cbChooseLanguagefile.PerformClick()

			' The dialog starts in the folder of the file named in tbLanguagefile, here the start
			' file.
			Assert.Equal(Folder, frmAnalysis.OpenFileDialog1.InitialDirectory)

			frmAnalysis.tbLanguagefile.Text = ""
			' With no file named, the cancelled dialog leaves the box empty.
			frmAnalysis.cbChooseLanguagefile.PerformClick()

			Assert.Equal("", frmAnalysis.tbLanguagefile.Text)
		End Using
	End Sub

	<Fact>
	Public Sub MissingFileOrFolderIsReportedInRed()
		Dim frm As frmMain = Nothing
		Dim frmAnalysis As frmAnalyse = OpenAnalysis(frm)
		Dim sMissing As String = Path.Combine(Folder, "missing")
		frmAnalysis.tbProjectdir.Text = sMissing

		frmAnalysis.cbStart.PerformClick()

		Assert.StartsWith("Projekt Verzeichnis " & sMissing & " existiert nicht.", frmAnalysis.rtbStatus.Text)
		Assert.Equal(Color.Red, frmAnalysis.cbStart.BackColor)

		' Both paths are now missing, and the status must open with the language file's message.
		frmAnalysis.tbLanguagefile.Text = sMissing & ".lang"
		frmAnalysis.cbStart.PerformClick()

		Assert.StartsWith("Sprachdatei " & sMissing & ".lang existiert nicht.", frmAnalysis.rtbStatus.Text)
	End Sub
End Class
