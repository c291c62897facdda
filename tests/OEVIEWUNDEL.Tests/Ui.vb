<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's windows as a user would, from a WinForms timer inside the program's own
''' message loop: each tick runs the next step on the window on top (the screen, a message box,
''' the report window, a pick list).
''' </summary>
Public Module Ui
    <Runtime.InteropServices.DllImport("libX11.so.6")>
    Private Function XSetInputFocus(display As IntPtr, window As IntPtr, revertTo As Integer, time As IntPtr) As Integer
    End Function

    ''' <summary>Runs start, which shows a window modally, while the steps run in turn.</summary>
    Public Sub Drive(start As Action, ParamArray steps() As Action(Of Form))
        Dim nextStep As Integer = 0
        Dim waiting As Boolean = False
        Dim failure As Exception = Nothing
        Dim timer As New Timer With {.Interval = 150}
        ' A step runs from the message queue, not inside the tick, so that while it waits on a
        ' modal window the timer ticks on and the next step answers that window.
        Dim runStep As Action = Sub()
                                    waiting = False
                                    Dim open As Form() = Application.OpenForms.Cast(Of Form)().ToArray()
                                    Try
                                        If nextStep >= steps.Length Then Throw New Xunit.Sdk.XunitException("left open: " & open.Last().Name)
                                        nextStep += 1
                                        steps(nextStep - 1)(open.Last())
                                    Catch ex As Exception
                                        If failure Is Nothing Then failure = ex
                                        For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToArray()
                                            f.Close()
                                        Next
                                    End Try
                                End Sub
        AddHandler timer.Tick, Sub()
                                   If waiting OrElse Application.OpenForms.Count = 0 Then Return
                                   waiting = True
                                   Application.OpenForms(0).BeginInvoke(runStep)
                               End Sub
        timer.Start()
        start()
        timer.Dispose()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Assert.Equal(steps.Length, nextStep)
    End Sub

    ''' <summary>The screen that is open.</summary>
    Public Function Screen() As OEViewUndel
        Return Application.OpenForms.OfType(Of OEViewUndel)().Single()
    End Function

    ''' <summary>Reads a message box's text and presses its OK button.</summary>
    Public Function Ok(box As Form) As String
        Dim text As String = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
        box.Controls.OfType(Of Button)().Single().PerformClick()
        Return text
    End Function

    ''' <summary>Gives control's window the X focus and the control the focus, then types keys.</summary>
    Public Sub Type(control As Control, keys As String)
        Dim display As IntPtr = System.Type.GetType("System.Windows.Forms.XplatUIX11, System.Windows.Forms").GetField("DisplayHandle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        XSetInputFocus(display, control.FindForm().Handle, 2, IntPtr.Zero)
        control.Focus()
        SendKeys.Send(keys)
    End Sub
End Module
