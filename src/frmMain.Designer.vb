<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnRun = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tbMainPath = New System.Windows.Forms.TextBox()
        Me.btnBrowseMainPath = New System.Windows.Forms.Button()
        Me.tbFromRev = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnBrowseTargetPath = New System.Windows.Forms.Button()
        Me.tbTargetPath = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lstFiles = New System.Windows.Forms.ListBox()
        Me.BtnList = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnRun
        '
        Me.btnRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRun.Location = New System.Drawing.Point(331, 196)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(151, 23)
        Me.btnRun.TabIndex = 0
        Me.btnRun.Text = "Export Changed Files"
        Me.btnRun.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(488, 196)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(204, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Root Directory path of mercurial repository"
        '
        'tbMainPath
        '
        Me.tbMainPath.Location = New System.Drawing.Point(222, 6)
        Me.tbMainPath.Name = "tbMainPath"
        Me.tbMainPath.Size = New System.Drawing.Size(260, 20)
        Me.tbMainPath.TabIndex = 3
        '
        'btnBrowseMainPath
        '
        Me.btnBrowseMainPath.Location = New System.Drawing.Point(488, 4)
        Me.btnBrowseMainPath.Name = "btnBrowseMainPath"
        Me.btnBrowseMainPath.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseMainPath.TabIndex = 4
        Me.btnBrowseMainPath.Text = "Browse"
        Me.btnBrowseMainPath.UseVisualStyleBackColor = True
        '
        'tbFromRev
        '
        Me.tbFromRev.Location = New System.Drawing.Point(222, 33)
        Me.tbFromRev.Name = "tbFromRev"
        Me.tbFromRev.Size = New System.Drawing.Size(51, 20)
        Me.tbFromRev.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(132, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "From Revision #"
        '
        'btnBrowseTargetPath
        '
        Me.btnBrowseTargetPath.Location = New System.Drawing.Point(488, 57)
        Me.btnBrowseTargetPath.Name = "btnBrowseTargetPath"
        Me.btnBrowseTargetPath.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowseTargetPath.TabIndex = 12
        Me.btnBrowseTargetPath.Text = "Browse"
        Me.btnBrowseTargetPath.UseVisualStyleBackColor = True
        '
        'tbTargetPath
        '
        Me.tbTargetPath.Location = New System.Drawing.Point(222, 59)
        Me.tbTargetPath.Name = "tbTargetPath"
        Me.tbTargetPath.Size = New System.Drawing.Size(260, 20)
        Me.tbTargetPath.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(113, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Export Target Folder"
        '
        'lstFiles
        '
        Me.lstFiles.FormattingEnabled = True
        Me.lstFiles.Location = New System.Drawing.Point(12, 85)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.Size = New System.Drawing.Size(313, 134)
        Me.lstFiles.TabIndex = 13
        '
        'BtnList
        '
        Me.BtnList.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnList.Location = New System.Drawing.Point(331, 167)
        Me.BtnList.Name = "BtnList"
        Me.BtnList.Size = New System.Drawing.Size(151, 23)
        Me.BtnList.TabIndex = 14
        Me.BtnList.Text = "List Changed Files"
        Me.BtnList.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 231)
        Me.Controls.Add(Me.BtnList)
        Me.Controls.Add(Me.lstFiles)
        Me.Controls.Add(Me.btnBrowseTargetPath)
        Me.Controls.Add(Me.tbTargetPath)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbFromRev)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnBrowseMainPath)
        Me.Controls.Add(Me.tbMainPath)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnRun)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.Text = "Mercurial - Export Files Changed Since Revision"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnRun As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tbMainPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseMainPath As System.Windows.Forms.Button
    Friend WithEvents tbFromRev As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBrowseTargetPath As System.Windows.Forms.Button
    Friend WithEvents tbTargetPath As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lstFiles As System.Windows.Forms.ListBox
    Friend WithEvents BtnList As System.Windows.Forms.Button

End Class
