' Settings dialog that reads connection and refresh settings from an INI file beside the
' executable, validates them, checks them through LyRefreshIP, and writes them back. On load,
' SetIniFile(True) fills the text boxes. On save, the fields are validated first, then LyRefreshIP
' is called. Only when it returns True are the shared globals updated, SetIniFile(False) run and
' the form closed.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System
Imports System.Web

Public Class frm_Setting

    Private Sub btn_Exit_Click(sender As System.Object, e As System.EventArgs) Handles btn_Exit.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    Private Sub btn_Save_Click(sender As System.Object, e As System.EventArgs) Handles btn_Save.Click
        Dim blnFlag As Boolean = False
        Dim strResult As String
        Dim strStartupPath As String = ""

        strResult = ""
        Try
            If txt_SysUrl.Text.Replace("http://", "").Trim = "" Then
                MsgBox(lbl_SysUrl.Text & "不可空白!")
                txt_SysUrl.Focus()
                Exit Sub
            End If
            If txt_compid.Text.Trim = "" Then
                MsgBox(lbl_compid.Text & "不可空白!")
                txt_compid.Focus()
                Exit Sub
            End If
            If txt_UpID.Text.Trim = "" Then
                MsgBox(lbl_UpID.Text & "不可空白!")
                txt_UpID.Focus()
                Exit Sub
            End If
            ' Val reads only leading digits, so empty or non-numeric text gives 0 and fails. The
            ' bounds are inclusive, so 4 is rejected and 5 and 1440 pass.
            If Val(txt_Sec.Text) < 5 OrElse Val(txt_Sec.Text) > 1440 Then
                MsgBox(lbl_Sec.Text & "必需介於5-1440之間!")
                txt_Sec.Focus()
                Exit Sub
            End If

            ' strResult is shown to the user when this returns False, and compared with "-8" when
            ' it returns True.
            blnFlag = LyRefreshIP(txt_SysUrl.Text, txt_UpID.Text, txt_Sec.Text, txt_compid.Text.Trim, strResult, False)
            If blnFlag Then
                gstrSysUrl = txt_SysUrl.Text
                gstrUpID = txt_UpID.Text
                gstrSec = txt_Sec.Text
                ' A "-8" result is also stored under key "Msg" in the message INI file next to the
                ' executable, before the settings themselves are saved.
                If strResult = "-8" Then
                    strStartupPath = Application.StartupPath
                    If Not strStartupPath.EndsWith("\") Then
                        strStartupPath &= "\"
                    End If
                    strStartupPath &= cntMsgFileName
                    gobjIni.SetIniSectionKey(cntMsgSession, "Msg", strResult, strStartupPath)
                End If
                SetIniFile(False)
                Me.Close()
            Else
                MsgBox(strResult)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txt_Sec_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Sec.KeyPress
        ' Blocks every non-control key outside '0' to '9' while keeping Backspace usable. Pasted
        ' text is not filtered here, so the range check on save still applies.
        If Not Char.IsControl(e.KeyChar) AndAlso (Asc(e.KeyChar) < Asc("0") OrElse Asc(e.KeyChar) > Asc("9")) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Setting_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Try
            SetIniFile(True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' blnRead True loads the text boxes from the settings INI, and False writes them back. The
    ''' layout adjustment below runs in both modes.
    ''' </summary>
    Private Sub SetIniFile(ByVal blnRead As Boolean)
        Dim strStartupPath As String = ""
        Dim blnIsT100 As Boolean = True
        Try
            strStartupPath = Application.StartupPath
            If Not strStartupPath.EndsWith("\") Then
                strStartupPath &= "\"
            End If
            strStartupPath &= cntSetFileName

            ' In this mode the company row is hidden and fixed to "A000". That lets it pass the
            ' non-blank check on save, and the read branch then skips CompanyID.
            If gstrVar.StartsWith("1") Then
                Me.Width = 398
                Me.Height = 216
                GroupBox1.Width = 357
                GroupBox1.Height = 104
                lbl_UpID.Location = New Point(6, 45)
                txt_UpID.Location = New Point(103, 43)
                lbl_Sec.Location = New Point(6, 73)
                txt_Sec.Location = New Point(103, 71)
                Label3.Location = New Point(160, 73)
                btn_Save.Location = New Point(75, 132)
                btn_Exit.Location = New Point(209, 132)
                lbl_compid.Visible = False
                txt_compid.Visible = False
                txt_compid.Text = "A000"
                blnIsT100 = False
            End If

            If blnRead Then
                txt_SysUrl.Text = gobjIni.GetIniSectionKey(cntSetSession, "SysUrl", strStartupPath)
                txt_UpID.Text = gobjIni.GetIniSectionKey(cntSetSession, "UpDateID", strStartupPath)
                txt_Sec.Text = gobjIni.GetIniSectionKey(cntSetSession, "UpDateSec", strStartupPath)
                If blnIsT100 Then
                    txt_compid.Text = gobjIni.GetIniSectionKey(cntSetSession, "CompanyID", strStartupPath)
                End If
            Else
                gobjIni.SetIniSectionKey(cntSetSession, "SysUrl", txt_SysUrl.Text, strStartupPath)
                gobjIni.SetIniSectionKey(cntSetSession, "UpDateID", txt_UpID.Text, strStartupPath)
                gobjIni.SetIniSectionKey(cntSetSession, "UpDateSec", txt_Sec.Text, strStartupPath)
                ' CompanyID is written in every save, even when the read branch skipped it, so
                ' "A000" is stored in the hidden-company mode.
                gobjIni.SetIniSectionKey(cntSetSession, "CompanyID", txt_compid.Text, strStartupPath)
            End If
        Catch ex As Exception

        End Try
    End Sub
    
End Class
