''' <summary>
''' Checks the main window through the Ui helpers: each test builds a temporary Mercurial repository
''' with Commit, fills the three fields inside Run, and clicks buttons with Click. Each click is
''' judged by the titles of the windows it opened, by the list it fills and by the files it copies.
''' Open and Listed touch the form, so they are only called inside Run, on the window thread.
''' </summary>
Public Class FormTests
    'The title of a MsgBox that the program shows without one.
    Private Const Untitled = "MercurialChangedFilesExporter"

    'Shows a new main window with its three fields filled.
    Private Function Open(main As String, rev As String, target As String) As frmMain
        ' The fields are set after Show because a shown window fills them from the saved settings,
        ' as the last test proves, and would overwrite values set earlier.
        Dim form As New frmMain()
        form.Show()
        form.tbMainPath.Text = main
        form.tbFromRev.Text = rev
        form.tbTargetPath.Text = target
        Return form
    End Function

    Private Function Listed(form As frmMain) As String()
        Return form.lstFiles.Items.Cast(Of String).ToArray()
    End Function

    <Fact>
    Sub ListShowsFilesChangedSinceRevision()
        ' These commits make revisions 0 and 1. Since 0, b.txt is added and c.cs and Makefile
        ' change, yet Makefile is expected to be absent from the list.
        Dim repo = NewRepo()
        Commit(repo, "a.txt", "1", "Makefile", "1", "src/sub/c.cs", "1")
        Commit(repo, "Makefile", "2", "src/sub/c.cs", "2", "b.txt", "2")
        Run(Sub()
                Using form = Open(repo, "0", NewFolder())
                    Assert.Empty(Click(form.BtnList))
                    ' Listed paths use backslashes, even though c.cs was committed with forward
                    ' slashes.
                    Assert.Equal({"b.txt", "src\sub\c.cs"}, Listed(form))

                    ' Revision 1 is the tip, so nothing has changed since it: the click shows one
                    ' untitled box and the list is left empty.
                    form.tbFromRev.Text = "1"
                    Assert.Equal({Untitled}, Click(form.BtnList))
                    Assert.Empty(Listed(form))
                End Using
            End Sub)
    End Sub

    <Fact>
    Sub ExportCopiesChangedFilesAndSkipsRemovedOnes()
        Dim repo = NewRepo()
        ' Revisions 0 and 1 write the files; revision 2 removes gone.txt.
        Commit(repo, "a.txt", "1", "gone.txt", "1", "src/sub/c.cs", "1")
        Commit(repo, "a.txt", "2", "gone.txt", "2", "src/sub/c.cs", "2")
        Hg(repo, "rm -q gone.txt")
        Hg(repo, "commit -u tester -m remove")
        Dim target = NewFolder()
        Dim unchanged = NewFolder()
        Run(Sub()
                Using form = Open(repo, "0", target)
                    ' The removed file brings a "File not found" box before the final untitled
                    ' one.
                    Assert.Equal({"File not found", Untitled}, Click(form.btnRun))

                    ' Nothing changed after revision 2, so only the untitled box appears.
                    form.tbFromRev.Text = "2"
                    form.tbTargetPath.Text = unchanged
                    Assert.Equal({Untitled}, Click(form.btnRun))
                End Using
            End Sub)
        ' The copies hold the revision-2 text "2" and keep the src\sub folders.
        Assert.Equal("2", File.ReadAllText(Path.Combine(target, "a.txt")))
        Assert.Equal("2", File.ReadAllText(Path.Combine(target, "src", "sub", "c.cs")))
        Assert.False(File.Exists(Path.Combine(target, "gone.txt")))
    End Sub

    <Fact>
    Sub ChecksStopListAndExport()
        Dim repo = NewRepo()
        Commit(repo, "a.txt", "1")
        Commit(repo, "a.txt", "2")
        Dim target = NewFolder()
        Dim full = NewFolder()
        File.WriteAllText(Path.Combine(full, "x.txt"), "x")
        Run(Sub()
                ' The click order shows the order of the checks: target missing, target not empty,
                ' main missing, main not a repository, then empty revision. Each click shows just
                ' one box and copies nothing.
                Using form = Open(repo, "0", target & "/missing")
                    Assert.Equal({"invalid target dir"}, Click(form.btnRun))
                    form.tbTargetPath.Text = full
                    Assert.Equal({"target dir not empty"}, Click(form.btnRun))
                    form.tbTargetPath.Text = target
                    form.tbMainPath.Text = repo & "/missing"
                    Assert.Equal({"invalid main dir"}, Click(form.btnRun))
                    form.tbMainPath.Text = NewFolder()
                    Assert.Equal({"invalid main dir not hg"}, Click(form.btnRun))
                    form.tbMainPath.Text = repo
                    form.tbFromRev.Text = ""
                    Assert.Equal({"no rev from number"}, Click(form.BtnList))
                    Assert.Empty(Listed(form))
                    Assert.Empty(Directory.EnumerateFileSystemEntries(target))

                    ' A non-empty target does not stop the list.
                    form.tbFromRev.Text = "0"
                    form.tbTargetPath.Text = full
                    Assert.Empty(Click(form.BtnList))
                    Assert.Equal({"a.txt"}, Listed(form))
                End Using
            End Sub)
    End Sub

    <Fact>
    Sub BrowsePutsChosenFolderIntoField()
        Dim start = NewFolder()
        Dim chosen = NewFolder()
        Run(Sub()
                Using form = Open(start, "0", start)
                    For Each pair In {Tuple.Create(form.btnBrowseMainPath, form.tbMainPath), Tuple.Create(form.btnBrowseTargetPath, form.tbTargetPath)}
                        Dim opened As String = Nothing
                        ' The dialog is closed by the timer, so the callback records where it
                        ' started and sets the path to return.
                        Click(pair.Item1, Sub(dialog)
                                              opened = form.fbd.SelectedPath
                                              form.fbd.SelectedPath = chosen
                                          End Sub)
                        ' The dialog opens at the field's current folder.
                        Assert.Equal(start, opened)
                        Assert.Equal(chosen, pair.Item2.Text)
                    Next
                End Using
            End Sub)
    End Sub

    <Fact>
    Sub FieldsAreRememberedWhenListOrExportIsClicked()
        Dim settings = Global.MercurialChangedFilesExporter.My.MySettings.Default
        Run(Sub()
                For Each which In {"list", "export"}
                    ' The target folder is missing, so every click fails with "invalid target
                    ' dir".
                    Dim fields = {NewFolder(), which, NewFolder() & "/missing"}
                    Using form = Open(fields(0), fields(1), fields(2))
                        Assert.Equal({"invalid target dir"}, Click(If(which = "list", form.BtnList, form.btnRun)))
                    End Using
                    ' Reload drops in-memory values, so the new window can only show the fields if
                    ' the failed click had saved them.
                    settings.Reload()
                    Using form As New frmMain()
                        form.Show()
                        Assert.Equal(fields, {form.tbMainPath.Text, form.tbFromRev.Text, form.tbTargetPath.Text})
                    End Using
                Next
            End Sub)
    End Sub
End Class
