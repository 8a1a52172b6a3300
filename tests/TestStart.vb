' My.Forms default instances belong to the thread that made them: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestStart

    ''' <summary>
    ''' FrmMain of this thread, shown, so that its own Load has run the program's start.
    ''' </summary>
    Function Start() As FrmMain
        Dim f = My.MyProject.Forms.FrmMain
        If Not f.Visible Then f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Runs check while a timer closes each message box that it opens; warnings counts them.
    ''' </summary>
    Function RunClosingWarnings(ByVal check As Func(Of Boolean), ByRef warnings As Integer) As Boolean
        Dim n = 0
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               n += 1
                               Application.OpenForms(Application.OpenForms.Count - 1).Close()
                           End Sub
        t.Start()
        Dim result = check()
        t.Dispose()
        warnings = n
        Return result
    End Function

End Module
