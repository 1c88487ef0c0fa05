Module Helpers

    ''' <summary>
    ''' Lets the windows and their background work run, 50 ms at a time, until Done gives True or
    ''' Tries more waits have passed.
    ''' </summary>
    Sub WaitUntil(Done As Func(Of Boolean), Tries As Integer)
        Dim Waited As Integer = 0
        Do Until Done() OrElse Waited > Tries
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(50)
            Waited += 1
        Loop
    End Sub

End Module
