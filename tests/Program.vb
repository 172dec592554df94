' Runs the tests in this process. Its argument, the path of the start .lang file, is what
' frmMain reads as its command line.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Program
	Function Main() As Integer
		Return Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(New String() {}).GetAwaiter().GetResult()
	End Function
End Module
