Imports System.Threading

''' <summary>
''' Runs the tests' WinForms work on one UI thread with a message loop, as the host program does,
''' and answers the modal windows (message boxes, dialogs) that a job opens on its way.
''' </summary>
Public Module UI
    Private m_ui As Control
    ' the Run actions on the UI thread's stack (one blocked by a modal window stays there)
    Private m_depth As Integer
    ' the answers armed and not yet taken
    Private ReadOnly m_armed As New List(Of System.Windows.Forms.Timer)

    Private Sub Start()
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                m_ui = New Control()
                                m_ui.CreateControl()
                                Dim h As IntPtr = m_ui.Handle
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>
    ''' Runs a on the UI thread and rethrows what it throws. A modal window left open that blocks it
    ''' for a minute (an unanswered message box) fails the test with its text, and is closed.
    ''' </summary>
    Public Sub Run(ByVal a As Action)
        If m_ui Is Nothing Then Start()
        Dim err As Exception = Nothing
        Dim ar As IAsyncResult = m_ui.BeginInvoke(New MethodInvoker(Sub()
                                                                        m_depth += 1
                                                                        Try
                                                                            a()
                                                                        Catch ex As Exception
                                                                            err = ex
                                                                        Finally
                                                                            m_depth -= 1
                                                                        End Try
                                                                    End Sub))
        If Not ar.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(60)) Then
            Dim open As String = "(a busy UI thread)"
            m_ui.BeginInvoke(New MethodInvoker(Sub()
                                              open = ""
                                              For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                  If f.Modal Then
                                                      open &= Describe(f) & " | "
                                                      f.DialogResult = DialogResult.Cancel
                                                  End If
                                              Next
                                          End Sub))
            ar.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(10))
            Throw New TimeoutException("the UI is blocked by: " & open)
        End If
        If err IsNot Nothing Then Throw New Exception(err.ToString(), err)
    End Sub

    ''' <summary>
    ''' Once a window whose caption or type name contains key opens, runs act on it (from the modal
    ''' loop that shows it). Returns a list that collects the texts of the windows answered.
    ''' </summary>
    Public Function Answer(ByVal key As String, ByVal act As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of String)
        Run(Sub() WhenOpen(key, Sub(f)
                               seen.Add(Describe(f))
                               act(f)
                           End Sub))
        Return seen
    End Function

    ''' <summary>Answer, armed from the UI thread (e.g. by an answer for the window it opens next); a
    ''' window other than after.</summary>
    Public Sub WhenOpen(ByVal key As String, ByVal act As Action(Of Form), Optional ByVal after As Form = Nothing)
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 100}
        m_armed.Add(tm)
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                    If f.Visible AndAlso f IsNot after AndAlso (f.Text.Contains(key) OrElse f.GetType().Name.Contains(key)) Then
                                        tm.Stop()
                                        m_armed.Remove(tm)
                                        act(f)
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>
    ''' Answers the windows of steps (key, act) one after the other: each step is armed once the one
    ''' before has found its window, and its act runs apart from the timer (it may open the next).
    ''' Returns a list that collects the texts of the windows answered.
    ''' </summary>
    Public Function AnswerInTurn(ByVal ParamArray steps() As Tuple(Of String, Action(Of Form))) As List(Of String)
        Dim seen As New List(Of String)
        Dim arm As Action(Of Integer, Form) = Nothing
        arm = Sub(i, prev)
                  If i < steps.Length Then WhenOpen(steps(i).Item1, Sub(f)
                                                                        seen.Add(Describe(f))
                                                                        arm(i + 1, f)
                                                                        f.BeginInvoke(New MethodInvoker(Sub() steps(i).Item2.Invoke(f)))
                                                                    End Sub, prev)
              End Sub
        Run(Sub() arm(0, Nothing))
        Return seen
    End Function

    ''' <summary>Keeps a timer that answers windows (UI thread), for CloseLeftovers to stop.</summary>
    Public Sub KeepTimer(ByVal tm As System.Windows.Forms.Timer)
        m_armed.Add(tm)
    End Sub

    ''' <summary>
    ''' Runs act on the UI thread once cond holds (called from an answer: a dialog that fills itself
    ''' in its Load lets the answer's timer run from there).
    ''' </summary>
    Public Sub WhenReady(ByVal cond As Func(Of Boolean), ByVal act As Action)
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 200}
        m_armed.Add(tm)
        AddHandler tm.Tick, Sub()
                                If Not cond() Then Exit Sub
                                tm.Stop()
                                act()
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>
    ''' Clears what a test leaves behind: the answers it armed and did not use; its modal windows,
    ''' cancelled (and those the code opens next) till no earlier action waits on the UI thread;
    ''' then the plug-in's other windows but the main one, closed as a user closes them.
    ''' </summary>
    Public Sub CloseLeftovers()
        For i As Integer = 1 To 100
            Dim idle As Boolean
            Run(Sub()
                    For Each tm In m_armed
                        tm.Stop()
                    Next
                    m_armed.Clear()
                    idle = m_depth = 1
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If f.Modal Then
                            idle = False
                            f.DialogResult = DialogResult.Cancel
                        ElseIf idle AndAlso f.GetType().Assembly Is GetType(KT3D_H2O.frmKT3D).Assembly AndAlso f IsNot KT3D_H2O.mKT3D Then
                            idle = False
                            f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                        End If
                    Next
                End Sub)
            If idle Then Exit Sub
            Thread.Sleep(100)
        Next
    End Sub

    ''' <summary>A message box's text.</summary>
    Public Function MsgText(ByVal f As Form) As String
        Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(fi Is Nothing, "", CStr(fi.GetValue(f)))
    End Function

    ''' <summary>A window's caption, a message box's text and its controls' texts.</summary>
    Public Function Describe(ByVal f As Form) As String
        Return f.Text & ": " & If(MsgText(f) = "", "", MsgText(f) & " ") & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text))
    End Function

    ''' <summary>Answers the next message box with the given result.</summary>
    Public Function AnswerBox(ByVal result As DialogResult) As List(Of String)
        Return Answer("MessageBox", Sub(f) f.DialogResult = result)
    End Function

    ''' <summary>Answers the next message box with result; the list gets its message text.</summary>
    Public Function AnswerText(Optional ByVal result As DialogResult = DialogResult.OK) As List(Of String)
        Dim l As New List(Of String)
        Answer("MessageBox", Sub(f)
                                 l.Add(MsgText(f))
                                 f.DialogResult = result
                             End Sub)
        Return l
    End Function

    ''' <summary>A control's controls, all levels down.</summary>
    Public Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>
    ''' An answer for Mono's (managed) open/save file dialog: types file into its name box, runs
    ''' then (if given) and presses Open/Save.
    ''' </summary>
    Public Function ChooseFile(ByVal file As String, Optional ByVal [then] As Action = Nothing) As Action(Of Form)
        Return Sub(f)
                   AllControls(f).OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = file
                   If [then] IsNot Nothing Then [then]()
                   AllControls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Save" OrElse b.Text.Replace("&", "") = "Open").PerformClick()
               End Sub
    End Function
End Module
