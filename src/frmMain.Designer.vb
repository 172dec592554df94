<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMain
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents tb As System.Windows.Forms.TextBox
	Public WithEvents cbStoreCfg As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cbStoreCfg = New System.Windows.Forms.Button
		Me.cbOpenFiles = New System.Windows.Forms.Button
		Me.cbRefresh = New System.Windows.Forms.Button
		Me.tb = New System.Windows.Forms.TextBox
		Me.dgv = New System.Windows.Forms.DataGridView
		Me.file0 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.rtbStatus = New System.Windows.Forms.RichTextBox
		Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
		Me.cbMultiLineEdit = New System.Windows.Forms.Button
		CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TableLayoutPanel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cbStoreCfg
		'
		Me.cbStoreCfg.BackColor = System.Drawing.SystemColors.Control
		Me.cbStoreCfg.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbStoreCfg.Enabled = False
		Me.cbStoreCfg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbStoreCfg.Image = CType(resources.GetObject("cbStoreCfg.Image"), System.Drawing.Image)
		Me.cbStoreCfg.Location = New System.Drawing.Point(22, 0)
		Me.cbStoreCfg.Name = "cbStoreCfg"
		Me.cbStoreCfg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbStoreCfg.Size = New System.Drawing.Size(23, 24)
		Me.cbStoreCfg.TabIndex = 1
		Me.cbStoreCfg.TabStop = False
		Me.cbStoreCfg.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cbStoreCfg, "Bearbeitete Sprachdaten speichern")
		Me.cbStoreCfg.UseVisualStyleBackColor = False
		'
		'cbOpenFiles
		'
		Me.cbOpenFiles.BackColor = System.Drawing.SystemColors.Control
		Me.cbOpenFiles.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbOpenFiles.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbOpenFiles.Image = CType(resources.GetObject("cbOpenFiles.Image"), System.Drawing.Image)
		Me.cbOpenFiles.Location = New System.Drawing.Point(0, 0)
		Me.cbOpenFiles.Name = "cbOpenFiles"
		Me.cbOpenFiles.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbOpenFiles.Size = New System.Drawing.Size(23, 24)
		Me.cbOpenFiles.TabIndex = 3
		Me.cbOpenFiles.TabStop = False
		Me.cbOpenFiles.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cbOpenFiles, "Weitere Sprachdateien zusätzlich öffnen")
		Me.cbOpenFiles.UseVisualStyleBackColor = False
		'
		'cbRefresh
		'
		Me.cbRefresh.BackColor = System.Drawing.SystemColors.Control
		Me.cbRefresh.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbRefresh.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbRefresh.Image = CType(resources.GetObject("cbRefresh.Image"), System.Drawing.Image)
		Me.cbRefresh.Location = New System.Drawing.Point(44, 0)
		Me.cbRefresh.Name = "cbRefresh"
		Me.cbRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbRefresh.Size = New System.Drawing.Size(23, 24)
		Me.cbRefresh.TabIndex = 4
		Me.cbRefresh.TabStop = False
		Me.cbRefresh.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ToolTip1.SetToolTip(Me.cbRefresh, "Anzeige der Änderungen aktualisieren")
		Me.cbRefresh.UseVisualStyleBackColor = False
		'
		'tb
		'
		Me.tb.AcceptsReturn = True
		Me.tb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.tb.BackColor = System.Drawing.SystemColors.Window
		Me.tb.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tb.Location = New System.Drawing.Point(67, 2)
		Me.tb.MaxLength = 0
		Me.tb.Name = "tb"
		Me.tb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tb.Size = New System.Drawing.Size(492, 20)
		Me.tb.TabIndex = 2
		'
		'dgv
		'
		Me.dgv.AllowUserToAddRows = False
		Me.dgv.AllowUserToDeleteRows = False
		Me.dgv.AllowUserToResizeRows = False
		Me.dgv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
				Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dgv.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.dgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.file0})
		Me.dgv.EnableHeadersVisualStyles = False
		Me.dgv.Location = New System.Drawing.Point(0, 0)
		Me.dgv.Margin = New System.Windows.Forms.Padding(0)
		Me.dgv.Name = "dgv"
		Me.dgv.RowTemplate.Height = 18
		Me.dgv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
		Me.dgv.Size = New System.Drawing.Size(586, 527)
		Me.dgv.TabIndex = 0
		'
		'file0
		'
		Me.file0.HeaderText = "File0"
		Me.file0.Name = "file0"
		Me.file0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.file0.Width = 160
		'
		'rtbStatus
		'
		Me.rtbStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.rtbStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.rtbStatus.Location = New System.Drawing.Point(1, 527)
		Me.rtbStatus.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
		Me.rtbStatus.Name = "rtbStatus"
		Me.rtbStatus.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
		Me.rtbStatus.Size = New System.Drawing.Size(585, 48)
		Me.rtbStatus.TabIndex = 5
		Me.rtbStatus.Text = ""
		Me.rtbStatus.Visible = False
		'
		'TableLayoutPanel1
		'
		Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
				Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TableLayoutPanel1.ColumnCount = 1
		Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.Controls.Add(Me.dgv, 0, 0)
		Me.TableLayoutPanel1.Controls.Add(Me.rtbStatus, 0, 1)
		Me.TableLayoutPanel1.Location = New System.Drawing.Point(-1, 24)
		Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
		Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
		Me.TableLayoutPanel1.RowCount = 2
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
		Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
		Me.TableLayoutPanel1.Size = New System.Drawing.Size(586, 575)
		Me.TableLayoutPanel1.TabIndex = 6
		'
		'cbMultiLineEdit
		'
		Me.cbMultiLineEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cbMultiLineEdit.Location = New System.Drawing.Point(559, 0)
		Me.cbMultiLineEdit.Name = "cbMultiLineEdit"
		Me.cbMultiLineEdit.Size = New System.Drawing.Size(26, 23)
		Me.cbMultiLineEdit.TabIndex = 7
		Me.cbMultiLineEdit.Text = "..."
		Me.cbMultiLineEdit.UseVisualStyleBackColor = True
		'
		'frmMain
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(585, 600)
		Me.Controls.Add(Me.cbMultiLineEdit)
		Me.Controls.Add(Me.TableLayoutPanel1)
		Me.Controls.Add(Me.cbRefresh)
		Me.Controls.Add(Me.cbOpenFiles)
		Me.Controls.Add(Me.tb)
		Me.Controls.Add(Me.cbStoreCfg)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.Name = "frmMain"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = " Melnorel Multi Language Editor - Synoptical View"
		CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TableLayoutPanel1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents dgv As System.Windows.Forms.DataGridView
	Friend WithEvents file0 As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents cbOpenFiles As System.Windows.Forms.Button
	Public WithEvents cbRefresh As System.Windows.Forms.Button
	Friend WithEvents rtbStatus As System.Windows.Forms.RichTextBox
	Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents cbMultiLineEdit As System.Windows.Forms.Button
#End Region
End Class
