Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports JalreZo

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts JalreZo's Form1 as the program does, each test on a UI thread of its own with a fresh
''' application-data folder, against the document server's stand-in served in this process.
''' </summary>
Module Program
    Private server As Net.HttpListener
    Public ServerUrl As String
    Public ServerFolder As String
    Public Messages As New List(Of String)

    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "jalrezo-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Runs a test on the one UI thread (STA, with a Windows Forms synchronization context) that
    ''' all tests share, as Mono's Windows Forms marshals to the first such thread.
    ''' </summary>
    Public Sub OnUiThread(test As Action)
        If server Is Nothing Then
            Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            probe.Start()
            Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
            probe.Stop()
            ServerFolder = NewFolder()
            server = InforouterStub.Server.Start(port, ServerFolder)
            ServerUrl = "http://127.0.0.1:" & port & "/inforouter"
            Dim thread As New Thread(AddressOf UiLoop)
            thread.IsBackground = True
            thread.SetApartmentState(ApartmentState.STA)
            thread.Start()
        End If
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", NewFolder())
        Messages.Clear()
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim()
        tests.Add(
            Sub()
                Try
                    test()
                Catch ex As Exception
                    failure = ExceptionDispatchInfo.Capture(ex)
                End Try
                For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                    open.Dispose()
                Next
                done.Set()
            End Sub)
        done.Wait()
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    Private ReadOnly tests As New Concurrent.BlockingCollection(Of Action)

    Private Sub UiLoop()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' Message boxes are read and closed, as a person would.
        Dim closer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler closer.Tick,
            Sub()
                For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not TypeOf dialog Is Form1 Then
                        Messages.Add(dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog))
                        dialog.Close()
                    End If
                Next
            End Sub
        closer.Start()
        Do
            tests.Take()()
        Loop
    End Sub

    ''' <summary>Pumps messages until the condition holds; fails after 30 seconds.</summary>
    Public Sub WaitFor(condition As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(30)
        Do Until condition()
            If Date.Now > until Then Throw New TimeoutException("condition not met")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Starts the program's main form with the given command-line arguments and waits for its start-up work.</summary>
    Public Function StartProgram(ParamArray args As String()) As Form1
        Dim application As Object = GetType(Form1).Assembly.GetType("JalreZo.My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        GetType(ApplicationServices.ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(application, New ObjectModel.ReadOnlyCollection(Of String)(args))
        Dim form As New Form1()
        form.Show()
        WaitFor(Function() Not form.initwork.IsBusy AndAlso Not form.checkcommand.IsBusy AndAlso Not form.loadpsettings.IsBusy)
        Return form
    End Function

    ''' <summary>Writes a batch with the capture program's stand-in; returns the command file.</summary>
    Public Function Capture(folder As String, Optional job As String = "Invoices") As String
        Dim script As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/capture/capture.py")
        Process.Start(New ProcessStartInfo("python3", """" & script & """ """ & folder & """ " & job) With {.UseShellExecute = False, .RedirectStandardOutput = True}).WaitForExit()
        Return Path.Combine(folder, "Batch001.cmd")
    End Function

    ''' <summary>Writes a job's saved settings files, as the settings screens save them.</summary>
    Public Sub SaveJob(form As Form1, job As String, connection As String, location As String, Optional other As String = "False| |False|False|True|/tmp|False|False", Optional mapping As String = "INVNO%NUMBER%true%10^InvoiceNo¬CUSTOMER%CHAR%true%20^Customer¬INVDATE%DATE%false%8^InvoiceDate¬SCANNEDBY%CHAR%FALSE%40^windows_user¬")
        Dim folder As String = GetField(form, "jobsfolder") & job & Path.DirectorySeparatorChar
        Directory.CreateDirectory(folder)
        File.WriteAllText(folder & "connection.txt", connection & vbCrLf)
        File.WriteAllText(folder & "location.txt", location & vbCrLf)
        File.WriteAllLines(folder & "customproperty.txt", {"Invoice", mapping, "Finance", "INVOICE"})
        File.WriteAllLines(folder & "other.txt", other.Split("|"c))
    End Sub

    Public Function GetField(form As Form1, name As String) As Object
        Return GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

    Public Sub SetField(form As Form1, name As String, value As Object)
        GetType(Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, value)
    End Sub

    Public Sub CallMethod(form As Form1, name As String)
        GetType(Form1).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing)
    End Sub

    ''' <summary>Writes a saved connection as the program stores it: config.ini with the encrypted password.</summary>
    Public Function SaveConnection(form As Form1, user As String, password As String) As String
        Dim folder As String = GetField(form, "connectionsfolder") & "http-127.0.0.1-" & user & "\"
        Directory.CreateDirectory(folder)
        Dim wrapper As Simple3Des = GetField(form, "wrapper")
        Dim config As New XElement("settings", New XElement("webserviceurl", ServerUrl), New XElement("username", user), New XElement("password", wrapper.EncryptData(password)))
        config.Save(folder & "config.ini")
        Return folder
    End Function
End Module
