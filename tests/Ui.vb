Imports System.Reflection

''' <summary>
''' What a user does with the controls: clicks, drags and answers to modal dialogs.
''' </summary>
Friend Module Ui

    ''' <summary>
    ''' Shows the control on a new form, as a host would.
    ''' </summary>
    Public Function Host(ByVal control As Control) As Form
        Dim form As New Form With {.Size = New Size(1100, 700)}
        form.Controls.Add(control)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Raises a protected On... method of the control, as the user's mouse would.
    ''' </summary>
    Public Sub Raise(ByVal control As Control, ByVal method As String, Optional ByVal e As EventArgs = Nothing)
        Dim info = GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance)
        info.Invoke(control, New Object() {If(e, EventArgs.Empty)})
    End Sub

    Public Function Mouse(ByVal x As Integer, ByVal y As Integer, Optional ByVal clicks As Integer = 1) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, clicks, x, y, 0)
    End Function

    ''' <summary>
    ''' Presses the button of the dialog that shows this text.
    ''' </summary>
    Public Sub Press(ByVal dialog As Form, ByVal text As String)
        For Each button As Button In All(Of Button)(dialog)
            If button.Text = text Then button.PerformClick() : Return
        Next
        Throw New InvalidOperationException("No button " & text & " on " & dialog.Text)
    End Sub

    Public Function All(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each child As Control In parent.Controls
            If TypeOf child Is T Then found.Add(CType(child, T))
            found.AddRange(All(Of T)(child))
        Next
        Return found
    End Function

    ''' <summary>
    ''' Runs action while answering the modal dialogs it opens, one step a dialog, in order. The
    ''' captions of the dialogs answered are returned. A dialog still open after five seconds is
    ''' closed, so a test that waits for the wrong dialog fails instead of hanging.
    ''' </summary>
    Public Function Answering(ByVal action As Action, ByVal ParamArray steps() As Action(Of Form)) As List(Of String)
        Dim pending As New Queue(Of Action(Of Form))(steps)
        Dim captions As New List(Of String)
        Dim last As Form = Nothing
        Dim ticks As Integer = 0
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    ticks += 1
                    Dim top As Form = Nothing
                    For Each open As Form In Application.OpenForms
                        If open.Modal AndAlso open.Visible Then top = open
                    Next
                    If top Is Nothing Then Return
                    If ticks > 100 Then top.Close() : Return
                    If top Is last OrElse pending.Count = 0 Then Return
                    last = top
                    captions.Add(top.Text)
                    Dim [step] = pending.Dequeue()
                    top.BeginInvoke([step], top)
                End Sub
            timer.Start()
            action()
        End Using
        Assert.Empty(pending)
        Return captions
    End Function

    Public Sub Yes(ByVal dialog As Form)
        Press(dialog, "Yes")
    End Sub

    Public Sub Ok(ByVal dialog As Form)
        Press(dialog, "OK")
    End Sub

End Module
