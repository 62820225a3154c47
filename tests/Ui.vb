Imports System.Collections.Concurrent
Imports System.Threading

''' <summary>
''' Runs every test body on one STA thread, as the program runs on its one UI thread: the forms'
''' default instances (My.Forms) belong to the thread that made them.
''' </summary>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly worker As Thread = StartWorker()

    Private Function StartWorker() As Thread
        Dim thread As New Thread(Sub()
                                     For Each item As Action In work.GetConsumingEnumerable()
                                         item()
                                     Next
                                 End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        Return thread
    End Function

    Public Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Public ReadOnly Property Forms As Twindemo.My.MyProject.MyForms
        Get
            Return Twindemo.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Lets the forms handle their pending messages (activation, painting).</summary>
    Public Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
            Thread.Sleep(20)
        Next
    End Sub

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (ByVal display As IntPtr) As IntPtr
    Private Declare Function XGrabKeyboard Lib "libX11.so.6" (ByVal display As IntPtr, ByVal window As IntPtr, ByVal ownerEvents As Integer, ByVal pointerMode As Integer, ByVal keyboardMode As Integer, ByVal time As IntPtr) As Integer
    Private Declare Function XUngrabKeyboard Lib "libX11.so.6" (ByVal display As IntPtr, ByVal time As IntPtr) As Integer
    Private Declare Function XSync Lib "libX11.so.6" (ByVal display As IntPtr, ByVal discard As Integer) As Integer
    Private ReadOnly display As IntPtr = XOpenDisplay(IntPtr.Zero)

    ''' <summary>
    ''' Holds a key down in the X server while the body runs (GetAsyncKeyState reads it). The keyboard
    ''' is grabbed meanwhile, so the key's events reach no window of the program.
    ''' </summary>
    Public Sub WithKey(ByVal key As String, ByVal body As Action)
        XGrabKeyboard(display, XDefaultRootWindow(display), 0, 1, 1, IntPtr.Zero)
        XSync(display, 0)
        Process.Start("xdotool", "keydown " & key).WaitForExit()
        Try
            body()
        Finally
            Process.Start("xdotool", "keyup " & key).WaitForExit()
            XUngrabKeyboard(display, IntPtr.Zero)
            XSync(display, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Answers every message box that opens while the body runs with the button of that text, and
    ''' returns the first one's caption.
    ''' </summary>
    Public Function Answer(ByVal button As String, ByVal body As Action) As String
        Dim caption As String = Nothing
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each form As Form In Application.OpenForms
                                       For Each control As Control In form.Controls
                                           If TypeOf control Is Button AndAlso control.Text.Replace("&", "") = button Then
                                               If caption Is Nothing Then caption = form.Text
                                               CType(control, Button).PerformClick()
                                               Return
                                           End If
                                       Next
                                   Next
                               End Sub
        timer.Start()
        Try
            body()
        Finally
            timer.Stop()
        End Try
        Return caption
    End Function
End Module

''' <summary>The program's forms as a user reaches them from the main window.</summary>
Module Program
    Public Function Main() As Twindemo.TwinLab
        Dim window = Ui.Forms.TwinLab
        If Not window.Visible Then window.Show()
        Return window
    End Function

    ''' <summary>The bench, opened from the menu, connected and powered on.</summary>
    Public Function Bench() As Twindemo.Motorlab
        Main().MotorLabToolStripMenuItem.PerformClick()
        Ui.Pump()
        Dim lab = Ui.Forms.Motorlab
        If lab.Isconnected = 0 Then lab.Connect.PerformClick()
        If lab.PowerIsOn = 0 Then lab.Power.PerformClick()
        Return lab
    End Function

    ''' <summary>
    ''' The bench with motor n selected in its combo, after another motor, so that the bench reads
    ''' its setup (step mode) afresh.
    ''' </summary>
    Public Function Bench(ByVal n As Integer) As Twindemo.Motorlab
        Dim lab = Bench()
        lab.selmot.SelectedIndex = n Mod 4
        lab.selmot.SelectedIndex = n - 1
        Return lab
    End Function

    ''' <summary>Sends a move or micropulse command with the bench's Send button and returns its reply.</summary>
    Public Function Send(ByVal command As String) As String
        Dim lab = Ui.Forms.Motorlab
        lab.ManuelCommand.Text = command
        lab.ManuelSend.PerformClick()
        Return lab.primres
    End Function
End Module

Module Events
    ''' <summary>Raises a control's event (OnMouseUp, OnKeyDown, ...) so the handlers wired to it run.</summary>
    Public Sub Fire(ByVal control As Control, ByVal name As String, ByVal args As EventArgs)
        control.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance,
                                    Nothing, {args.GetType()}, Nothing).Invoke(control, {args})
    End Sub

    Public Sub MouseUp(ByVal control As Control)
        Fire(control, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    End Sub

    ''' <summary>Presses a key in a text box: held down in the X server while its KeyDown runs.</summary>
    Public Sub Press(ByVal box As Control, ByVal key As String)
        Ui.WithKey(key, Sub() Fire(box, "OnKeyDown", New KeyEventArgs(Keys.None)))
    End Sub
End Module
