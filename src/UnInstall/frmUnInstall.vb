''' <summary>
''' Shows an uninstall prompt that can be configured from files, and on confirmation runs Windows
''' Installer to remove the product whose code is read from a settings file. On load, GetUnSys reads
''' UnSys.ref from the program folder and sets the product code, label texts, background and button
''' images. GetMsgText then supplies the prompt text from MsgText.ref or a built-in message, and
''' only after that are the button images placed in the two picture boxes. The picture boxes act as
''' the confirm and cancel buttons, swapping images while pressed and released. Confirming passes
''' the stored code to msiexec only when it parses as a braced GUID, and either button closes the
''' form; every handler swallows its exceptions silently.
''' </summary>
Public Class frmUnInstall

    ''' <summary>
    ''' GetUnSys builds this product code and adds a leading or trailing brace where one is missing.
    ''' It stays empty when UnSys.ref gives none, and then no uninstall runs.
    ''' </summary>
    Private mstrProject As String = ""
    ''' <summary>
    ''' These are the built-in button images. The "In" images show at rest and after release, the
    ''' "Out" images while the button is pressed. GetUnSys may replace any of them before Load
    ''' assigns them.
    ''' </summary>
    Private mobjConfirmInImage As Image = My.Resources.Y_IN          '確定移除按鍵_進去圖片(When Mouse in)
    Private mobjConfirmOutImage As Image = My.Resources.Y_OUT          '確定移除按鍵_離開圖片(When Mouse out)
    Private mobjExitInImage As Image = My.Resources.N_IN                  '取消移除按鍵_進去圖片(When Mouse in)
    Private mobjExitOutImage As Image = My.Resources.N_OUT              '取消移除按鍵_離開圖片(When Mouse out)

    Private Sub frmUnInstall_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' GetUnSys must run before the images are assigned below, so that replacements from
        ' UnSys.ref are the ones shown.
        Try

            '系統設定
            GetUnSys()

            '顯示文字
            lbl_Msg.Text = GetMsgText()

            '設定按鍵圖示
            PictureBox1.Image = mobjConfirmInImage       '確定移除按鍵_進去圖片(When Mouse in)
            PictureBox2.Image = mobjExitInImage          '取消移除按鍵_進去圖片(When Mouse in)

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' 結束
    ''' </summary>
    Private Sub btn_Exit_Click(sender As System.Object, e As System.EventArgs)

        Try

            Me.Close()

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' 移除
    ''' </summary>
    Private Sub btn_Confirm_Click(sender As System.Object, e As System.EventArgs)

        Try

            '移除
            Dim objProductCode As Guid
            If Guid.TryParseExact(mstrProject.Trim, "B", objProductCode) Then
                Shell("Msiexec /x " & mstrProject.Trim, AppWinStyle.NormalFocus, True)
            End If
            Me.Close()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' 取得顯示文字
    ''' </summary>
    Function GetMsgText() As String
        ' Preset so that Exit Function in the catch returns an empty string rather than a partly
        ' built message.
        GetMsgText = ""

        Dim strMsg As String = ""

        Try

            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\MsgText.ref") = True Then
                ' The file is decoded as Unicode, and every $BR$ marker becomes a line break, e.g.
                ' "Line1$BR$Line2" shows on two lines.
                Using objReader As New System.IO.StreamReader(My.Application.Info.DirectoryPath & "\MsgText.ref", System.Text.Encoding.Unicode)
                    strMsg = Replace(objReader.ReadToEnd, "$BR$", vbCrLf)
                End Using
            End If

            ' A missing, empty or whitespace-only file falls back to the built-in prompt.
            If strMsg Is Nothing OrElse strMsg.Trim = "" Then
                strMsg = vbCrLf & "移除程式會將本程式完整由此電腦移除是否確定要將程式移除，" & vbCrLf & vbCrLf & _
                          "若確定要移除請點選左下方的【確定移除】按鍵" & vbCrLf & vbCrLf & _
                          "否則請點選右下方的【取消移除】離開移除程式。"
            End If

        Catch ex As Exception
            Exit Function
        End Try

        Return strMsg

    End Function

    ''' <summary>
    ''' 取得系統設定
    ''' </summary>
    Function GetUnSys()

        Try

            ' Without UnSys.ref every default stays in place and mstrProject remains empty.
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\UnSys.ref") = True Then
                Using objFileHandle As New System.IO.StreamReader(My.Application.Info.DirectoryPath & "\UnSys.ref", System.Text.Encoding.Unicode)
                    Dim strInLine As String

                    ' The body runs before the end-of-stream test, so for an empty file ReadLine
                    ' returns Nothing, Split throws, and the catch ends parsing with nothing set.
                    ' Any exception likewise stops at that line and keeps the settings already
                    ' applied.
                    Do
                        strInLine = objFileHandle.ReadLine
                        ' A line counts only if it is key=value with exactly one '=' and both
                        ' sides non-blank, and keys compare case-insensitively. For example,
                        ' "projectname = Demo" sets the bottom label to "Demo", while
                        ' "ConfirmText=a=b" is skipped because it splits into three parts.
                        If strInLine.Split("="c).Length = 2 Then
                            If strInLine.Split("="c)(0).Trim <> "" Then
                                If strInLine.Split("="c)(1).Trim <> "" Then
                                    Select Case strInLine.Split("="c)(0).ToUpper.Trim
                                        ' Image names are relative to the program folder, and each
                                        ' image is loaded only if its file exists.
                                        Case "BackGroundImage".ToUpper.Trim
                                            '背景圖片
                                            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" & strInLine.Split("="c)(1).Trim) = True Then
                                                Me.BackgroundImage = Nothing '清空背景圖片
                                                Me.BackgroundImage = Image.FromFile(My.Application.Info.DirectoryPath & "\" & strInLine.Split("="c)(1).Trim)
                                            End If
                                        Case "UnInstallProject".ToUpper.Trim
                                            '產品編號
                                            If strInLine.Split("="c)(1).Trim.Substring(0, 1) <> "{" Then mstrProject &= "{"   '補上大括號
                                            ' The value is appended rather than assigned. A second
                                            ' UnInstallProject line therefore joins two codes into
                                            ' one string, which fails the GUID check, so no
                                            ' uninstall runs.
                                            mstrProject &= strInLine.Split("="c)(1).Trim
                                            If strInLine.Split("="c)(1).Trim.Substring(strInLine.Split("="c)(1).Trim.Length - 1, 1) <> "}" Then mstrProject &= "}"   '補上大括號

                                        Case "ProJectName".ToUpper.Trim
                                            '產品名稱
                                            Me.lbl_BottomMsg.Text = strInLine.Split("="c)(1).Trim
                                        Case "ConfirmInImage".ToUpper.Trim
                                            '確定移除按鍵_進去圖片(When Mouse in)
                                            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" & strInLine.Split("="c)(1).Trim) = True Then
                                                mobjConfirmInImage = Image.FromFile(My.Application.Info.DirectoryPath & "\" & strInLine.Split("="c)(1).Trim)
                                            End If
                                        Case "ConfirmOutImage".ToUpper.Trim
                                            '確定移除按鍵_離開圖片(When Mouse out)
                                            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" & strInLine.Split("="c)(1).Trim) = True Then
                                                mobjConfirmOutImage = Image.FromFile(My.Application.Info.DirectoryPath & "\" & strInLine.Split("="c)(1).Trim)
                                            End If
                                        Case "ExitInImage".ToUpper.Trim
                                            '取消移除按鍵_進去圖片(When Mouse in)
                                            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" & strInLine.Split("="c)(1).Trim) = True Then
                                                mobjExitInImage = Image.FromFile(My.Application.Info.DirectoryPath & "\" & strInLine.Split("="c)(1).Trim)
                                            End If
                                        Case "ExitOutImage".ToUpper.Trim
                                            '取消移除按鍵_離開圖片(When Mouse out)
                                            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" & strInLine.Split("="c)(1).Trim) = True Then
                                                mobjExitOutImage = Image.FromFile(My.Application.Info.DirectoryPath & "\" & strInLine.Split("="c)(1).Trim)
                                            End If
                                        ' Texts go straight onto the labels, unlike images, which
                                        ' wait in fields until Load assigns them.
                                        Case "ConfirmText".ToUpper.Trim
                                            Me.lbl_Confirm.Text = strInLine.Split("="c)(1).Trim
                                        Case "ExitText".ToUpper.Trim
                                            Me.lbl_Exit.Text = strInLine.Split("="c)(1).Trim
                                    End Select
                                End If
                            End If
                        End If
                    Loop Until objFileHandle.EndOfStream = True
                End Using
            End If

        Catch ex As Exception
            Exit Function
        End Try

    End Function


    ''' <summary>
    ''' Pressing shows the Out image and MouseUp restores the In image, which gives the picture box
    ''' a pushed look.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

        Try

            PictureBox1.Image = mobjConfirmOutImage       '確定移除按鍵_離開圖片(When Mouse out)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub PictureBox1_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp

        Try

            PictureBox1.Image = mobjConfirmInImage       '確定移除按鍵_進去圖片(When Mouse in)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The same press-and-release image swap, for the cancel picture box.
    ''' </summary>
    Private Sub PictureBox2_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown

        Try

            PictureBox2.Image = mobjExitOutImage          '取消移除按鍵_離開圖片(When Mouse out)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub PictureBox2_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseUp

        Try

            PictureBox2.Image = mobjExitInImage          '取消移除按鍵_進去圖片(When Mouse in)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox1.Click

        Try

            '移除
            Dim objProductCode As Guid
            ' Format "B" accepts only the braced form such as
            ' {12345678-1234-1234-1234-123456789ABC}. An empty or malformed code skips msiexec and
            ' the form just closes.
            If Guid.TryParseExact(mstrProject.Trim, "B", objProductCode) Then
                ' With Wait set to True this call blocks until msiexec exits, so the form closes
                ' only afterwards.
                Shell("Msiexec /x " & mstrProject.Trim, AppWinStyle.NormalFocus, True)
            End If
            ' Runs whether or not msiexec was started.
            Me.Close()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Cancel only closes the form, and nothing is removed.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox2.Click

        Try

            '結束
            Me.Close()

        Catch ex As Exception

        End Try

    End Sub


End Class
