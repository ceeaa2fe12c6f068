Imports System.Threading

''' <summary>
''' Runs the tests' WinForms work on one UI thread with a message loop, as the host program does,
''' and answers the modal windows (message boxes, dialogs) that a job opens on its way.
''' </summary>
Public Module UI
    Private m_ui As Control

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
                                                                        Try
                                                                            a()
                                                                        Catch ex As Exception
                                                                            err = ex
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
        Run(Sub()
                Dim tm As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler tm.Tick, Sub()
                                        For Each f As Form In Application.OpenForms
                                            If f.Visible AndAlso (f.Text.Contains(key) OrElse f.GetType().Name.Contains(key)) Then
                                                tm.Stop()
                                                seen.Add(Describe(f))
                                                act(f)
                                                Exit For
                                            End If
                                        Next
                                    End Sub
                tm.Start()
            End Sub)
        Return seen
    End Function

    ''' <summary>A window's caption, a message box's text and its controls' texts.</summary>
    Public Function Describe(ByVal f As Form) As String
        Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return f.Text & ": " & If(fi Is Nothing, "", CStr(fi.GetValue(f)) & " ") & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text))
    End Function

    ''' <summary>Answers the next message box with the given result.</summary>
    Public Function AnswerBox(ByVal result As DialogResult) As List(Of String)
        Return Answer("MessageBox", Sub(f) f.DialogResult = result)
    End Function
End Module
