<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZenbeMex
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ZenbeMex))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_OkCount = New System.Windows.Forms.Label()
        Me.lbl_4 = New System.Windows.Forms.Label()
        Me.lbl_FileNm = New System.Windows.Forms.Label()
        Me.lbl_FileCount = New System.Windows.Forms.Label()
        Me.lbl_Msg = New System.Windows.Forms.Label()
        Me.lbl_1 = New System.Windows.Forms.Label()
        Me.lbl_2 = New System.Windows.Forms.Label()
        Me.lbl_3 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.pgb_Msg = New System.Windows.Forms.ToolStripProgressBar()
        Me.TM_CheckService = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl_OkCount)
        Me.GroupBox1.Controls.Add(Me.lbl_4)
        Me.GroupBox1.Controls.Add(Me.lbl_FileNm)
        Me.GroupBox1.Controls.Add(Me.lbl_FileCount)
        Me.GroupBox1.Controls.Add(Me.lbl_Msg)
        Me.GroupBox1.Controls.Add(Me.lbl_1)
        Me.GroupBox1.Controls.Add(Me.lbl_2)
        Me.GroupBox1.Controls.Add(Me.lbl_3)
        Me.GroupBox1.Location = New System.Drawing.Point(7, -1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(302, 121)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        '
        'lbl_OkCount
        '
        Me.lbl_OkCount.Font = New System.Drawing.Font("PMingLiU", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_OkCount.ForeColor = System.Drawing.Color.Black
        Me.lbl_OkCount.Location = New System.Drawing.Point(113, 87)
        Me.lbl_OkCount.Name = "lbl_OkCount"
        Me.lbl_OkCount.Size = New System.Drawing.Size(81, 23)
        Me.lbl_OkCount.TabIndex = 12
        Me.lbl_OkCount.Text = "   "
        Me.lbl_OkCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_4
        '
        Me.lbl_4.Font = New System.Drawing.Font("PMingLiU", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_4.ForeColor = System.Drawing.Color.Blue
        Me.lbl_4.Location = New System.Drawing.Point(6, 87)
        Me.lbl_4.Name = "lbl_4"
        Me.lbl_4.Size = New System.Drawing.Size(101, 23)
        Me.lbl_4.TabIndex = 11
        Me.lbl_4.Text = "更新完成數量："
        Me.lbl_4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_FileNm
        '
        Me.lbl_FileNm.Font = New System.Drawing.Font("PMingLiU", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_FileNm.ForeColor = System.Drawing.Color.Black
        Me.lbl_FileNm.Location = New System.Drawing.Point(113, 64)
        Me.lbl_FileNm.Name = "lbl_FileNm"
        Me.lbl_FileNm.Size = New System.Drawing.Size(174, 23)
        Me.lbl_FileNm.TabIndex = 10
        Me.lbl_FileNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_FileCount
        '
        Me.lbl_FileCount.Font = New System.Drawing.Font("PMingLiU", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_FileCount.ForeColor = System.Drawing.Color.Black
        Me.lbl_FileCount.Location = New System.Drawing.Point(113, 41)
        Me.lbl_FileCount.Name = "lbl_FileCount"
        Me.lbl_FileCount.Size = New System.Drawing.Size(147, 23)
        Me.lbl_FileCount.TabIndex = 9
        Me.lbl_FileCount.Text = "   0"
        Me.lbl_FileCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Msg
        '
        Me.lbl_Msg.Font = New System.Drawing.Font("PMingLiU", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_Msg.ForeColor = System.Drawing.Color.Black
        Me.lbl_Msg.Location = New System.Drawing.Point(113, 18)
        Me.lbl_Msg.Name = "lbl_Msg"
        Me.lbl_Msg.Size = New System.Drawing.Size(147, 23)
        Me.lbl_Msg.TabIndex = 8
        Me.lbl_Msg.Text = "資料讀取中"
        Me.lbl_Msg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_1
        '
        Me.lbl_1.Font = New System.Drawing.Font("PMingLiU", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_1.ForeColor = System.Drawing.Color.Blue
        Me.lbl_1.Location = New System.Drawing.Point(9, 18)
        Me.lbl_1.Name = "lbl_1"
        Me.lbl_1.Size = New System.Drawing.Size(98, 23)
        Me.lbl_1.TabIndex = 3
        Me.lbl_1.Text = "更新狀態："
        Me.lbl_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_2
        '
        Me.lbl_2.Font = New System.Drawing.Font("PMingLiU", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_2.ForeColor = System.Drawing.Color.Blue
        Me.lbl_2.Location = New System.Drawing.Point(9, 41)
        Me.lbl_2.Name = "lbl_2"
        Me.lbl_2.Size = New System.Drawing.Size(98, 23)
        Me.lbl_2.TabIndex = 7
        Me.lbl_2.Text = "檔案數量："
        Me.lbl_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_3
        '
        Me.lbl_3.Font = New System.Drawing.Font("PMingLiU", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_3.ForeColor = System.Drawing.Color.Blue
        Me.lbl_3.Location = New System.Drawing.Point(9, 64)
        Me.lbl_3.Name = "lbl_3"
        Me.lbl_3.Size = New System.Drawing.Size(98, 23)
        Me.lbl_3.TabIndex = 6
        Me.lbl_3.Text = "檔案名稱："
        Me.lbl_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pgb_Msg})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 125)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(316, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'pgb_Msg
        '
        Me.pgb_Msg.Name = "pgb_Msg"
        Me.pgb_Msg.Overflow = System.Windows.Forms.ToolStripItemOverflow.Always
        Me.pgb_Msg.Size = New System.Drawing.Size(310, 16)
        Me.pgb_Msg.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'TM_CheckService
        '
        Me.TM_CheckService.Enabled = True
        Me.TM_CheckService.Interval = 1000
        '
        'ZenbeMex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(316, 147)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ZenbeMex"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "線上自動更新程式 - V1.0"
        Me.GroupBox1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_OkCount As System.Windows.Forms.Label
    Friend WithEvents lbl_4 As System.Windows.Forms.Label
    Friend WithEvents lbl_FileNm As System.Windows.Forms.Label
    Friend WithEvents lbl_FileCount As System.Windows.Forms.Label
    Friend WithEvents lbl_Msg As System.Windows.Forms.Label
    Friend WithEvents lbl_1 As System.Windows.Forms.Label
    Friend WithEvents lbl_2 As System.Windows.Forms.Label
    Friend WithEvents lbl_3 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents pgb_Msg As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents TM_CheckService As System.Windows.Forms.Timer

End Class
