' Lists the *.lang files of one working directory by name without extension, and hands each one
' out once. Picking an entry raises FileSelected with its full path and drops it from the list.
' Other code can add or remove entries, and the window hides whenever the list becomes empty.
Imports AccVbLib
Imports System.IO

Friend Class frmFileSelector
	
	Private m_bFormInitialized As Boolean = False
	Private m_sWorkingDir As String = ""
	
	Public Sub New(ByVal sWorkingdir As String)
		MyBase.New()
		
		m_bFormInitialized = False
		
		InitializeComponent()
		m_bFormInitialized = True
		
		m_sWorkingDir = sWorkingdir
		Me.Text = "File Selector for " & m_sWorkingDir
		' Dir below searches the current directory, so this call must come first.
		Win32.SetCurrentDirectory(m_sWorkingDir)
		
Dim sFile As String
Const sFilter As String = "*.lang"

		sFile = Dir(sFilter)
		Do While Len(sFile)
			lb.Items.add( System.IO.Path.GetFileNameWithoutExtension(sFile) )
			sFile = Dir()
		Loop 
	End Sub
	
	Public Event FileSelected(ByVal sFileName As String)
	
	Public Sub RemoveFileFromList(ByVal sFile As String)
	Dim iLoc As Integer
		' Entries are stored without extension, so sFile must be in that form to match.
		iLoc = lb.Items.IndexOf( sFile )
		If iLoc <> -1 Then
			lb.Items.RemoveAt( iLoc )
			if lb.Items.Count = 0 Then
				me.Hide
			End If
		End If
	End Sub
    Public Sub AddFileToList(ByVal sFile As String)

        ' Only files lying directly in the working directory are accepted; their extension is then
        ' dropped and duplicates are skipped.
        If Path.GetDirectoryName(Path.GetFullPath(sFile)) <> m_sWorkingDir Then Return

        sFile = Path.GetFileNameWithoutExtension(sFile)

        If Not lb.Items.Contains(sFile) Then
            lb.Items.add(sFile)
        End If
    End Sub
	
	Private Sub frmFileSelector_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Me.Hide()
		' Cancelling a close by the user keeps the window alive; it is only hidden and can be shown
		' again. A close by the application or by Windows goes ahead.
		e.Cancel = (e.CloseReason = CloseReason.UserClosing)
	End Sub
	
	Private Sub frmFileSelector_Shown( source As Object,  e As EventArgs) Handles MyBase.Shown
        If lb.Items.Count = 0 Then
            me.Hide
	    End If
    End Sub
	
	Private Sub lb_SelectedIndexChanged( eventSender As Object,  eventArgs As EventArgs) Handles lb.SelectedIndexChanged
		' Ignores events fired while InitializeComponent is still building the list box.
		If Not m_bFormInitialized Then Return
        If lb.SelectedIndex = -1 Then Exit Sub
        RaiseEvent FileSelected(m_sWorkingDir & Path.DirectorySeparatorChar & CStr(lb.Items.Item( lb.SelectedIndex )))
		' The path is raised before removal, so handlers still find the entry listed.
		lb.Items.RemoveAt( lb.SelectedIndex )
        If lb.Items.Count = 0 Then
            me.Hide
        End If
    End Sub
End Class
