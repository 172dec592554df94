<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnalyse
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnalyse))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.tbLanguagefile = New System.Windows.Forms.TextBox()
        Me.tbProjectdir = New System.Windows.Forms.TextBox()
        Me.labProjektdir = New System.Windows.Forms.Label()
        Me.labLanguagefile = New System.Windows.Forms.Label()
        Me.cbChooseLanguagefile = New System.Windows.Forms.Button()
        Me.cbChooseProjectdir = New System.Windows.Forms.Button()
        Me.rbLanguageNotProjectDoNothing = New System.Windows.Forms.RadioButton()
        Me.rbLanguageNotProjectMark = New System.Windows.Forms.RadioButton()
        Me.rbLanguageNotProjectSetIndizes = New System.Windows.Forms.RadioButton()
        Me.LanguagefileNotProject = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ProjectNotLanguagefile = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.rbProjectNotLanguagefileMark = New System.Windows.Forms.RadioButton()
        Me.rbProjektNotLanguagefileDoNothing = New System.Windows.Forms.RadioButton()
        Me.cbStart = New System.Windows.Forms.Button()
        Me.rtbStatus = New System.Windows.Forms.RichTextBox()
        Me.LanguagefileNotProject.SuspendLayout()
        Me.ProjectNotLanguagefile.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'tbLanguagefile
        '
        Me.tbLanguagefile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbLanguagefile.Location = New System.Drawing.Point(99, 4)
        Me.tbLanguagefile.Name = "tbLanguagefile"
        Me.tbLanguagefile.Size = New System.Drawing.Size(297, 20)
        Me.tbLanguagefile.TabIndex = 0
        '
        'tbProjectdir
        '
        Me.tbProjectdir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbProjectdir.Location = New System.Drawing.Point(99, 28)
        Me.tbProjectdir.Name = "tbProjectdir"
        Me.tbProjectdir.Size = New System.Drawing.Size(297, 20)
        Me.tbProjectdir.TabIndex = 1
        '
        'labProjektdir
        '
        Me.labProjektdir.AutoSize = True
        Me.labProjektdir.Location = New System.Drawing.Point(1, 33)
        Me.labProjektdir.Name = "labProjektdir"
        Me.labProjektdir.Size = New System.Drawing.Size(96, 13)
        Me.labProjektdir.TabIndex = 2
        Me.labProjektdir.Text = "Projektverzeichnis:"
        '
        'labLanguagefile
        '
        Me.labLanguagefile.AutoSize = True
        Me.labLanguagefile.Location = New System.Drawing.Point(1, 7)
        Me.labLanguagefile.Name = "labLanguagefile"
        Me.labLanguagefile.Size = New System.Drawing.Size(67, 13)
        Me.labLanguagefile.TabIndex = 3
        Me.labLanguagefile.Text = "Sprachdatei:"
        '
        'cbChooseLanguagefile
        '
        Me.cbChooseLanguagefile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbChooseLanguagefile.Location = New System.Drawing.Point(396, 2)
        Me.cbChooseLanguagefile.Name = "cbChooseLanguagefile"
        Me.cbChooseLanguagefile.Size = New System.Drawing.Size(97, 23)
        Me.cbChooseLanguagefile.TabIndex = 4
        Me.cbChooseLanguagefile.Text = "Auswählen"
        Me.cbChooseLanguagefile.UseVisualStyleBackColor = True
        '
        'cbChooseProjectdir
        '
        Me.cbChooseProjectdir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbChooseProjectdir.Location = New System.Drawing.Point(396, 26)
        Me.cbChooseProjectdir.Name = "cbChooseProjectdir"
        Me.cbChooseProjectdir.Size = New System.Drawing.Size(97, 23)
        Me.cbChooseProjectdir.TabIndex = 5
        Me.cbChooseProjectdir.Text = "Auswählen"
        Me.cbChooseProjectdir.UseVisualStyleBackColor = True
        '
        'rbLanguageNotProjectDoNothing
        '
        Me.rbLanguageNotProjectDoNothing.AutoSize = True
        Me.rbLanguageNotProjectDoNothing.Checked = True
        Me.rbLanguageNotProjectDoNothing.Location = New System.Drawing.Point(19, 28)
        Me.rbLanguageNotProjectDoNothing.Name = "rbLanguageNotProjectDoNothing"
        Me.rbLanguageNotProjectDoNothing.Size = New System.Drawing.Size(178, 17)
        Me.rbLanguageNotProjectDoNothing.TabIndex = 6
        Me.rbLanguageNotProjectDoNothing.TabStop = True
        Me.rbLanguageNotProjectDoNothing.Text = "nur Zusammenfassung anzeigen"
        Me.rbLanguageNotProjectDoNothing.UseVisualStyleBackColor = True
        '
        'rbLanguageNotProjectMark
        '
        Me.rbLanguageNotProjectMark.AutoSize = True
        Me.rbLanguageNotProjectMark.Location = New System.Drawing.Point(19, 51)
        Me.rbLanguageNotProjectMark.Name = "rbLanguageNotProjectMark"
        Me.rbLanguageNotProjectMark.Size = New System.Drawing.Size(71, 17)
        Me.rbLanguageNotProjectMark.TabIndex = 7
        Me.rbLanguageNotProjectMark.Text = "markieren"
        Me.rbLanguageNotProjectMark.UseVisualStyleBackColor = True
        '
        'rbLanguageNotProjectSetIndizes
        '
        Me.rbLanguageNotProjectSetIndizes.AutoSize = True
        Me.rbLanguageNotProjectSetIndizes.Location = New System.Drawing.Point(19, 74)
        Me.rbLanguageNotProjectSetIndizes.Name = "rbLanguageNotProjectSetIndizes"
        Me.rbLanguageNotProjectSetIndizes.Size = New System.Drawing.Size(131, 17)
        Me.rbLanguageNotProjectSetIndizes.TabIndex = 8
        Me.rbLanguageNotProjectSetIndizes.Text = "durch Indizes ersetzen"
        Me.rbLanguageNotProjectSetIndizes.UseVisualStyleBackColor = True
        '
        'LanguagefileNotProject
        '
        Me.LanguagefileNotProject.Controls.Add(Me.Panel1)
        Me.LanguagefileNotProject.Controls.Add(Me.rbLanguageNotProjectSetIndizes)
        Me.LanguagefileNotProject.Controls.Add(Me.rbLanguageNotProjectMark)
        Me.LanguagefileNotProject.Controls.Add(Me.rbLanguageNotProjectDoNothing)
        Me.LanguagefileNotProject.Location = New System.Drawing.Point(3, 62)
        Me.LanguagefileNotProject.Name = "LanguagefileNotProject"
        Me.LanguagefileNotProject.Size = New System.Drawing.Size(240, 122)
        Me.LanguagefileNotProject.TabIndex = 10
        Me.LanguagefileNotProject.TabStop = False
        Me.LanguagefileNotProject.Text = "Texte in Sprachdatei, aber nicht im Projekt"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.BlueViolet
        Me.Panel1.Location = New System.Drawing.Point(95, 50)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(17, 20)
        Me.Panel1.TabIndex = 9
        '
        'ProjectNotLanguagefile
        '
        Me.ProjectNotLanguagefile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProjectNotLanguagefile.Controls.Add(Me.Panel2)
        Me.ProjectNotLanguagefile.Controls.Add(Me.rbProjectNotLanguagefileMark)
        Me.ProjectNotLanguagefile.Controls.Add(Me.rbProjektNotLanguagefileDoNothing)
        Me.ProjectNotLanguagefile.Location = New System.Drawing.Point(261, 63)
        Me.ProjectNotLanguagefile.Name = "ProjectNotLanguagefile"
        Me.ProjectNotLanguagefile.Size = New System.Drawing.Size(231, 91)
        Me.ProjectNotLanguagefile.TabIndex = 11
        Me.ProjectNotLanguagefile.TabStop = False
        Me.ProjectNotLanguagefile.Text = "Texte in Projekt aber nicht in Sprachdatei"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Red
        Me.Panel2.Location = New System.Drawing.Point(93, 51)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(17, 20)
        Me.Panel2.TabIndex = 2
        '
        'rbProjectNotLanguagefileMark
        '
        Me.rbProjectNotLanguagefileMark.AutoSize = True
        Me.rbProjectNotLanguagefileMark.Location = New System.Drawing.Point(16, 51)
        Me.rbProjectNotLanguagefileMark.Name = "rbProjectNotLanguagefileMark"
        Me.rbProjectNotLanguagefileMark.Size = New System.Drawing.Size(71, 17)
        Me.rbProjectNotLanguagefileMark.TabIndex = 1
        Me.rbProjectNotLanguagefileMark.Text = "markieren"
        Me.rbProjectNotLanguagefileMark.UseVisualStyleBackColor = True
        '
        'rbProjektNotLanguagefileDoNothing
        '
        Me.rbProjektNotLanguagefileDoNothing.AutoSize = True
        Me.rbProjektNotLanguagefileDoNothing.Checked = True
        Me.rbProjektNotLanguagefileDoNothing.Location = New System.Drawing.Point(16, 28)
        Me.rbProjektNotLanguagefileDoNothing.Name = "rbProjektNotLanguagefileDoNothing"
        Me.rbProjektNotLanguagefileDoNothing.Size = New System.Drawing.Size(178, 17)
        Me.rbProjektNotLanguagefileDoNothing.TabIndex = 0
        Me.rbProjektNotLanguagefileDoNothing.TabStop = True
        Me.rbProjektNotLanguagefileDoNothing.Text = "nur Zusammenfassung anzeigen"
        Me.rbProjektNotLanguagefileDoNothing.UseVisualStyleBackColor = True
        '
        'cbStart
        '
        Me.cbStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbStart.Location = New System.Drawing.Point(260, 162)
        Me.cbStart.Name = "cbStart"
        Me.cbStart.Size = New System.Drawing.Size(233, 23)
        Me.cbStart.TabIndex = 12
        Me.cbStart.Text = "Analyse starten"
        Me.cbStart.UseVisualStyleBackColor = True
        '
        'rtbStatus
        '
        Me.rtbStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbStatus.Location = New System.Drawing.Point(1, 188)
        Me.rtbStatus.Margin = New System.Windows.Forms.Padding(0)
        Me.rtbStatus.Name = "rtbStatus"
        Me.rtbStatus.Size = New System.Drawing.Size(493, 137)
        Me.rtbStatus.TabIndex = 13
        Me.rtbStatus.Text = ""
        '
        'frmAnalyse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(495, 326)
        Me.Controls.Add(Me.rtbStatus)
        Me.Controls.Add(Me.cbStart)
        Me.Controls.Add(Me.ProjectNotLanguagefile)
        Me.Controls.Add(Me.LanguagefileNotProject)
        Me.Controls.Add(Me.cbChooseProjectdir)
        Me.Controls.Add(Me.cbChooseLanguagefile)
        Me.Controls.Add(Me.labLanguagefile)
        Me.Controls.Add(Me.labProjektdir)
        Me.Controls.Add(Me.tbProjectdir)
        Me.Controls.Add(Me.tbLanguagefile)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAnalyse"
        Me.Text = "Analyse"
        Me.LanguagefileNotProject.ResumeLayout(False)
        Me.LanguagefileNotProject.PerformLayout()
        Me.ProjectNotLanguagefile.ResumeLayout(False)
        Me.ProjectNotLanguagefile.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents tbLanguagefile As TextBox
    Friend WithEvents tbProjectdir As TextBox
    Friend WithEvents labProjektdir As Label
    Friend WithEvents labLanguagefile As Label
    Friend WithEvents cbChooseLanguagefile As Button
    Friend WithEvents cbChooseProjectdir As Button
    Friend WithEvents rbLanguageNotProjectDoNothing As RadioButton
    Friend WithEvents rbLanguageNotProjectMark As RadioButton
    Friend WithEvents rbLanguageNotProjectSetIndizes As RadioButton
    Friend WithEvents LanguagefileNotProject As GroupBox
    Friend WithEvents ProjectNotLanguagefile As GroupBox
    Friend WithEvents rbProjectNotLanguagefileMark As RadioButton
    Friend WithEvents rbProjektNotLanguagefileDoNothing As RadioButton
    Friend WithEvents cbStart As Button
    Friend WithEvents rtbStatus As RichTextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
End Class
