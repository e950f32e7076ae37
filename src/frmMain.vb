' Lets the user pick the root of a Mercurial repository, a target folder and a starting revision,
' then lists and exports the files changed from that revision to tip. Each button press first
' saves the three text boxes to user settings, which the form reloads on startup. Run goes through
' ValidateForm, ExecuteHgCommand and CopyFileToTarget in that order. ExecuteHgCommand fills
' lstFiles, and CopyFileToTarget reads that list, so the copy must come after it. List stops once
' the list is filled.
Imports System.IO
Public Class frmMain

    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Call LoadSettings()
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnRun_Click(sender As System.Object, e As System.EventArgs) Handles btnRun.Click
        Call SaveSettings()
        ' Passing "main" turns on the check that the target folder is empty; any other string
        ' skips that check.
        If ValidateForm("main") = False Then Exit Sub
        If ExecuteHgCommand() = False Then Exit Sub
        Call CopyFileToTarget()

    End Sub


    Private Sub BtnList_Click(sender As System.Object, e As System.EventArgs) Handles BtnList.Click
        Call SaveSettings()
        ' Any string other than "main" skips the empty-target check, because this path only fills
        ' the list and copies nothing.
        If ValidateForm("not main, no check for file count") = False Then Exit Sub
        If ExecuteHgCommand() = False Then Exit Sub
    End Sub
    Private Sub btnBrowseMainPath_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseMainPath.Click
        fbd.SelectedPath = tbMainPath.Text
        ' The dialog result is not checked, so the text box takes whatever SelectedPath holds
        ' after the dialog closes.
        Call fbd.ShowDialog(Me)
        tbMainPath.Text = fbd.SelectedPath

    End Sub

    Private Sub btnBrowseTargetPath_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowseTargetPath.Click
        fbd.SelectedPath = tbTargetPath.Text
        Call fbd.ShowDialog(Me)
        tbTargetPath.Text = fbd.SelectedPath
    End Sub
    ''' <summary>
    ''' Called before validation, so entries that fail the checks are still saved.
    ''' </summary>
    Private Sub SaveSettings()
        My.Settings.MainPath = tbMainPath.Text
        My.Settings.TargetPath = tbTargetPath.Text
        My.Settings.fromRev = tbFromRev.Text
        Call My.Settings.Save()
    End Sub


    Private Sub LoadSettings()

        tbMainPath.Text = My.Settings.MainPath
        tbTargetPath.Text = My.Settings.TargetPath
        tbFromRev.Text = My.Settings.fromRev
    End Sub

    Private Function ValidateForm(mtype As String) As Boolean
        'on screen checks
        If Directory.Exists(tbTargetPath.Text) = False Then
            MsgBox("Target directory does not exist, please check and retry", MsgBoxStyle.Exclamation, "invalid target dir")
            Return False
        End If
        ' And does not short-circuit, so the files are counted in list mode too; only files
        ' directly in the folder count, not subfolders.
        If Directory.EnumerateFiles(tbTargetPath.Text).Count > 0 And mtype = "main" Then
            MsgBox("Target directory is not empty, please delete existing files or create a new directory", MsgBoxStyle.Exclamation, "target dir not empty")
            Return False
        End If
        If Directory.Exists(tbMainPath.Text) = False Then
            MsgBox("Main repository directory does not exist, please check and retry", MsgBoxStyle.Exclamation, "invalid main dir")
            Return False
        End If
        ' The .hg folder must sit directly under the given path, so a subfolder of a repository is
        ' rejected.
        If Directory.Exists(tbMainPath.Text & "\.hg") = False Then
            MsgBox("Main directory is not the root directory of a mercurial repository.", MsgBoxStyle.Exclamation, "invalid main dir not hg")
            Return False
        End If
        If tbFromRev.Text = "" Then
            MsgBox("Please enter a revision number to check for changes from", MsgBoxStyle.Exclamation, "no rev from number")
            Return False
        End If

        Return True

    End Function


    Private Function ExecuteHgCommand() As Boolean

        Dim outputFile As StreamWriter
        'check for and delete temp file, so we know a new temp file is created below.
        If File.Exists(Path.GetTempPath & "mercoutput.txt") = True Then
            File.Delete(Path.GetTempPath & "mercoutput.txt")
        End If

        ' run mercurial command and save output to temp file line by line
        Dim p As New Process()
        p.StartInfo.FileName = "hg"
        ' For revision 12 the arguments become diff -r"12:tip" --stat; any quotes typed by the
        ' user are removed so they cannot break the quoting.
        p.StartInfo.Arguments = "diff -r""" & Trim(tbFromRev.Text).Replace("""", "") & ":tip"" --stat"
        p.StartInfo.WorkingDirectory = tbMainPath.Text
        p.StartInfo.UseShellExecute = False
        p.StartInfo.ErrorDialog = False
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.CreateNoWindow = True

        p.Start()


        outputFile = File.CreateText(Path.GetTempPath & "mercoutput.txt")
        ' Reading all of stdout before WaitForExit keeps hg from blocking on a full output pipe.
        outputFile.Write(p.StandardOutput.ReadToEnd)
        p.WaitForExit()
        p.Close()
        outputFile.Close()

        lstFiles.Items.Clear()

        'use temp file to load each line into list , if file exists
        If File.Exists(Path.GetTempPath & "mercoutput.txt") = True Then
            Dim line As String = ""
            Dim outline As String = ""
            Dim outputReadFile As New StreamReader(Path.GetTempPath & "mercoutput.txt")
            While outputReadFile.Peek <> -1
                ' A stat line such as " src/a.vb | 3 ++-" loses its first character, is cut after
                ' the "|", and then loses the bar and spaces, leaving "src/a.vb". The summary line
                ' has no "|", so InStr returns 0 and it gives an empty string. Any name without a
                ' dot is dropped as well.
                line = Mid(outputReadFile.ReadLine, 2)
                outline = Mid(line, 1, InStr(line, "|"))
                outline = Trim(outline.Replace("|", ""))
                If InStr(outline, ".") > 0 Then
                    ' Forward slashes become backslashes so the entries join with the Windows
                    ' paths in CopyFileToTarget.
                    lstFiles.Items.Add(outline.Replace("/", "\"))
                End If
            End While
            outputReadFile.Close()
        Else
            MsgBox("temp file not created")
            Return False
        End If

        'check there are changed files to export
        If lstFiles.Items.Count = 0 Then
            MsgBox("No changes found")
            Return False
        End If

        Return True
    End Function

    Private Sub CopyFileToTarget()
        ' copy and or create all found files into the target directory.
        Dim targetFile As String = ""
        Dim indexoflast As Integer = 0
        Dim targetDir As String = ""

        For i As Integer = 0 To lstFiles.Items.Count - 1
            'construct target dir for file
            targetFile = tbTargetPath.Text & "\" & lstFiles.Items(i).ToString
            'calculate target dir for file
            indexoflast = targetFile.LastIndexOf("\")
            ' With target C:\out and entry src\a.vb, the last backslash is at index 10, and Mid
            ' with length 10 gives C:\out\src, the folder to create.
            targetDir = Mid(targetFile, 1, indexoflast)
            'create new dir if not exists
            If Directory.Exists(targetDir) = False Then Directory.CreateDirectory(targetDir)
            'copy file in dir if it exists in MainPath, otherwise note its missing (may be rename or deleted). 
            If File.Exists(tbMainPath.Text & "\" & lstFiles.Items(i).ToString) = True Then
                ' Overwrite is True, so a file listed twice is simply copied again.
                File.Copy(tbMainPath.Text & "\" & lstFiles.Items(i).ToString, tbTargetPath.Text & "\" & lstFiles.Items(i).ToString, True)
            Else
                MsgBox("File " & tbMainPath.Text & "\" & lstFiles.Items(i).ToString & " has been skipped as it no longer exists in the Main path, this may be a removed or renamed file.", MsgBoxStyle.Information, "File not found")
            End If
        Next
        ' Shown even when some files were skipped as missing.
        MsgBox("Files copied and exported to target directory")


    End Sub


End Class
