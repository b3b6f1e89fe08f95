Imports System.Collections.Concurrent
Imports System.IO
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the host (PowerPoint's stand-in) in-process with the add-in, on the one thread that runs
''' every command of every host (Windows Forms keeps a window to the thread that made it, and under
''' Mono sends the continuations of awaits to the first thread that made one), and returns what
''' the commands printed. Its setup gives the add-in's user data a new temporary folder and, unless
''' the test asks for no licence, first writes the licence cache there and waits for access.
''' </summary>
Public NotInheritable Class AddInHost
    Implements IDisposable

    Private Shared ReadOnly mWork As New BlockingCollection(Of Action)
    Private Shared ReadOnly mThread As Thread = StartThread()
    Private ReadOnly mConfigFolder As String
    Private ReadOnly mPreviousConfigHome As String
    Private ReadOnly mAddIn As ThisAddIn

    Public Sub New(Optional licensed As Boolean = True)
        mPreviousConfigHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        mConfigFolder = Path.Combine(Path.GetTempPath(), "FenroLix.Tests." & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(mConfigFolder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", mConfigFolder)
        If licensed AndAlso Not LicenceCache.Write() Then Throw New InvalidOperationException("The licence cache could not be written")
        Dim addInPath As String = GetType(ThisAddIn).Assembly.Location
        Dim addIn As ThisAddIn = Nothing
        Capture(Sub() addIn = DirectCast(Host.Start(addInPath), ThisAddIn))
        mAddIn = addIn
        If licensed Then WaitForAccess()
    End Sub

    ''' <summary>
    ''' The add-in object the host started.
    ''' </summary>
    Public ReadOnly Property AddIn As ThisAddIn
        Get
            Return mAddIn
        End Get
    End Property

    ''' <summary>
    ''' Runs the command lines (the host's command language) and returns what they printed.
    ''' </summary>
    Public Function Run(ParamArray lines As String()) As String
        Return Capture(Sub()
                           For Each line As String In lines
                               Host.RunLine(line)
                           Next
                       End Sub)
    End Function

    ''' <summary>
    ''' Queues the answer for the next dialog of that form type (<c>MessageBox</c> for a message
    ''' box, <c>OpenFileDialog</c> for a file dialog): settings such as <c>SpacingUpDown=5</c>, then
    ''' the button to click; for a file dialog, the file's path.
    ''' </summary>
    Public Sub Answer(form As String, ParamArray settingsAndButton As String())
        Run("answer " & form & " " & String.Join(" ", settingsAndButton.Select(Function(s) """" & s & """")))
    End Sub

    ''' <summary>
    ''' Waits, letting the host's messages run, until the licence check has granted access.
    ''' </summary>
    Public Sub WaitForAccess()
        Dim deadline As DateTime = DateTime.UtcNow.AddSeconds(60)
        While Not OnHostThread(Function()
                                   System.Windows.Forms.Application.DoEvents()
                                   Return mAddIn.AccessGranted
                               End Function)
            If DateTime.UtcNow > deadline Then Throw New TimeoutException("The add-in did not grant access within 60 s")
            Thread.Sleep(100)
        End While
    End Sub

    ''' <summary>
    ''' Closes the add-in and removes the temporary user-data folder.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Capture(Sub() Host.Stop())
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", mPreviousConfigHome)
        Try
            Directory.Delete(mConfigFolder, True)
        Catch ex As IOException
            ' a file the add-in still holds stays in the temporary folder
        End Try
    End Sub

    Private Shared Function StartThread() As Thread
        Dim thread As New Thread(AddressOf Work) With {.IsBackground = True}
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        Return thread
    End Function

    Private Shared Sub Work()
        For Each action As Action In mWork.GetConsumingEnumerable()
            action()
        Next
    End Sub

    ''' <summary>
    ''' Runs the function on the host's thread and returns its result (or throws its exception).
    ''' </summary>
    Private Function OnHostThread(Of T)(f As Func(Of T)) As T
        Dim result As T = Nothing
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim()
            mWork.Add(Sub()
                          Try
                              result = f()
                          Catch ex As Exception
                              failure = ExceptionDispatchInfo.Capture(ex)
                          Finally
                              done.Set()
                          End Try
                      End Sub)
            If Not done.Wait(TimeSpan.FromMinutes(5)) Then Throw New TimeoutException("The host did not finish within 5 minutes")
        End Using
        failure?.Throw()
        Return result
    End Function

    ''' <summary>
    ''' Runs the action on the host's thread and returns what it printed to Console.Out.
    ''' </summary>
    Private Function Capture(action As Action) As String
        Return OnHostThread(Function()
                                Dim writer As New StringWriter()
                                Dim previous As TextWriter = Console.Out
                                Console.SetOut(writer)
                                Try
                                    action()
                                Finally
                                    Console.SetOut(previous)
                                End Try
                                Return writer.ToString()
                            End Function)
    End Function

End Class
