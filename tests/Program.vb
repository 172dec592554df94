' Runs the tests in this process. Its argument, the path of the start .lang file, is what
' frmMain reads as its command line.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Program
	' Mono now and then crashes while it aborts the worker threads that ran the forms at shutdown,
	' so once the results are written the process ends at once.
	<Runtime.InteropServices.DllImport("libc")>
	Private Sub _exit(ByVal lStatus As Integer)
	End Sub

	Sub Main()
		Dim lResult As Integer = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(New String() {}).GetAwaiter().GetResult()
		Console.Out.Flush()
		_exit(lResult)
	End Sub
End Module
