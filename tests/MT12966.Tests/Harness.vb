Imports System.Runtime.CompilerServices
Imports MT12966

''' <summary>
''' The test assembly is also a program: the program under test reads its files beside its own
''' start file (Application.StartupPath), which in the test host is the host's folder. So each
''' test that starts the program runs in a process of this assembly: "--test Class#Method" runs
''' that test there; no arguments but the program's own runs the program and prints each message
''' as it appears (for the start's error paths, which end the process), then the run type.
''' </summary>
Public Module Harness
    Public InHarness As Boolean

    Public Sub Main(ByVal args() As String)
        If args.Length = 2 AndAlso args(0) = "--test" Then
            InHarness = True
            Dim names() As String = args(1).Split("#"c)
            Dim testClass As Type = GetType(Harness).Assembly.GetType(names(0))
            Try
                testClass.GetMethod(names(1)).Invoke(Activator.CreateInstance(testClass), Nothing)
                Environment.Exit(0)
            Catch ex As Exception
                Console.WriteLine(If(ex.InnerException, ex).ToString())
                Environment.Exit(1)
            End Try
        End If
        Dim run As New ProgramRun With {.OnMessage = Sub(text) Console.WriteLine("MSG:" & text)}
        run.Quit().Run()
        Console.WriteLine("処理タイプ:" & gint処理タイプ)
        Environment.Exit(0)
    End Sub

    ''' <summary>Starts this assembly as a program with the arguments given; returns what it printed.</summary>
    Public Function RunProcess(ByVal arguments As String, Optional ByRef exitCode As Integer = 0) As String
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDir, "MT12966.Tests.exe") & """ " & arguments) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = AppDir}
        Using proc As Process = Process.Start(info)
            Dim output As String = proc.StandardOutput.ReadToEnd()
            proc.WaitForExit()
            exitCode = proc.ExitCode
            Return output
        End Using
    End Function
End Module

''' <summary>Each test starts from the shipped settings and empty tables.</summary>
Public MustInherit Class ProgramTest
    Protected Sub New()
        Reset()
    End Sub

    ''' <summary>
    ''' In the test host, runs the calling test in a process of its own and returns True; in that
    ''' process returns False, so the test goes on there.
    ''' </summary>
    Protected Function RanInHarness(<CallerMemberName> Optional ByVal testName As String = Nothing) As Boolean
        If InHarness Then Return False
        Dim exitCode As Integer
        Dim output As String = RunProcess("--test " & Me.GetType().FullName & "#" & testName, exitCode)
        Assert.True(exitCode = 0, output)
        Return True
    End Function
End Class
