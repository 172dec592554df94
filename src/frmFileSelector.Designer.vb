<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileSelector
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents lb As System.Windows.Forms.ListBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFileSelector))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lb = New System.Windows.Forms.ListBox()
		Me.SuspendLayout()
		'
		'lb
		'
		Me.lb.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.lb.BackColor = System.Drawing.SystemColors.Window
		Me.lb.Cursor = System.Windows.Forms.Cursors.Default
		Me.lb.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lb.IntegralHeight = False
		Me.lb.Location = New System.Drawing.Point(0, 0)
		Me.lb.Name = "lb"
		Me.lb.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lb.Size = New System.Drawing.Size(312, 327)
		Me.lb.Sorted = True
		Me.lb.TabIndex = 0
		'
		'frmFileSelector
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(312, 327)
		Me.Controls.Add(lb)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 23)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmFileSelector"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = " FileSelector"
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
