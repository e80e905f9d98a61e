Imports System.IO
Imports System.Threading
Imports Program = industry4_0.My.MyProject
Imports Settings = industry4_0.My.MySettings

''' <summary>
''' What the tests share: one UI thread on which every form is made, shown and read, as the program
''' has one; the panel stand-in as the program's peer on 127.0.0.1:8000; the main window.
''' </summary>
Friend Module TestHelpers
    Private ReadOnly mInvoker As Control = startUiThread()
    Private mPanel As PanelServer.PanelServer

    Private Function startUiThread() As Control
        Dim ready As New ManualResetEvent(False)
        Dim invoker As Control = Nothing
        Dim uiThread As New Thread(
            Sub()
                invoker = New Control()
                invoker.CreateControl()
                ready.Set()
                Application.Run()
            End Sub) With {.IsBackground = True}
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.Start()
        ready.WaitOne()
        ' LogString writes C:\DATA\System.log, which MONO_IOMAP puts in C:/DATA under the working folder.
        Directory.CreateDirectory(Path.Combine(Environment.CurrentDirectory, "C:", "DATA"))
        Return invoker
    End Function

    Friend Function Ui(Of T)(f As Func(Of T)) As T
        Return DirectCast(mInvoker.Invoke(f), T)
    End Function

    Friend Sub Ui(a As Action)
        mInvoker.Invoke(a)
    End Sub

    ''' <summary>
    ''' Checks the condition on the UI thread until it holds or the seconds have passed.
    ''' </summary>
    Friend Function WaitFor(condition As Func(Of Boolean), seconds As Double) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do
            If Ui(condition) Then Return True
            Thread.Sleep(100)
        Loop While Date.Now < deadline
        Return False
    End Function

    ''' <summary>
    ''' The panel stand-in, started once, with all its coils and registers cleared.
    ''' </summary>
    Friend Function Panel() As PanelServer.PanelServer
        If mPanel Is Nothing Then
            mPanel = New PanelServer.PanelServer()
            mPanel.Start(8000)
        End If
        Array.Clear(mPanel.Coils, 0, mPanel.Coils.Length)
        Array.Clear(mPanel.Registers, 0, mPanel.Registers.Length)
        Return mPanel
    End Function

    ''' <summary>
    ''' Shows the main window as the splash does, with the panel at 127.0.0.1 and Italian texts.
    ''' </summary>
    Friend Function OpenMain() As frmMain
        Return Ui(Function()
                      Settings.Default.panelIPAddress = "127.0.0.1"
                      Resources.Language = Resources.CultureCodeName.it_IT
                      ALARMS = New alrAlarmSystem
                      Dim main As frmMain = Program.Forms.frmMain
                      main.Show()
                      Return main
                  End Function)
    End Function

    Friend Sub CloseForm(form As Form)
        Ui(Sub() form.Close())
    End Sub
End Module
