''' <summary>
''' Saves three fields to the settings and runs the whole program on the window thread. A timer
''' inside its message loop records the first open window's type, title and fields, then clicks
''' Close. Run only returns once that click ends the program.
''' </summary>
Public Class StartTests
    <Fact>
    Sub StartShowsSavedFieldsAndCloseEndsProgram()
        Dim settings = Global.MercurialChangedFilesExporter.My.MySettings.Default
        settings.MainPath = "/repo"
        settings.fromRev = "7"
        settings.TargetPath = "/out"
        settings.Save()
        Dim seen As String = Nothing
        Run(Sub()
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler timer.Tick, Sub()
                                           ' It is stopped on the first tick, so the window is
                                           ' read and closed only once.
                                           timer.Stop()
                                           Dim form = CType(Application.OpenForms(0), frmMain)
                                           seen = String.Join("|", form.GetType().Name, form.Text, form.tbMainPath.Text, form.tbFromRev.Text, form.tbTargetPath.Text)
                                           form.btnClose.PerformClick()
                                       End Sub
                timer.Start()
                Global.MercurialChangedFilesExporter.My.MyProject.Application.Run(New String() {})
            End Sub)
        Assert.Equal("frmMain|Mercurial - Export Files Changed Since Revision|/repo|7|/out", seen)
    End Sub
End Class
