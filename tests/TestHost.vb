Imports System.Collections.Concurrent
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one UI thread, with the library's folders in a temporary folder.
''' </summary>
Public Module TestHost
    Private ReadOnly moQueue As New BlockingCollection(Of Action)
    Private ReadOnly moThread As Thread = StartThread()

    Private Function StartThread() As Thread
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Path.GetTempPath, "JALVANO.Tests." & Guid.NewGuid.ToString))
        Dim oThread As New Thread(Sub()
                                      For Each oAction As Action In moQueue.GetConsumingEnumerable
                                          oAction()
                                      Next
                                  End Sub) With {.IsBackground = True}
        oThread.SetApartmentState(ApartmentState.STA)
        oThread.Start()
        Return oThread
    End Function

    ''' <summary>
    ''' Runs the action on the UI thread and rethrows what it throws.
    ''' </summary>
    Public Sub OnUI(Action As Action)
        Dim oError As Exception = Nothing
        Using oDone As New ManualResetEventSlim
            moQueue.Add(Sub()
                            Try
                                Action()
                            Catch ex As Exception
                                oError = ex
                            End Try
                            oDone.Set()
                        End Sub)
            oDone.Wait()
        End Using
        If oError IsNot Nothing Then Throw New Exception(oError.ToString, oError)
    End Sub

    ''' <summary>
    ''' Lets the forms handle their messages and timers for the given time.
    ''' </summary>
    Public Sub Pump(Optional Milliseconds As Integer = 300)
        Dim oEnd As Date = Date.Now.AddMilliseconds(Milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Date.Now < oEnd
    End Sub

    ''' <summary>
    ''' Forgets the built library, so the next GetLib reads the folders again, as a restart does.
    ''' </summary>
    Public Sub RestartLibrary()
        GetType(JALVANO.Library).GetField("moLibrary", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Starts the main form as the program does and waits for its start-up tick to fill the
    ''' library panel.
    ''' </summary>
    Public Function StartMain() As JALVANO.frmMDIMain
        Dim oMain As New JALVANO.frmMDIMain
        oMain.Show()
        Dim oEnd As Date = Date.Now.AddSeconds(20)
        While oMain.glLibrary.Groups.Count = 0 AndAlso Date.Now < oEnd
            Pump(50)
        End While
        Return oMain
    End Function
End Module
