Option Explicit On

Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Scans the .vb files below a project directory for text indexes and compares them with the
''' entries of a language file. Changes to the language file are requested only through the events.
''' </summary>
Class frmAnalyse
    Private m_bForminitialized As Boolean = False
    Private m_oMainWindow As frmMain
    Private m_lstIndexes As List(Of Integer)

    ''' <summary>
    ''' m_bForminitialized stays False while the designer code runs.
    ''' </summary>
    Sub New()
        m_bForminitialized = False
        InitializeComponent()
        m_bForminitialized = True
        m_lstIndexes = New List(Of Integer)
    End Sub

    Public Shadows Event evResetCells(ByVal sFilename As String)

    ''' <summary>
    ''' i32Reason is 1 for a text in the language file that the project does not use. It is 2 for a
    ''' used index that has only a placeholder.
    ''' </summary>
    Public Shadows Event evMarkCell(ByVal sFilename As String, ByVal i32Line As Integer, ByVal i32Reason As Integer)

    Public Shadows Event evSetCellToIndex(ByVal sFilename As String, ByVal iLine As Integer)

    Public Shadows Event evFileSelected(ByVal sFileName As String)

    Private Sub cbChooseLanguagefile_Click(sender As Object, e As EventArgs) Handles cbChooseLanguagefile.Click
        OpenFileDialog1.Filter = "Sprachdateien (*.lang)|*.lang|Alle Dateien (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        ' The dialog starts in the folder of the named file; with no name it keeps its own start.
        If Trim(tbLanguagefile.Text) <> "" Then OpenFileDialog1.InitialDirectory = Path.GetDirectoryName(Path.GetFullPath(tbLanguagefile.Text))

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            tbLanguagefile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub cbChooseProjectdir_Click(sender As Object, e As EventArgs) Handles cbChooseProjectdir.Click
        FolderBrowserDialog1.SelectedPath = tbProjectdir.Text
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            tbProjectdir.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub cbStart_Click(sender As Object, e As EventArgs) Handles cbStart.Click
        Dim sErrors As String

        If Not File.Exists(tbLanguagefile.Text) Then
            rtbStatus.Text = "Sprachdatei " & tbLanguagefile.Text & " existiert nicht. Bitte prüfen und existierende Sprachdatei angeben" & vbCr
            cbStart.BackColor = Color.Red
            Exit Sub
        End If

        If Not Directory.Exists(tbProjectdir.Text) Then
            rtbStatus.Text = "Projekt Verzeichnis " & tbProjectdir.Text & " existiert nicht. Bitte prüfen und existierendes Projektverzeichnis angeben" & vbCr
            cbStart.BackColor = Color.Red
            Exit Sub
        End If

        If rbLanguageNotProjectMark.Checked Or rbProjectNotLanguagefileMark.Checked Then
            RaiseEvent evResetCells(tbLanguagefile.Text)
        End If

        ' The scan runs on the UI thread, so Refresh paints the yellow state before the scan
        ' blocks.
        cbStart.BackColor = Color.Yellow
        cbStart.Refresh()

        ' Indexes gather across all files of one run, and clearing here keeps a previous run's
        ' indexes out.
        m_lstIndexes.Clear()
        sErrors = ""

        ' All files under the directory are listed, and ExamineFile returns "" for anything
        ' without the ".vb" extension.
        For Each locFile As String In My.Computer.FileSystem.GetFiles(tbProjectdir.Text,
                                                                      Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories)
            sErrors &= ExamineFile(locFile)
        Next

        ' Any warning from any file, including a missing range, skips the whole comparison, so no
        ' counts and no marks are produced.
        If sErrors = "" Then

            RaiseEvent evFileSelected(tbLanguagefile.Text)

            Dim sl As New RalvibexVbLib.cStringList()
            sl.Load(tbLanguagefile.Text, True, False, Nothing)
            sl.sSeparator = vbCrLf
            Dim i32NumRowsLanguageOnly As Integer = 0
            Dim i32NumRowsProjectOnly As Integer = 0
            Dim i32NumRowsProjectMissing As Integer = 0

            ' erste beiden Indexe leer lassen! Indexe fangen bei 3 an und hören entsprechen der Anzahl
            ' von Einträgen in Sprachdatei abzüglich 1 (da Count die Separatoren angibt und 17 Einträge
            ' 16 Separatoren aufweisen)
            For iIndex As Integer = 3 To sl.GetSeparatorCount + 1
                ' An entry that holds only its own placeholder has no text yet; for index 42 that
                ' is "#0042#". Format pads to four digits, so from 10000 on the placeholder has
                ' five.
                If sl.GetItem(iIndex) <> "#" & Format(iIndex, "0000") & "#" Then
                    ' Prüfe ob Projekt den Index enthält

                    If Not m_lstIndexes.Contains(iIndex) Then

                        i32NumRowsLanguageOnly += 1
                        If rbLanguageNotProjectMark.Checked Then
                            RaiseEvent evMarkCell(tbLanguagefile.Text, iIndex, 1)
                        ElseIf rbLanguageNotProjectSetIndizes.Checked Then
                            RaiseEvent evSetCellToIndex(tbLanguagefile.Text, iIndex)
                        End If
                    End If
                Else
                    ' A placeholder entry whose index the project uses counts as project-only and
                    ' is marked with reason 2.
                    If m_lstIndexes.Contains(iIndex) Then

                        i32NumRowsProjectOnly += 1

                        If rbProjectNotLanguagefileMark.Checked Then
                            RaiseEvent evMarkCell(tbLanguagefile.Text, iIndex, 2)
                        End If

                    End If
                End If
            Next

            Dim sMissingIndexes As String = ""

            For iIndex As Integer = 0 To m_lstIndexes.Count - 1
                ' Indexes beyond the last entry of the language file are listed in the order they
                ' were found, each followed by a comma, e.g. "(18,20,)".
                If m_lstIndexes(iIndex) > sl.GetSeparatorCount + 1 Then
                    i32NumRowsProjectMissing += 1
                    sMissingIndexes &= m_lstIndexes(iIndex) & ","
                End If
            Next
            If sMissingIndexes.Length > 0 Then
                sMissingIndexes = vbCrLf & "(" & sMissingIndexes & ")"
            End If

            rtbStatus.Text = i32NumRowsLanguageOnly & " Texte in Sprachdatei aber nicht im Projekt" & vbCrLf
            rtbStatus.Text &= i32NumRowsProjectOnly & " Texte im Projekt aber nur Indizes in Sprachdatei" & vbCrLf
            rtbStatus.Text &= i32NumRowsProjectMissing & " Texte im Projekt aber nicht in Sprachdatei (Sprachdatei zu kurz?)" & sMissingIndexes

            cbStart.BackColor = Color.Lime
        Else
            ' Each warning begins with vbCrLf, so each one appears on its own line after this text.
            rtbStatus.Text = "Es traten Fehler beim Analysieren der Projektdateien auf. Bitte beheben sie zunächst diese Fehler und starten sie dann die Analyse erneut."
            rtbStatus.Text &= sErrors
            cbStart.BackColor = Color.Red
        End If

    End Sub

    ''' <summary>
    ''' Prüft die als Parameter übergebene Datei.
    ''' </summary>
    ''' <param name="sFilename">Pfadname und Dateiname</param>
    ''' <returns>Returnwert enhält Fehlermeldungen. Ist der Returnwert == "", dann könne die MLT Indizes in die Liste aufgenommen werden.</returns>
    Private Function ExamineFile(ByVal sFilename As String) As String
        Dim sErrorMsg As String = ""

        If Path.GetExtension(sFilename) <> ".vb" Then

            Return sErrorMsg

        Else

            Dim bBreakOnFirstError As Boolean = True
            Dim bIgnoreUnconvertible As Boolean = False
            Dim bConversionSuccessful As Boolean = False
            Dim sMessage As String = ""
            Dim sFileContent As String

            sFileContent = RalvibexVbLib.RalvibexVbLib.RalvibexVb_LoadStringFromFile(sFilename, bBreakOnFirstError, bIgnoreUnconvertible, bConversionSuccessful, Nothing, sMessage)

            ' welche Indizes werden als Parameter übergeben?
            ' auflisten: Wenn zulässig: eintragen in lstIndexes
            SkipRegion(sFileContent, "Private Sub AppSpecificOptionsHandler(ByRef los As List(Of String))", "End Sub")

            ' Group 1 is the digits right after the parenthesis, and group 3 is everything from
            ' there up to the next comma. Group 3 is empty only when the comma follows the digits
            ' directly. "MultiLang_Text(12, x)" records 12, while "MultiLang_Text(100 + i, x)"
            ' records nothing by itself and looks up the range for "i". Any other character before
            ' the comma, even a space, also counts as concatenation. Calls whose first argument
            ' does not start with digits are not matched at all.
            Dim mcInFileText As MatchCollection
            ' alle Verwendungen von MultiLang_Text auflisten. 1. Index im Text = Gruppe 1 und 2.
            ' eventuelle weitere Indexe müssen separat verifiziert werden. Indexe, die teils über
            ' Konkatenation erzeugt werden, werden variabel behandelt. Indizes auf die über GetText()
            ' zugegriffen wird, dürfen nicht in internen Arbeitsvariablen stehen, da der Text in diesen
            ' Variablen (noch) nicht übersetzt ist. Erst wenn im Ausgabetext-Control angezeigt
            ' steht der Text in der richtigen Sprache. In internen Arbeitsvariablen steht also immer
            ' Deutsch!
            mcInFileText = Regex.Matches(sFileContent, "MultiLang_Text\((\d+)( \+ )?([^,]*),")
            For iTexts As Integer = 0 To mcInFileText.Count - 1
                Dim iIndex As Integer

                iIndex = Val(mcInFileText.Item(iTexts).Groups(1).ToString)

                ' Gehört zum MultiLang_Text
                If mcInFileText.Item(iTexts).Groups(3).ToString = "" Then
                    ' Text wir nicht konkateniert
                    If Not m_lstIndexes.Contains(iIndex) Then
                        ' Contains keeps m_lstIndexes free of duplicates; it is a linear scan over
                        ' the list.
                        m_lstIndexes.Add(iIndex)
                    End If
                Else
                    ' Text wird konkateniert, Anzahl der Indexe weiß man aber vorher nicht
                    ' Prüfe Anzahl der Indexe
                    sErrorMsg &= InsertRangeOfIndizes(sFileContent, mcInFileText.Item(iTexts).Groups(3).ToString, sFilename)
                End If
            Next

            mcInFileText = Regex.Matches(sFileContent, "MultiLang_Row\((\d+)( \+ )?([^,]*),")
            For iTexts As Integer = 0 To mcInFileText.Count - 1
                Dim iIndex As Integer

                iIndex = Val(mcInFileText.Item(iTexts).Groups(1).ToString)

                ' Gehört zur MultiLang_Row
                If mcInFileText.Item(iTexts).Groups(3).ToString = "" Then
                    ' Text wird nicht konkateniert
                    If Not m_lstIndexes.Contains(iIndex) Then
                        m_lstIndexes.Add(iIndex)
                    End If
                Else
                    ' Text wird konkateniert, Anzahl der Indexe weiß man aber vorher nicht
                    ' Prüfe Anzahl der Indexe
                    sErrorMsg &= InsertRangeOfIndizes(sFileContent, mcInFileText.Item(iTexts).Groups(3).ToString, sFilename)
                End If
            Next

            ' Alle Angaben von #...# auflisten: Wenn zulässig: eintragen in lstIndexes
            mcInFileText = Regex.Matches(sFileContent, "#(\d+)#")
            ' Picks up "#<digits>#" anywhere in the file, in comments and string literals alike,
            ' so placeholders written there count as used.
            For iCommentedText = 0 To mcInFileText.Count - 1
                Dim iIndex As Integer
                iIndex = Val(mcInFileText.Item(iCommentedText).Groups(1).ToString)
                If Not m_lstIndexes.Contains(iIndex) Then
                    m_lstIndexes.Add(iIndex)
                End If
            Next

            ' Alle Verwendungen von GetText auflisten. Man weiß nicht, ob GetText auf Variable
            ' zugreift, die wiederum im letzten Schritt eingetragene Indizes gesetzt wurden.
            ' Daher muss hier die Existenz der Indizes bereits zum jetzigen Zeitpunkt verifiziert
            ' werden. Indexe, die teils über Konkatenation erzeugt werden, werden variabel behandelt.
            ' Indizes auf die über GetText() zugegriffen wird, dürfen nicht in internen Arbeitsvariablen
            ' stehen, da der Text in diesen Variablen (noch) nicht übersetzt ist. Erst wenn im Ausgabe
            ' text-Control angezeigt steht der Text in der richtigen Sprache. In internen Arbeitsvariablen
            ' steht also immer Deutsch!
            mcInFileText = Regex.Matches(sFileContent, "GetText\((\d+)( \+ )?([^,]*),")
            For iTexts As Integer = 0 To mcInFileText.Count - 1
                Dim iIndex As Integer

                iIndex = Val(mcInFileText.Item(iTexts).Groups(1).ToString)

                ' Gehört zu GetText
                If mcInFileText.Item(iTexts).Groups(3).ToString = "" Then
                    If Not m_lstIndexes.Contains(iIndex) Then
                        m_lstIndexes.Add(iIndex)
                    End If
                Else
                    ' Text wird konkateniert, Anzahl der Indexe weiß man aber vorher nicht
                    ' Prüfe Anzahl der Indexe
                    sErrorMsg &= InsertRangeOfIndizes(sFileContent, mcInFileText.Item(iTexts).Groups(3).ToString, sFilename)
                End If
            Next

            ' alle Verwendungen von GetRow auflisten. Man weiß nicht, ob GetRow auf Variable
            ' zugreift, die wiederum im letzten Schritt eingetragene Indizes gesetzt wurden.
            ' Daher muss hier die Existenz der Indizes bereits zum jetzigen Zeitpunkt verifiziert
            ' werden.
            mcInFileText = Regex.Matches(sFileContent, "GetRow\((\d+)( \+ )?([^,]*),")
            For iTexts As Integer = 0 To mcInFileText.Count - 1
                Dim iIndex As Integer

                iIndex = Val(mcInFileText.Item(iTexts).Groups(1).ToString)

                ' Gehört zu GetRow
                If mcInFileText.Item(iTexts).Groups(3).ToString = "" Then
                    If Not m_lstIndexes.Contains(iIndex) Then
                        m_lstIndexes.Add(iIndex)
                    End If
                Else
                    ' Text wird konkateniert, Anzahl der Indexe weiß man aber vorher nicht
                    ' Prüfe Anzahl der Indexe
                    sErrorMsg &= InsertRangeOfIndizes(sFileContent, mcInFileText.Item(iTexts).Groups(3).ToString, sFilename)
                End If
            Next

            Return sErrorMsg

        End If
    End Function

    ''' <summary>
    ''' Removes the first occurrence of sBeginMarker through the first sEndMarker after it, both
    ''' markers included, by rewriting the caller's string. "a X b END c" with markers X and END
    ''' becomes "a  c". Without an end marker, the text stays unchanged.
    ''' </summary>
    Private Sub SkipRegion(ByRef sData As String, sBeginMarker As String, sEndMarker As String)

        Dim iPosBegin As Integer
        Dim iPosEnd As Integer

        iPosBegin = sData.IndexOf(sBeginMarker)
        If iPosBegin > -1 Then
            ' Beginn des auszulassenden Bereichs wurde gefunden!
            iPosEnd = sData.IndexOf(sEndMarker, iPosBegin)
            If iPosEnd > -1 Then
                sData = sData.Substring(0, iPosBegin) & sData.Substring(iPosEnd + sEndMarker.Length)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Searches the whole file for a comment "'#RANGE &lt;sId&gt; &lt;lo&gt;-&lt;hi&gt;#" and
    ''' records lo through hi inclusive. sId is matched as plain text, so an id such as "a(i)" or
    ''' "o.Count" needs the same text in the comment.
    ''' </summary>
    Private Function InsertRangeOfIndizes(sSuchtext As String, sId As String, sFilename As String) As String
        Try
            ' prüfe ob Kommentare mit gewünschtem IdString vorhanden sind und füge ggf. Indexe hinzu.
            ' Wird kein Kommentar gefunden: Fehlermeldung als Returnwert
            Dim mcRanges As MatchCollection = _
                Regex.Matches(sSuchtext, "'#RANGE " & Regex.Escape(sId) & " (\d+)\-(\d+)#")

            ' A returned warning makes cbStart_Click skip the comparison.
            If mcRanges.Count = 0 Then
                Return vbCrLf & "Warnung: In Datei '" & sFilename & "': Für Variable '" & sId & "' wurde keine Range gefunden."
            End If

            ' Exactly one range is accepted: "'#RANGE i 100-102#" adds 100, 101 and 102. If lo is
            ' above hi, the loop runs zero times and nothing is added, yet "" is returned.
            If mcRanges.Count = 1 Then
                Dim iLower As Integer = Val(mcRanges.Item(0).Groups(1).ToString)
                Dim iUpper As Integer = Val(mcRanges.Item(0).Groups(2).ToString)
                For iIndex As Integer = iLower To iUpper
                    If Not m_lstIndexes.Contains(iIndex) Then
                        m_lstIndexes.Add(iIndex)
                    End If
                Next
                Return ""
            End If

            ' Two or more matching comments are rejected, even when they state the same range.
            Return vbCrLf & "Warnung: In Datei '" & sFilename & "': Für Variable '" & sId & "' wurden mehrere Ranges gefunden."

        Catch ex As Exception
            Return vbCrLf & "Warnung: Exception bei Analyse der Datei '" & sFilename & _
                "' bezüglich Variable '" & sId & "': " & ex.ToString
        End Try

    End Function
End Class
