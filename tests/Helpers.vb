Imports System.Reflection
Imports System.Windows.Forms

Module Helpers

    ''' <summary>
    ''' Lets the windows and their background work run, 50 ms at a time, until Done gives True or
    ''' Tries more waits have passed.
    ''' </summary>
    Sub WaitUntil(Done As Func(Of Boolean), Tries As Integer)
        Dim Waited As Integer = 0
        Do Until Done() OrElse Waited > Tries
            Application.DoEvents()
            Threading.Thread.Sleep(50)
            Waited += 1
        Loop
    End Sub

    ''' <summary>
    ''' Calls a window's private event handler, as its control would.
    ''' </summary>
    Sub CallPrivate(Target As Object, Name As String)
        Target.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Nothing, EventArgs.Empty})
    End Sub

    Private Function AllControls(Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' Runs Work and answers the dialogs it opens, in turn, as a user would: each answer is the
    ''' button to press, or "name|button" to type the name into the dialog's name box (or its only
    ''' text box) first.
    ''' </summary>
    Sub AnswerDialogs(Work As Action, ParamArray Answers() As String)
        Dim Unanswered As New Queue(Of String)(Answers)
        Dim Answer As New Timer With {.Interval = 300}
        AddHandler Answer.Tick, Sub()
                                    For Each Dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray
                                        Dim Parts() As String = Unanswered.Peek.Split("|"c)
                                        Dim Controls As IEnumerable(Of Control) = AllControls(Dialog)
                                        Dim Button As Button = Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = Parts.Last)
                                        If Button IsNot Nothing Then
                                            Unanswered.Dequeue()
                                            If Unanswered.Count = 0 Then Answer.Stop()
                                            If Parts.Length = 2 Then
                                                Dim NameBox As Control = Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                                If NameBox Is Nothing Then NameBox = Controls.OfType(Of TextBox).First()
                                                NameBox.Text = Parts(0)
                                            End If
                                            Button.PerformClick()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        Answer.Start()
        Try
            Work()
        Finally
            Answer.Stop()
        End Try
        Assert.Empty(Unanswered)
    End Sub

End Module
