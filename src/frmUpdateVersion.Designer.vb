<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateVersion
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdateVersion))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblFileNameCaption = New System.Windows.Forms.Label
        Me.lblFileSizeCaption = New System.Windows.Forms.Label
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.lblNewVersionCaption = New System.Windows.Forms.Label
        Me.lblCurrentVersionCaption = New System.Windows.Forms.Label
        Me.lblMessage = New System.Windows.Forms.Label
        Me.lblCurrentVersion = New System.Windows.Forms.Label
        Me.lblNewVersion = New System.Windows.Forms.Label
        Me.lblFileName = New System.Windows.Forms.Label
        Me.lblFileSize = New System.Windows.Forms.Label
        Me.lblDownLoadSize = New System.Windows.Forms.Label
        Me.lblDownLoadSizeCaption = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        'Timer1
        '
        '
        'lblFileNameCaption
        '
        resources.ApplyResources(Me.lblFileNameCaption, "lblFileNameCaption")
        Me.lblFileNameCaption.ForeColor = System.Drawing.Color.Navy
        Me.lblFileNameCaption.Name = "lblFileNameCaption"
        '
        'lblFileSizeCaption
        '
        resources.ApplyResources(Me.lblFileSizeCaption, "lblFileSizeCaption")
        Me.lblFileSizeCaption.ForeColor = System.Drawing.Color.Navy
        Me.lblFileSizeCaption.Name = "lblFileSizeCaption"
        '
        'lblNewVersionCaption
        '
        resources.ApplyResources(Me.lblNewVersionCaption, "lblNewVersionCaption")
        Me.lblNewVersionCaption.ForeColor = System.Drawing.Color.Navy
        Me.lblNewVersionCaption.Name = "lblNewVersionCaption"
        '
        'lblCurrentVersionCaption
        '
        resources.ApplyResources(Me.lblCurrentVersionCaption, "lblCurrentVersionCaption")
        Me.lblCurrentVersionCaption.ForeColor = System.Drawing.Color.Navy
        Me.lblCurrentVersionCaption.Name = "lblCurrentVersionCaption"
        '
        'lblMessage
        '
        resources.ApplyResources(Me.lblMessage, "lblMessage")
        Me.lblMessage.ForeColor = System.Drawing.Color.Navy
        Me.lblMessage.Name = "lblMessage"
        '
        'lblCurrentVersion
        '
        resources.ApplyResources(Me.lblCurrentVersion, "lblCurrentVersion")
        Me.lblCurrentVersion.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblCurrentVersion.Name = "lblCurrentVersion"
        '
        'lblNewVersion
        '
        resources.ApplyResources(Me.lblNewVersion, "lblNewVersion")
        Me.lblNewVersion.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblNewVersion.Name = "lblNewVersion"
        '
        'lblFileName
        '
        resources.ApplyResources(Me.lblFileName, "lblFileName")
        Me.lblFileName.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblFileName.Name = "lblFileName"
        '
        'lblFileSize
        '
        resources.ApplyResources(Me.lblFileSize, "lblFileSize")
        Me.lblFileSize.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblFileSize.Name = "lblFileSize"
        '
        'lblDownLoadSize
        '
        resources.ApplyResources(Me.lblDownLoadSize, "lblDownLoadSize")
        Me.lblDownLoadSize.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblDownLoadSize.Name = "lblDownLoadSize"
        '
        'lblDownLoadSizeCaption
        '
        resources.ApplyResources(Me.lblDownLoadSizeCaption, "lblDownLoadSizeCaption")
        Me.lblDownLoadSizeCaption.ForeColor = System.Drawing.Color.Navy
        Me.lblDownLoadSizeCaption.Name = "lblDownLoadSizeCaption"
        '
        'frmUpdateVersion
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblDownLoadSize)
        Me.Controls.Add(Me.lblDownLoadSizeCaption)
        Me.Controls.Add(Me.lblFileSize)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.lblNewVersion)
        Me.Controls.Add(Me.lblCurrentVersion)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblCurrentVersionCaption)
        Me.Controls.Add(Me.lblNewVersionCaption)
        Me.Controls.Add(Me.lblFileSizeCaption)
        Me.Controls.Add(Me.lblFileNameCaption)
        Me.Controls.Add(Me.ProgressBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmUpdateVersion"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblFileNameCaption As System.Windows.Forms.Label
    Friend WithEvents lblFileSizeCaption As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents lblNewVersionCaption As System.Windows.Forms.Label
    Friend WithEvents lblCurrentVersionCaption As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblCurrentVersion As System.Windows.Forms.Label
    Friend WithEvents lblNewVersion As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lblFileSize As System.Windows.Forms.Label
    Friend WithEvents lblDownLoadSize As System.Windows.Forms.Label
    Friend WithEvents lblDownLoadSizeCaption As System.Windows.Forms.Label
End Class
