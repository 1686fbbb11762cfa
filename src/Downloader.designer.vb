<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Downloader
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Downloader))
        Me.lblDownloadName = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCancel = New System.Windows.Forms.PictureBox()
        Me.video_PictureBox = New System.Windows.Forms.PictureBox()
        Me.DownloadStatus = New PelriTia.pBar()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.video_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDownloadName
        '
        Me.lblDownloadName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDownloadName.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDownloadName.ForeColor = System.Drawing.Color.Black
        Me.lblDownloadName.Location = New System.Drawing.Point(83, 3)
        Me.lblDownloadName.Name = "lblDownloadName"
        Me.lblDownloadName.Size = New System.Drawing.Size(244, 26)
        Me.lblDownloadName.TabIndex = 2
        Me.lblDownloadName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.Image = Global.PelriTia.My.Resources.Resources.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(332, 32)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(19, 16)
        Me.btnCancel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Cancel")
        '
        'video_PictureBox
        '
        Me.video_PictureBox.BackColor = System.Drawing.Color.White
        Me.video_PictureBox.ErrorImage = CType(resources.GetObject("video_PictureBox.ErrorImage"), System.Drawing.Image)
        Me.video_PictureBox.Location = New System.Drawing.Point(3, 3)
        Me.video_PictureBox.Name = "video_PictureBox"
        Me.video_PictureBox.Size = New System.Drawing.Size(74, 48)
        Me.video_PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.video_PictureBox.TabIndex = 5
        Me.video_PictureBox.TabStop = False
        '
        'DownloadStatus
        '
        Me.DownloadStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DownloadStatus.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DownloadStatus.ForeColor = System.Drawing.Color.White
        Me.DownloadStatus.GradientColor1 = System.Drawing.Color.Lime
        Me.DownloadStatus.GradientColor2 = System.Drawing.Color.White
        Me.DownloadStatus.Image = Nothing
        Me.DownloadStatus.Location = New System.Drawing.Point(83, 32)
        Me.DownloadStatus.Maximum = 100
        Me.DownloadStatus.Name = "DownloadStatus"
        Me.DownloadStatus.NoRounding = False
        Me.DownloadStatus.Size = New System.Drawing.Size(244, 16)
        Me.DownloadStatus.TabIndex = 6
        Me.DownloadStatus.Value = 0
        '
        'Downloader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.DownloadStatus)
        Me.Controls.Add(Me.video_PictureBox)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblDownloadName)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Downloader"
        Me.Size = New System.Drawing.Size(357, 54)
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.video_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDownloadName As System.Windows.Forms.Label
    Friend WithEvents video_PictureBox As PictureBox
    Friend WithEvents DownloadStatus As pBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnCancel As PictureBox
End Class
