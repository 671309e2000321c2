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
    ''' Runs the action while a timer answers each other window that opens, with its accept button
    ''' if asked and it has one, else by closing it; returns the last one's title, or Nothing if
    ''' none opened.
    ''' </summary>
    Function Answer(action As Action, Optional accept As Boolean = False) As String
        Dim title As String = Nothing
        Dim answered As New List(Of Form)
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick,
            Sub()
                For Each window As Form In Application.OpenForms
                    If TypeOf window IsNot frmMain AndAlso Not answered.Contains(window) Then
                        answered.Add(window)
                        title = window.Text
                        ' Posted, so that this tick ends and the next one can answer a window that the
                        ' click opens.
                        If accept AndAlso window.AcceptButton IsNot Nothing Then
                            window.BeginInvoke(New MethodInvoker(AddressOf window.AcceptButton.PerformClick))
                        Else
                            window.Close()
                        End If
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
