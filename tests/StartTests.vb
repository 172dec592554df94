''' <summary>
''' These tests start frmMain the way the program starts and check what it shows first. They also
''' start the built program twice under mono to check that the second copy ends while the first
''' keeps running.
''' </summary>
Public Class StartTests
	<Fact>
	Public Sub StartFileFillsFirstColumnAndSelectorListsTheOthers()
		Dim frm As frmMain = OpenMain("Hallo" & vbCrLf & "#0002#", "en", "Hello", "fr", "Bonjour")

		Assert.Equal({"Hallo", "#0002#"}, Column(frm, 0))
		Assert.Equal({"en", "fr"}, Selector(frm).lb.Items.Cast(Of String)())
		Assert.True(Selector(frm).Visible)
		' The title ends with the bitness of the process, as x64 or x86, and the folder of the
		' start file.
		Assert.EndsWith(" x" & If(Environment.Is64BitProcess, "64", "86") & " - Synoptical View - " & Folder, frm.Text)
	End Sub

	<Fact>
	Public Sub SecondCopyOfTheProgramEnds()
		File.WriteAllText(StartFile, "Hallo")
		Dim sArguments As String = """" & Path.Combine(AppContext.BaseDirectory, "LorreTec.exe") & """ """ & StartFile & """"
		Using oFirst As Process = Process.Start("mono", sArguments)
			Try
				' The first copy holds the lock of the running program once it has started.
				Dim oWatch As Stopwatch = Stopwatch.StartNew()
				' Waits at most 30 seconds for the first copy to take the lock; the second copy is
				' started either way.
				While Not RunningLockTaken() AndAlso oWatch.ElapsedMilliseconds < 30000
					Threading.Thread.Sleep(100)
				End While
				Using oSecond As Process = Process.Start("mono", sArguments)
					Dim bEnded As Boolean = oSecond.WaitForExit(30000)
					' A second copy still running after 30 seconds is killed so that it does not
					' outlive the test.
					If Not bEnded Then oSecond.Kill()
					Assert.True(bEnded)
				End Using
				Assert.False(oFirst.HasExited)
			Finally
				' The first copy is killed whether the asserts pass or not.
				oFirst.Kill()
			End Try
		End Using
	End Sub

	Private Function RunningLockTaken() As Boolean
		' Another process holds the lock on LorreTec.running when locking its first byte throws an
		' IOException. A lock taken here is released when the stream closes.
		Using oLock As New FileStream(Path.Combine(Path.GetTempPath(), "LorreTec.running"), FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
			Try
				oLock.Lock(0, 1)
				Return False
			Catch ex As IOException
				Return True
			End Try
		End Using
	End Function
End Class
