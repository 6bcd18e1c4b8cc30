<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScreenshotViewerForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnFit As Button
    Friend WithEvents btnActualSize As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents picScreenshot As PictureBox

    Private components As System.ComponentModel.IContainer


    Private pnlToolbar As Panel
    Private lblFileName As Label
    Private pnlImageHost As Panel

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        pnlToolbar = New Panel()
        lblFileName = New Label()
        btnFit = New Button()
        btnActualSize = New Button()
        btnClose = New Button()
        pnlImageHost = New Panel()
        picScreenshot = New PictureBox()
        pnlToolbar.SuspendLayout()
        pnlImageHost.SuspendLayout()
        CType(picScreenshot, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' pnlToolbar
        ' 
        pnlToolbar.Dock = DockStyle.Top
        pnlToolbar.Height = 46
        pnlToolbar.BackColor = Drawing.Color.FromArgb(245, 246, 248)
        pnlToolbar.Padding = New Padding(10, 7, 10, 7)
        ' 
        ' lblFileName
        ' 
        lblFileName.AutoEllipsis = True
        lblFileName.Dock = DockStyle.Fill
        lblFileName.Font = New Drawing.Font("Segoe UI Semibold", 10F, Drawing.FontStyle.Bold)
        lblFileName.ForeColor = Drawing.Color.FromArgb(35, 38, 42)
        lblFileName.TextAlign = Drawing.ContentAlignment.MiddleLeft
        lblFileName.Padding = New Padding(4, 0, 10, 0)
        ' 
        ' btnClose
        ' 
        btnClose.Dock = DockStyle.Right
        btnClose.Text = "Close"
        btnClose.Width = 82
        btnClose.Margin = New Padding(6, 0, 0, 0)
        btnClose.Font = New Drawing.Font("Segoe UI", 9F)
        ' 
        ' btnActualSize
        ' 
        btnActualSize.Dock = DockStyle.Right
        btnActualSize.Text = "Actual Size"
        btnActualSize.Width = 96
        btnActualSize.Margin = New Padding(6, 0, 0, 0)
        btnActualSize.Font = New Drawing.Font("Segoe UI", 9F)
        ' 
        ' btnFit
        ' 
        btnFit.Dock = DockStyle.Right
        btnFit.Text = "Fit to Window"
        btnFit.Width = 110
        btnFit.Margin = New Padding(6, 0, 0, 0)
        btnFit.Font = New Drawing.Font("Segoe UI", 9F)
        ' 
        ' pnlToolbar.Controls
        ' 
        pnlToolbar.Controls.Add(lblFileName)
        pnlToolbar.Controls.Add(btnFit)
        pnlToolbar.Controls.Add(btnActualSize)
        pnlToolbar.Controls.Add(btnClose)
        ' 
        ' pnlImageHost
        ' 
        pnlImageHost.Dock = DockStyle.Fill
        pnlImageHost.AutoScroll = True
        pnlImageHost.BackColor = Drawing.Color.FromArgb(28, 30, 34)
        pnlImageHost.Padding = New Padding(10)
        ' 
        ' picScreenshot
        ' 
        picScreenshot.BackColor = Drawing.Color.FromArgb(28, 30, 34)
        picScreenshot.Dock = DockStyle.Fill
        picScreenshot.SizeMode = PictureBoxSizeMode.Zoom
        picScreenshot.TabStop = False
        ' 
        ' pnlImageHost.Controls
        ' 
        pnlImageHost.Controls.Add(picScreenshot)
        ' 
        ' ScreenshotViewerForm
        ' 
        AutoScaleDimensions = New Drawing.SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Drawing.Size(1280, 820)
        Controls.Add(pnlImageHost)
        Controls.Add(pnlToolbar)
        MinimumSize = New Drawing.Size(900, 600)
        StartPosition = FormStartPosition.CenterParent
        Text = "Screenshot Viewer"
        WindowState = FormWindowState.Maximized
        pnlToolbar.ResumeLayout(False)
        pnlImageHost.ResumeLayout(False)
        CType(picScreenshot, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)

    End Sub

End Class
