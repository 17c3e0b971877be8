<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgActivate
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btActivate = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.lbSerialNo = New System.Windows.Forms.Label()
        Me.tbSerialNo = New System.Windows.Forms.TextBox()
        Me.tbActivateNo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.llBuyKey = New System.Windows.Forms.LinkLabel()
        Me.llDonate = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btActivate, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(277, 253)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btActivate
        '
        Me.btActivate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btActivate.Location = New System.Drawing.Point(3, 3)
        Me.btActivate.Name = "btActivate"
        Me.btActivate.Size = New System.Drawing.Size(67, 21)
        Me.btActivate.TabIndex = 0
        Me.btActivate.Text = "激活"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "取消"
        '
        'lbSerialNo
        '
        Me.lbSerialNo.AutoSize = True
        Me.lbSerialNo.Location = New System.Drawing.Point(33, 36)
        Me.lbSerialNo.Name = "lbSerialNo"
        Me.lbSerialNo.Size = New System.Drawing.Size(41, 12)
        Me.lbSerialNo.TabIndex = 1
        Me.lbSerialNo.Text = "序列号"
        '
        'tbSerialNo
        '
        Me.tbSerialNo.Location = New System.Drawing.Point(35, 53)
        Me.tbSerialNo.Name = "tbSerialNo"
        Me.tbSerialNo.ReadOnly = True
        Me.tbSerialNo.Size = New System.Drawing.Size(359, 21)
        Me.tbSerialNo.TabIndex = 2
        '
        'tbActivateNo
        '
        Me.tbActivateNo.Location = New System.Drawing.Point(35, 131)
        Me.tbActivateNo.Name = "tbActivateNo"
        Me.tbActivateNo.Size = New System.Drawing.Size(359, 21)
        Me.tbActivateNo.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(33, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "激活码"
        '
        'llBuyKey
        '
        Me.llBuyKey.AutoSize = True
        Me.llBuyKey.Location = New System.Drawing.Point(119, 191)
        Me.llBuyKey.Name = "llBuyKey"
        Me.llBuyKey.Size = New System.Drawing.Size(53, 12)
        Me.llBuyKey.TabIndex = 5
        Me.llBuyKey.TabStop = True
        Me.llBuyKey.Text = "分享软件"
        '
        'llDonate
        '
        Me.llDonate.AutoSize = True
        Me.llDonate.Location = New System.Drawing.Point(219, 191)
        Me.llDonate.Name = "llDonate"
        Me.llDonate.Size = New System.Drawing.Size(29, 12)
        Me.llDonate.TabIndex = 6
        Me.llDonate.TabStop = True
        Me.llDonate.Text = "捐赠"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(33, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 12)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "激活码获取方式："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(187, 191)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "或"
        '
        'dlgActivate
        '
        Me.AcceptButton = Me.btActivate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(435, 291)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.llDonate)
        Me.Controls.Add(Me.llBuyKey)
        Me.Controls.Add(Me.tbActivateNo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbSerialNo)
        Me.Controls.Add(Me.lbSerialNo)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgActivate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "激活"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btActivate As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lbSerialNo As System.Windows.Forms.Label
    Friend WithEvents tbSerialNo As System.Windows.Forms.TextBox
    Friend WithEvents tbActivateNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents llBuyKey As System.Windows.Forms.LinkLabel
    Friend WithEvents llDonate As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
