<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SyneRo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SyneRo))
        Me.Gp1 = New System.Windows.Forms.GroupBox()
        Me.txt_Msg = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Service = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_UpdateTime = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_IPAddress = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_PCName = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Mac = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_UpID = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_SysUrl = New System.Windows.Forms.Label()
        Me.lbl_SysUrl = New System.Windows.Forms.Label()
        Me.btn_Setting = New System.Windows.Forms.Button()
        Me.btn_RefreshIP = New System.Windows.Forms.Button()
        Me.btn_exit = New System.Windows.Forms.Button()
        Me.btn_Service = New System.Windows.Forms.Button()
        Me.TM_CheckStatus = New System.Windows.Forms.Timer(Me.components)
        Me.TM_CheckService = New System.Windows.Forms.Timer(Me.components)
        Me.Gp1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Gp1
        '
        Me.Gp1.Controls.Add(Me.txt_Msg)
        Me.Gp1.Controls.Add(Me.Label13)
        Me.Gp1.Controls.Add(Me.txt_Service)
        Me.Gp1.Controls.Add(Me.Label11)
        Me.Gp1.Controls.Add(Me.txt_UpdateTime)
        Me.Gp1.Controls.Add(Me.Label9)
        Me.Gp1.Controls.Add(Me.txt_IPAddress)
        Me.Gp1.Controls.Add(Me.Label7)
        Me.Gp1.Controls.Add(Me.txt_PCName)
        Me.Gp1.Controls.Add(Me.Label5)
        Me.Gp1.Controls.Add(Me.txt_Mac)
        Me.Gp1.Controls.Add(Me.Label3)
        Me.Gp1.Controls.Add(Me.txt_UpID)
        Me.Gp1.Controls.Add(Me.Label1)
        Me.Gp1.Controls.Add(Me.txt_SysUrl)
        Me.Gp1.Controls.Add(Me.lbl_SysUrl)
        Me.Gp1.Location = New System.Drawing.Point(13, 13)
        Me.Gp1.Name = "Gp1"
        Me.Gp1.Size = New System.Drawing.Size(369, 184)
        Me.Gp1.TabIndex = 0
        Me.Gp1.TabStop = False
        Me.Gp1.Text = "本機資訊"
        '
        'txt_Msg
        '
        Me.txt_Msg.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_Msg.Location = New System.Drawing.Point(106, 161)
        Me.txt_Msg.Margin = New System.Windows.Forms.Padding(3)
        Me.txt_Msg.Name = "txt_Msg"
        Me.txt_Msg.Size = New System.Drawing.Size(250, 16)
        Me.txt_Msg.TabIndex = 0
        Me.txt_Msg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label13.Location = New System.Drawing.Point(7, 161)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 16)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "訊息："
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Service
        '
        Me.txt_Service.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_Service.Location = New System.Drawing.Point(106, 139)
        Me.txt_Service.Margin = New System.Windows.Forms.Padding(3)
        Me.txt_Service.Name = "txt_Service"
        Me.txt_Service.Size = New System.Drawing.Size(250, 16)
        Me.txt_Service.TabIndex = 0
        Me.txt_Service.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label11.Location = New System.Drawing.Point(7, 139)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 16)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "服務狀態："
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_UpdateTime
        '
        Me.txt_UpdateTime.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_UpdateTime.Location = New System.Drawing.Point(106, 117)
        Me.txt_UpdateTime.Margin = New System.Windows.Forms.Padding(3)
        Me.txt_UpdateTime.Name = "txt_UpdateTime"
        Me.txt_UpdateTime.Size = New System.Drawing.Size(250, 16)
        Me.txt_UpdateTime.TabIndex = 0
        Me.txt_UpdateTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label9.Location = New System.Drawing.Point(7, 117)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "最後更新時間："
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_IPAddress
        '
        Me.txt_IPAddress.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_IPAddress.Location = New System.Drawing.Point(106, 98)
        Me.txt_IPAddress.Margin = New System.Windows.Forms.Padding(3)
        Me.txt_IPAddress.Name = "txt_IPAddress"
        Me.txt_IPAddress.Size = New System.Drawing.Size(250, 16)
        Me.txt_IPAddress.TabIndex = 0
        Me.txt_IPAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label7.Location = New System.Drawing.Point(7, 98)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "IP位址："
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_PCName
        '
        Me.txt_PCName.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_PCName.Location = New System.Drawing.Point(106, 79)
        Me.txt_PCName.Margin = New System.Windows.Forms.Padding(3)
        Me.txt_PCName.Name = "txt_PCName"
        Me.txt_PCName.Size = New System.Drawing.Size(250, 16)
        Me.txt_PCName.TabIndex = 0
        Me.txt_PCName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 79)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "電腦名稱："
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Mac
        '
        Me.txt_Mac.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_Mac.Location = New System.Drawing.Point(106, 60)
        Me.txt_Mac.Margin = New System.Windows.Forms.Padding(3)
        Me.txt_Mac.Name = "txt_Mac"
        Me.txt_Mac.Size = New System.Drawing.Size(250, 16)
        Me.txt_Mac.TabIndex = 0
        Me.txt_Mac.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 60)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "序號："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_UpID
        '
        Me.txt_UpID.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_UpID.Location = New System.Drawing.Point(106, 41)
        Me.txt_UpID.Margin = New System.Windows.Forms.Padding(3)
        Me.txt_UpID.Name = "txt_UpID"
        Me.txt_UpID.Size = New System.Drawing.Size(250, 16)
        Me.txt_UpID.TabIndex = 0
        Me.txt_UpID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 41)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "識別碼："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_SysUrl
        '
        Me.txt_SysUrl.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.txt_SysUrl.Location = New System.Drawing.Point(106, 22)
        Me.txt_SysUrl.Margin = New System.Windows.Forms.Padding(3)
        Me.txt_SysUrl.Name = "txt_SysUrl"
        Me.txt_SysUrl.Size = New System.Drawing.Size(250, 16)
        Me.txt_SysUrl.TabIndex = 0
        Me.txt_SysUrl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_SysUrl
        '
        Me.lbl_SysUrl.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_SysUrl.Location = New System.Drawing.Point(7, 22)
        Me.lbl_SysUrl.Margin = New System.Windows.Forms.Padding(3)
        Me.lbl_SysUrl.Name = "lbl_SysUrl"
        Me.lbl_SysUrl.Size = New System.Drawing.Size(100, 16)
        Me.lbl_SysUrl.TabIndex = 0
        Me.lbl_SysUrl.Text = "連線位址："
        Me.lbl_SysUrl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Setting
        '
        Me.btn_Setting.Location = New System.Drawing.Point(211, 214)
        Me.btn_Setting.Name = "btn_Setting"
        Me.btn_Setting.Size = New System.Drawing.Size(75, 23)
        Me.btn_Setting.TabIndex = 1
        Me.btn_Setting.Text = "設定"
        Me.btn_Setting.UseVisualStyleBackColor = True
        '
        'btn_RefreshIP
        '
        Me.btn_RefreshIP.Location = New System.Drawing.Point(110, 214)
        Me.btn_RefreshIP.Name = "btn_RefreshIP"
        Me.btn_RefreshIP.Size = New System.Drawing.Size(75, 23)
        Me.btn_RefreshIP.TabIndex = 1
        Me.btn_RefreshIP.Text = "立即更新"
        Me.btn_RefreshIP.UseVisualStyleBackColor = True
        '
        'btn_exit
        '
        Me.btn_exit.Location = New System.Drawing.Point(307, 214)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(75, 23)
        Me.btn_exit.TabIndex = 1
        Me.btn_exit.Text = "離開"
        Me.btn_exit.UseVisualStyleBackColor = True
        '
        'btn_Service
        '
        Me.btn_Service.Location = New System.Drawing.Point(13, 214)
        Me.btn_Service.Name = "btn_Service"
        Me.btn_Service.Size = New System.Drawing.Size(75, 23)
        Me.btn_Service.TabIndex = 1
        Me.btn_Service.Text = "開啟服務"
        Me.btn_Service.UseVisualStyleBackColor = True
        '
        'TM_CheckStatus
        '
        Me.TM_CheckStatus.Enabled = True
        Me.TM_CheckStatus.Interval = 2000
        '
        'TM_CheckService
        '
        Me.TM_CheckService.Interval = 2000
        '
        'SyneRo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 256)
        Me.Controls.Add(Me.btn_exit)
        Me.Controls.Add(Me.btn_RefreshIP)
        Me.Controls.Add(Me.btn_Service)
        Me.Controls.Add(Me.btn_Setting)
        Me.Controls.Add(Me.Gp1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SyneRo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DorvaLia Connector"
        Me.Gp1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Gp1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Setting As System.Windows.Forms.Button
    Friend WithEvents btn_RefreshIP As System.Windows.Forms.Button
    Friend WithEvents btn_exit As System.Windows.Forms.Button
    Friend WithEvents btn_Service As System.Windows.Forms.Button
    Friend WithEvents lbl_SysUrl As System.Windows.Forms.Label
    Friend WithEvents txt_UpdateTime As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_IPAddress As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_PCName As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Mac As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_UpID As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_SysUrl As System.Windows.Forms.Label
    Friend WithEvents txt_Service As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_Msg As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TM_CheckStatus As System.Windows.Forms.Timer
    Friend WithEvents TM_CheckService As System.Windows.Forms.Timer

End Class
