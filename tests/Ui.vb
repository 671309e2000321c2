' One server, one port, one X display: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the main window as a user does, and the stand-in directory beside it.</summary>
Friend Module Ui

    Function Open() As frmMain
        Dim form As New frmMain()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Runs the action while a timer answers the first other window that opens, with its accept
    ''' button or by closing it; returns that window's title, or Nothing if none opened.
    ''' </summary>
    Function Answer(action As Action, Optional accept As Boolean = False) As String
        Dim title As String = Nothing
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick,
            Sub()
                For Each window As Form In Application.OpenForms
                    If TypeOf window IsNot frmMain Then
                        timer.Stop()
                        title = window.Text
                        If accept Then window.AcceptButton.PerformClick() Else window.Close()
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return title
    End Function

    ''' <summary>Stops the directory, or starts it again on an LDIF file: "stop" or "start FILE".</summary>
    Sub Directory(command As String)
        Using run As Process = Process.Start(Environment.GetEnvironmentVariable("AD_DIRECTORY"), command)
            run.WaitForExit()
            Assert.Equal(0, run.ExitCode)
        End Using
    End Sub

    Function Cell(form As frmMain, row As Integer, column As String) As String
        Return form.dgvADList.Rows(row).Cells(column).Value.ToString()
    End Function
End Module
