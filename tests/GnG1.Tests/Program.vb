Imports System.Threading
Imports Xunit.Runners

''' <summary>
''' Runs this assembly's tests and ends with the runner's summary as "N passed, N failed".
''' </summary>
Module Program

    ''' <summary>
    ''' The return value is the process exit code: 0 only when tests ran and none failed.
    ''' </summary>
    Function Main() As Integer
        ' Set by OnExecutionComplete, which the runner calls on its own thread; Main blocks on it
        ' below.
        Dim finished As New ManualResetEvent(False)
        Dim intTotal, intFailed, intSkipped As Integer
        ' WithoutAppDomain loads the tests into this process, and the runner is disposed at the
        ' end of the Using.
        Using runner As AssemblyRunner = AssemblyRunner.WithoutAppDomain(GetType(Program).Assembly.Location)
            runner.OnTestPassed = Sub(info) Console.WriteLine("[PASS] " & info.TestDisplayName)
            runner.OnTestFailed = Sub(info) Console.WriteLine("[FAIL] " & info.TestDisplayName & Environment.NewLine & info.ExceptionMessage & Environment.NewLine & info.ExceptionStackTrace)
            runner.OnExecutionComplete = Sub(info)
                                             intTotal = info.TotalTests
                                             intFailed = info.TestsFailed
                                             intSkipped = info.TestsSkipped
                                             finished.Set()
                                         End Sub
            ' parallel:=False runs the tests one at a time.
            runner.Start(parallel:=False)
            finished.WaitOne()
            ' The runner reports completion before its own worker is done.
            Do While runner.Status <> AssemblyRunnerStatus.Idle
                Thread.Sleep(100)
            Loop
        End Using
        ' Passed is derived: for example, 20 total with 2 failed and 1 skipped prints "17 passed,
        ' 2 failed".
        Console.WriteLine((intTotal - intFailed - intSkipped) & " passed, " & intFailed & " failed")
        ' A run with no tests also exits with 1, so an assembly that finds nothing does not count
        ' as passing.
        Return If(intFailed = 0 AndAlso intTotal > 0, 0, 1)
    End Function

End Module
