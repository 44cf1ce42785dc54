<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUnInstall
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUnInstall))
        Me.lbl_Msg = New System.Windows.Forms.Label()
        Me.lbl_BottomMsg = New System.Windows.Forms.Label()
        Me.lbl_Confirm = New System.Windows.Forms.Label()
        Me.lbl_Exit = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Msg
        '
        Me.lbl_Msg.AutoEllipsis = True
        Me.lbl_Msg.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Msg.ForeColor = System.Drawing.Color.Black
        Me.lbl_Msg.Location = New System.Drawing.Point(190, 121)
        Me.lbl_Msg.Name = "lbl_Msg"
        Me.lbl_Msg.Size = New System.Drawing.Size(383, 149)
        Me.lbl_Msg.TabIndex = 1
        '
        'lbl_BottomMsg
        '
        Me.lbl_BottomMsg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_BottomMsg.BackColor = System.Drawing.Color.Transparent
        Me.lbl_BottomMsg.ForeColor = System.Drawing.Color.White
        Me.lbl_BottomMsg.Location = New System.Drawing.Point(12, 455)
        Me.lbl_BottomMsg.Name = "lbl_BottomMsg"
        Me.lbl_BottomMsg.Size = New System.Drawing.Size(599, 16)
        Me.lbl_BottomMsg.TabIndex = 4
        Me.lbl_BottomMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_Confirm
        '
        Me.lbl_Confirm.AutoSize = True
        Me.lbl_Confirm.Location = New System.Drawing.Point(277, 409)
        Me.lbl_Confirm.Name = "lbl_Confirm"
        Me.lbl_Confirm.Size = New System.Drawing.Size(53, 12)
        Me.lbl_Confirm.TabIndex = 7
        Me.lbl_Confirm.Text = "確定移除"
        '
        'lbl_Exit
        '
        Me.lbl_Exit.AutoSize = True
        Me.lbl_Exit.Location = New System.Drawing.Point(478, 409)
        Me.lbl_Exit.Name = "lbl_Exit"
        Me.lbl_Exit.Size = New System.Drawing.Size(53, 12)
        Me.lbl_Exit.TabIndex = 8
        Me.lbl_Exit.Text = "取消移除"
        '
        'PictureBox2
        '
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = Global.UnInstall.My.Resources.Resources.N_IN
        Me.PictureBox2.Location = New System.Drawing.Point(461, 332)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(80, 71)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Image = Global.UnInstall.My.Resources.Resources.Y_IN
        Me.PictureBox1.Location = New System.Drawing.Point(262, 332)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(80, 71)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'frmUnInstall
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = Global.UnInstall.My.Resources.Resources.uninstall
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.lbl_Exit)
        Me.Controls.Add(Me.lbl_Confirm)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lbl_BottomMsg)
        Me.Controls.Add(Me.lbl_Msg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUnInstall"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Msg As System.Windows.Forms.Label
    Friend WithEvents lbl_BottomMsg As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Confirm As System.Windows.Forms.Label
    Friend WithEvents lbl_Exit As System.Windows.Forms.Label

End Class
