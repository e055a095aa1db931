<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class update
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(update))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.updater = New System.ComponentModel.BackgroundWorker()
        Me.info = New System.Windows.Forms.TextBox()
        Me.proses = New System.Windows.Forms.ProgressBar()
        Me.timeout = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Changelog"
        '
        'updater
        '
        Me.updater.WorkerReportsProgress = True
        '
        'info
        '
        Me.info.BackColor = System.Drawing.Color.White
        Me.info.Location = New System.Drawing.Point(21, 35)
        Me.info.Multiline = True
        Me.info.Name = "info"
        Me.info.ReadOnly = True
        Me.info.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.info.Size = New System.Drawing.Size(386, 234)
        Me.info.TabIndex = 0
        '
        'proses
        '
        Me.proses.Location = New System.Drawing.Point(22, 282)
        Me.proses.Name = "proses"
        Me.proses.Size = New System.Drawing.Size(384, 27)
        Me.proses.TabIndex = 2
        '
        'timeout
        '
        Me.timeout.Interval = 1000
        '
        'update
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(438, 332)
        Me.Controls.Add(Me.proses)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.info)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "update"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Deskcom Autoupdater"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents updater As System.ComponentModel.BackgroundWorker
    Friend WithEvents info As System.Windows.Forms.TextBox
    Friend WithEvents proses As System.Windows.Forms.ProgressBar
    Friend WithEvents timeout As System.Windows.Forms.Timer
End Class
