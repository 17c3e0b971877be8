<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.tLink = New System.Windows.Forms.TextBox()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.tSavePath = New System.Windows.Forms.TextBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.resultLabel = New System.Windows.Forms.Label()
        Me.bBrowse = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cbOnefolder = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbBigPhoto = New System.Windows.Forms.RadioButton()
        Me.rbStandard = New System.Windows.Forms.RadioButton()
        Me.pbDB = New System.Windows.Forms.PictureBox()
        Me.pbTX = New System.Windows.Forms.PictureBox()
        Me.pbQQKJ = New System.Windows.Forms.PictureBox()
        Me.pbXL = New System.Windows.Forms.PictureBox()
        Me.pbRR = New System.Windows.Forms.PictureBox()
        Me.iAlbum = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.llHelp = New System.Windows.Forms.LinkLabel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.llUpdateAddr = New System.Windows.Forms.LinkLabel()
        Me.llAbout = New System.Windows.Forms.LinkLabel()
        Me.llActivate = New System.Windows.Forms.LinkLabel()
        Me.llDonate = New System.Windows.Forms.LinkLabel()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pbDB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbTX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbQQKJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbXL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbRR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'tLink
        '
        Me.tLink.BackColor = System.Drawing.Color.PaleGreen
        Me.tLink.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tLink.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tLink.ForeColor = System.Drawing.Color.Black
        Me.tLink.Location = New System.Drawing.Point(6, 18)
        Me.tLink.Multiline = True
        Me.tLink.Name = "tLink"
        Me.tLink.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tLink.Size = New System.Drawing.Size(486, 254)
        Me.tLink.TabIndex = 0
        '
        'BackgroundWorker1
        '
        '
        'btnDownload
        '
        Me.btnDownload.BackColor = System.Drawing.Color.LightGreen
        Me.btnDownload.FlatAppearance.BorderSize = 0
        Me.btnDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDownload.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnDownload.Location = New System.Drawing.Point(556, 18)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(135, 65)
        Me.btnDownload.TabIndex = 1
        Me.btnDownload.Text = "下载"
        Me.btnDownload.UseVisualStyleBackColor = False
        '
        'tSavePath
        '
        Me.tSavePath.BackColor = System.Drawing.Color.PaleGreen
        Me.tSavePath.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tSavePath.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tSavePath.Location = New System.Drawing.Point(6, 308)
        Me.tSavePath.Name = "tSavePath"
        Me.tSavePath.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tSavePath.Size = New System.Drawing.Size(414, 19)
        Me.tSavePath.TabIndex = 2
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 360)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(376, 27)
        Me.ProgressBar1.TabIndex = 4
        '
        'resultLabel
        '
        Me.resultLabel.AutoSize = True
        Me.resultLabel.BackColor = System.Drawing.Color.Transparent
        Me.resultLabel.Location = New System.Drawing.Point(148, 387)
        Me.resultLabel.Name = "resultLabel"
        Me.resultLabel.Size = New System.Drawing.Size(41, 12)
        Me.resultLabel.TabIndex = 5
        Me.resultLabel.Text = "Label1"
        '
        'bBrowse
        '
        Me.bBrowse.BackColor = System.Drawing.Color.PaleGreen
        Me.bBrowse.FlatAppearance.BorderSize = 0
        Me.bBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bBrowse.Location = New System.Drawing.Point(430, 308)
        Me.bBrowse.Name = "bBrowse"
        Me.bBrowse.Size = New System.Drawing.Size(62, 21)
        Me.bBrowse.TabIndex = 6
        Me.bBrowse.Text = "浏览"
        Me.bBrowse.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "请输入相册地址"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(3, 290)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "选择保存路径"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(3, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(713, 438)
        Me.TabControl1.TabIndex = 9
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.LimeGreen
        Me.TabPage1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage1.Controls.Add(Me.cbOnefolder)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.pbDB)
        Me.TabPage1.Controls.Add(Me.pbTX)
        Me.TabPage1.Controls.Add(Me.pbQQKJ)
        Me.TabPage1.Controls.Add(Me.pbXL)
        Me.TabPage1.Controls.Add(Me.pbRR)
        Me.TabPage1.Controls.Add(Me.iAlbum)
        Me.TabPage1.Controls.Add(Me.btnDownload)
        Me.TabPage1.Controls.Add(Me.resultLabel)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.ProgressBar1)
        Me.TabPage1.Controls.Add(Me.tLink)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.tSavePath)
        Me.TabPage1.Controls.Add(Me.bBrowse)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(705, 412)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "下载"
        '
        'cbOnefolder
        '
        Me.cbOnefolder.AutoSize = True
        Me.cbOnefolder.BackColor = System.Drawing.Color.Transparent
        Me.cbOnefolder.Location = New System.Drawing.Point(118, 289)
        Me.cbOnefolder.Name = "cbOnefolder"
        Me.cbOnefolder.Size = New System.Drawing.Size(168, 16)
        Me.cbOnefolder.TabIndex = 20
        Me.cbOnefolder.Text = "所有图片保存在一个文件夹"
        Me.cbOnefolder.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(112, 290)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 12)
        Me.Label4.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(551, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "豆瓣模式选择"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.rbBigPhoto)
        Me.Panel1.Controls.Add(Me.rbStandard)
        Me.Panel1.Location = New System.Drawing.Point(556, 119)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(129, 29)
        Me.Panel1.TabIndex = 16
        '
        'rbBigPhoto
        '
        Me.rbBigPhoto.AutoSize = True
        Me.rbBigPhoto.Location = New System.Drawing.Point(79, 0)
        Me.rbBigPhoto.Name = "rbBigPhoto"
        Me.rbBigPhoto.Size = New System.Drawing.Size(47, 16)
        Me.rbBigPhoto.TabIndex = 1
        Me.rbBigPhoto.TabStop = True
        Me.rbBigPhoto.Text = "大图"
        Me.rbBigPhoto.UseVisualStyleBackColor = True
        '
        'rbStandard
        '
        Me.rbStandard.AutoSize = True
        Me.rbStandard.Location = New System.Drawing.Point(14, 0)
        Me.rbStandard.Name = "rbStandard"
        Me.rbStandard.Size = New System.Drawing.Size(47, 16)
        Me.rbStandard.TabIndex = 0
        Me.rbStandard.TabStop = True
        Me.rbStandard.Text = "标准"
        Me.rbStandard.UseVisualStyleBackColor = True
        '
        'pbDB
        '
        Me.pbDB.Image = CType(resources.GetObject("pbDB.Image"), System.Drawing.Image)
        Me.pbDB.Location = New System.Drawing.Point(556, 360)
        Me.pbDB.Name = "pbDB"
        Me.pbDB.Size = New System.Drawing.Size(23, 23)
        Me.pbDB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbDB.TabIndex = 15
        Me.pbDB.TabStop = False
        '
        'pbTX
        '
        Me.pbTX.Image = CType(resources.GetObject("pbTX.Image"), System.Drawing.Image)
        Me.pbTX.Location = New System.Drawing.Point(643, 360)
        Me.pbTX.Name = "pbTX"
        Me.pbTX.Size = New System.Drawing.Size(23, 23)
        Me.pbTX.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbTX.TabIndex = 14
        Me.pbTX.TabStop = False
        '
        'pbQQKJ
        '
        Me.pbQQKJ.Image = CType(resources.GetObject("pbQQKJ.Image"), System.Drawing.Image)
        Me.pbQQKJ.Location = New System.Drawing.Point(614, 360)
        Me.pbQQKJ.Name = "pbQQKJ"
        Me.pbQQKJ.Size = New System.Drawing.Size(23, 23)
        Me.pbQQKJ.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbQQKJ.TabIndex = 13
        Me.pbQQKJ.TabStop = False
        '
        'pbXL
        '
        Me.pbXL.Image = CType(resources.GetObject("pbXL.Image"), System.Drawing.Image)
        Me.pbXL.Location = New System.Drawing.Point(585, 360)
        Me.pbXL.Name = "pbXL"
        Me.pbXL.Size = New System.Drawing.Size(23, 23)
        Me.pbXL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbXL.TabIndex = 12
        Me.pbXL.TabStop = False
        '
        'pbRR
        '
        Me.pbRR.Image = CType(resources.GetObject("pbRR.Image"), System.Drawing.Image)
        Me.pbRR.Location = New System.Drawing.Point(672, 360)
        Me.pbRR.Name = "pbRR"
        Me.pbRR.Size = New System.Drawing.Size(23, 23)
        Me.pbRR.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbRR.TabIndex = 10
        Me.pbRR.TabStop = False
        '
        'iAlbum
        '
        Me.iAlbum.AutoSize = True
        Me.iAlbum.BackColor = System.Drawing.Color.Transparent
        Me.iAlbum.Location = New System.Drawing.Point(3, 387)
        Me.iAlbum.Name = "iAlbum"
        Me.iAlbum.Size = New System.Drawing.Size(41, 12)
        Me.iAlbum.TabIndex = 9
        Me.iAlbum.Text = "Label4"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.LightGray
        Me.TabPage3.Controls.Add(Me.llDonate)
        Me.TabPage3.Controls.Add(Me.llActivate)
        Me.TabPage3.Controls.Add(Me.llHelp)
        Me.TabPage3.Controls.Add(Me.Button1)
        Me.TabPage3.Controls.Add(Me.LinkLabel1)
        Me.TabPage3.Controls.Add(Me.TextBox1)
        Me.TabPage3.Controls.Add(Me.llUpdateAddr)
        Me.TabPage3.Controls.Add(Me.llAbout)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(705, 412)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "帮助"
        '
        'llHelp
        '
        Me.llHelp.AutoSize = True
        Me.llHelp.Location = New System.Drawing.Point(120, 3)
        Me.llHelp.Name = "llHelp"
        Me.llHelp.Size = New System.Drawing.Size(53, 12)
        Me.llHelp.TabIndex = 19
        Me.llHelp.TabStop = True
        Me.llHelp.Text = "使用帮助"
        '
        'llActivate
        '
        Me.llActivate.AutoSize = True
        Me.llActivate.Location = New System.Drawing.Point(179, 3)
        Me.llActivate.Name = "llActivate"
        Me.llActivate.Size = New System.Drawing.Size(53, 12)
        Me.llActivate.TabIndex = 20
        Me.llActivate.TabStop = True
        Me.llActivate.Text = "激活软件"
        '
        'llDonate
        '
        Me.llDonate.AutoSize = True
        Me.llDonate.Location = New System.Drawing.Point(238, 3)
        Me.llDonate.Name = "llDonate"
        Me.llDonate.Size = New System.Drawing.Size(29, 12)
        Me.llDonate.TabIndex = 21
        Me.llDonate.TabStop = True
        Me.llDonate.Text = "捐赠"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(531, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(143, 24)
        Me.Button1.TabIndex = 17
        Me.Button1.Text = "检查.NET版本"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(621, 4)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(53, 12)
        Me.LinkLabel1.TabIndex = 5
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = ".NET 4.0"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TextBox1.Font = New System.Drawing.Font("楷体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(3, 18)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(699, 391)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'llUpdateAddr
        '
        Me.llUpdateAddr.AutoSize = True
        Me.llUpdateAddr.Location = New System.Drawing.Point(61, 3)
        Me.llUpdateAddr.Name = "llUpdateAddr"
        Me.llUpdateAddr.Size = New System.Drawing.Size(53, 12)
        Me.llUpdateAddr.TabIndex = 2
        Me.llUpdateAddr.TabStop = True
        Me.llUpdateAddr.Text = "检查更新"
        '
        'llAbout
        '
        Me.llAbout.AutoSize = True
        Me.llAbout.Location = New System.Drawing.Point(6, 3)
        Me.llAbout.Name = "llAbout"
        Me.llAbout.Size = New System.Drawing.Size(53, 12)
        Me.llAbout.TabIndex = 1
        Me.llAbout.TabStop = True
        Me.llAbout.Text = "软件说明"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGreen
        Me.ClientSize = New System.Drawing.Size(716, 445)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "豆皮DouP图片下载器"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pbDB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbTX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbQQKJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbXL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbRR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tLink As System.Windows.Forms.TextBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents tSavePath As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents resultLabel As System.Windows.Forms.Label
    Friend WithEvents bBrowse As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents iAlbum As System.Windows.Forms.Label
    Friend WithEvents pbRR As System.Windows.Forms.PictureBox
    Friend WithEvents pbTX As System.Windows.Forms.PictureBox
    Friend WithEvents pbQQKJ As System.Windows.Forms.PictureBox
    Friend WithEvents pbXL As System.Windows.Forms.PictureBox
    Friend WithEvents pbDB As System.Windows.Forms.PictureBox
    Friend WithEvents llAbout As System.Windows.Forms.LinkLabel
    Friend WithEvents llUpdateAddr As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbBigPhoto As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbStandard As System.Windows.Forms.RadioButton
    Friend WithEvents cbOnefolder As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents llHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents llActivate As System.Windows.Forms.LinkLabel
    Friend WithEvents llDonate As System.Windows.Forms.LinkLabel

End Class
