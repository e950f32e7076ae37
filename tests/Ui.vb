<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'Test helper: runs all window work on one thread, closes the dialogs that a click opens, and makes Mercurial repositories.
Friend Module Ui
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly WindowThread As Thread = StartWindowThread()

    Private Function StartWindowThread() As Thread
        Dim t As New Thread(Sub()
                                For Each item In Work.GetConsumingEnumerable()
                                    item()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    'Runs action on the window thread and throws again what it throws.
    Sub Run(action As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             action()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    'Clicks button; a timer closes each other window that opens, after answer has seen it. Returns their titles.
    Function Click(button As Button, Optional answer As Action(Of Form) = Nothing) As List(Of String)
        Dim titles As New List(Of String)
        Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                           If f Is button.FindForm() Then Continue For
                                           titles.Add(f.Text)
                                           If answer IsNot Nothing Then answer(f)
                                           f.Close()
                                       Next
                                   End Sub
            timer.Start()
            button.PerformClick()
        End Using
        Return titles
    End Function

    Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    Function NewRepo() As String
        Dim repo = NewFolder()
        Hg(repo, "init")
        Return repo
    End Function

    'Writes each file (a relative path, then its text) into repo and commits them.
    Sub Commit(repo As String, ParamArray files As String())
        For i = 0 To files.Length - 1 Step 2
            Dim file = Path.Combine(repo, files(i))
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            System.IO.File.WriteAllText(file, files(i + 1))
        Next
        Hg(repo, "add -q")
        Hg(repo, "commit -u tester -m change")
    End Sub

    Sub Hg(dir As String, args As String)
        Using p = Process.Start(New ProcessStartInfo("hg", args) With {.WorkingDirectory = dir, .UseShellExecute = False})
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception("hg " & args & " failed")
        End Using
    End Sub
End Module
