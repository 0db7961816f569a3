Imports System.Runtime.InteropServices
Imports System.Reflection

''' <summary>
''' Test helper process. "Tests.exe drive EXE SCRIPT ARGS..." runs the program EXE as a user starts it
''' (its own folder, file name and command line, in an AppDomain of its own), and on its UI thread
''' hands every window it opens to the script SCRIPT (a Shared Sub(Form) of this assembly, given as
''' "Class.Method"). Message boxes are logged to standard output and answered from Ui.Answer.
''' </summary>
Public Class Driver
    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(argc As Integer, argv As String()) As Integer
    End Function

    Public Shared Function Main(args As String()) As Integer
        If args.Length < 3 OrElse args(0) <> "drive" Then Return 2
        Dim exe = Path.GetFullPath(args(1))
        Dim progArgs = args.Skip(3).ToArray()
        ' Application.ExecutablePath and My.Application.CommandLineArgs read the process's command line.
        Dim argv = New String() {exe}.Concat(progArgs).ToArray()
        mono_runtime_set_main_args(argv.Length, argv)
        Dim setup As New AppDomainSetup With {.ApplicationBase = Path.GetDirectoryName(exe)}
        Dim domain = AppDomain.CreateDomain(Path.GetFileName(exe), Nothing, setup)
        Dim agent = CType(domain.CreateInstanceFromAndUnwrap(GetType(Driver).Assembly.Location, GetType(Agent).FullName), Agent)
        Dim code = agent.Run(exe, args(2), progArgs)
        Console.Out.Flush()
        Return code
    End Function
End Class

''' <summary>Runs inside the program's AppDomain.</summary>
Public Class Agent
    Inherits MarshalByRefObject

    Public Function Run(exe As String, script As String, progArgs As String()) As Integer
        Dim dot = script.LastIndexOf("."c)
        Dim target = GetType(Agent).Assembly.GetType("Tests." & script.Substring(0, dot), True).GetMethod(script.Substring(dot + 1))
        Ui.Script = Sub(f) target.Invoke(Nothing, New Object() {f})
        Dim timer As New Timer With {.Interval = 150}
        AddHandler timer.Tick, AddressOf Ui.Tick
        timer.Start()
        Try
            Dim code = AppDomain.CurrentDomain.ExecuteAssembly(exe, progArgs)
            Ui.Log("EXIT " & code)
            Return code
        Catch ex As Exception
            Ui.Log("CRASH " & ex.ToString())
            Return 99
        End Try
    End Function
End Class
