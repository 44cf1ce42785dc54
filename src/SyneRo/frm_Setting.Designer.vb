<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Setting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Setting))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_Sec = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_Sec = New System.Windows.Forms.Label()
        Me.txt_UpID = New System.Windows.Forms.TextBox()
        Me.lbl_UpID = New System.Windows.Forms.Label()
        Me.txt_SysUrl = New System.Windows.Forms.TextBox()
        Me.lbl_SysUrl = New System.Windows.Forms.Label()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_Exit = New System.Windows.Forms.Button()
        Me.lbl_compid = New System.Windows.Forms.Label()
        Me.txt_compid = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt_Sec)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lbl_Sec)
        Me.GroupBox1.Controls.Add(Me.txt_compid)
        Me.GroupBox1.Controls.Add(Me.lbl_compid)
        Me.GroupBox1.Controls.Add(Me.txt_UpID)
        Me.GroupBox1.Controls.Add(Me.lbl_UpID)
        Me.GroupBox1.Controls.Add(Me.txt_SysUrl)
        Me.GroupBox1.Controls.Add(Me.lbl_SysUrl)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(357, 135)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "設定"
        '
        'txt_Sec
        '
        Me.txt_Sec.Location = New System.Drawing.Point(103, 101)
        Me.txt_Sec.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_Sec.Name = "txt_Sec"
        Me.txt_Sec.Size = New System.Drawing.Size(54, 22)
        Me.txt_Sec.TabIndex = 2
        Me.txt_Sec.Text = "30"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft JhengHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.Location = New System.Drawing.Point(160, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "分鐘 ( 5 - 1440)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Sec
        '
        Me.lbl_Sec.Font = New System.Drawing.Font("Microsoft JhengHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_Sec.Location = New System.Drawing.Point(6, 103)
        Me.lbl_Sec.Name = "lbl_Sec"
        Me.lbl_Sec.Size = New System.Drawing.Size(100, 20)
        Me.lbl_Sec.TabIndex = 0
        Me.lbl_Sec.Text = "自動更新時間："
        Me.lbl_Sec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_UpID
        '
        Me.txt_UpID.Location = New System.Drawing.Point(103, 73)
        Me.txt_UpID.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_UpID.Name = "txt_UpID"
        Me.txt_UpID.Size = New System.Drawing.Size(118, 22)
        Me.txt_UpID.TabIndex = 1
        '
        'lbl_UpID
        '
        Me.lbl_UpID.Font = New System.Drawing.Font("Microsoft JhengHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_UpID.Location = New System.Drawing.Point(6, 75)
        Me.lbl_UpID.Name = "lbl_UpID"
        Me.lbl_UpID.Size = New System.Drawing.Size(100, 20)
        Me.lbl_UpID.TabIndex = 0
        Me.lbl_UpID.Text = "識別碼："
        Me.lbl_UpID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_SysUrl
        '
        Me.txt_SysUrl.Location = New System.Drawing.Point(103, 16)
        Me.txt_SysUrl.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_SysUrl.Name = "txt_SysUrl"
        Me.txt_SysUrl.Size = New System.Drawing.Size(243, 22)
        Me.txt_SysUrl.TabIndex = 0
        Me.txt_SysUrl.Text = "http://"
        '
        'lbl_SysUrl
        '
        Me.lbl_SysUrl.Font = New System.Drawing.Font("Microsoft JhengHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_SysUrl.Location = New System.Drawing.Point(6, 18)
        Me.lbl_SysUrl.Name = "lbl_SysUrl"
        Me.lbl_SysUrl.Size = New System.Drawing.Size(100, 20)
        Me.lbl_SysUrl.TabIndex = 0
        Me.lbl_SysUrl.Text = "連線位置："
        Me.lbl_SysUrl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Save
        '
        Me.btn_Save.Location = New System.Drawing.Point(90, 154)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(75, 23)
        Me.btn_Save.TabIndex = 1
        Me.btn_Save.Text = "存檔"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_Exit
        '
        Me.btn_Exit.Location = New System.Drawing.Point(209, 154)
        Me.btn_Exit.Name = "btn_Exit"
        Me.btn_Exit.Size = New System.Drawing.Size(75, 23)
        Me.btn_Exit.TabIndex = 2
        Me.btn_Exit.Text = "離開"
        Me.btn_Exit.UseVisualStyleBackColor = True
        '
        'lbl_compid
        '
        Me.lbl_compid.Font = New System.Drawing.Font("Microsoft JhengHei", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_compid.Location = New System.Drawing.Point(6, 46)
        Me.lbl_compid.Name = "lbl_compid"
        Me.lbl_compid.Size = New System.Drawing.Size(100, 20)
        Me.lbl_compid.TabIndex = 0
        Me.lbl_compid.Text = "公司代碼："
        Me.lbl_compid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_compid
        '
        Me.txt_compid.Location = New System.Drawing.Point(103, 44)
        Me.txt_compid.Margin = New System.Windows.Forms.Padding(0)
        Me.txt_compid.Name = "txt_compid"
        Me.txt_compid.Size = New System.Drawing.Size(118, 22)
        Me.txt_compid.TabIndex = 1
        '
        'frm_Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(382, 200)
        Me.Controls.Add(Me.btn_Exit)
        Me.Controls.Add(Me.btn_Save)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_Setting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DorvaLia Connect Setting"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Sec As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_Sec As System.Windows.Forms.Label
    Friend WithEvents txt_UpID As System.Windows.Forms.TextBox
    Friend WithEvents lbl_UpID As System.Windows.Forms.Label
    Friend WithEvents txt_SysUrl As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SysUrl As System.Windows.Forms.Label
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_Exit As System.Windows.Forms.Button
    Friend WithEvents txt_compid As System.Windows.Forms.TextBox
    Friend WithEvents lbl_compid As System.Windows.Forms.Label
End Class
