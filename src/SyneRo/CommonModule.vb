''' <summary>
''' Keeps the process-wide settings the program shares, and reports this machine's IP registration
''' to a web service. LyRefreshIP fills each blank argument from its matching global and builds the
''' service address. It then reads the last stored IP from the result file beside the executable,
''' calls RefreshIP and turns the return code into a message. Optionally it writes the outcome back
''' to that file, so the globals must be set first whenever arguments are left blank.
''' </summary>
Module CommonModule
    'Ini類別
    Public gobjIni As IniClass = New IniClass

    '更新時間
    Public gdteUpdate As Date = "1900/01/01"
    '存放DB的系統參數
    Public gstrSysUrl As String = ""
    '變數
    Public gstrError As String = "0"
    Public gstrMsg As String = ""
    ''' <summary>
    ''' gstrUpID, gstrSec, gstrCompID and gstrSysUrl are what LyRefreshIP uses whenever the matching
    ''' argument is empty or all spaces.
    ''' </summary>
    Public gstrUpID As String = ""
    Public gstrMac As String = ""
    Public gstrPcName As String = ""
    Public gstrSec As String = ""
    ''' <summary>
    ''' LyRefreshIP overwrites this with the stored IPAddress value before the service call, so a
    ''' value set here beforehand is not what gets sent.
    ''' </summary>
    Public gstrIP As String = ""
    Public gstrUpdateTime As String = ""
    'WebService名稱
    Public Const cntWebServiceName As String = "WebService.asmx"
    'LyBPM版本
    Public gstrVar As String = "2.0.0"
    Public gintSoftKind As Integer = 1

    '讀取結果記錄檔名
    Public Const cntMsgFileName As String = "ReadResult.ref"
    '系統設定記錄檔名
    Public Const cntSetFileName As String = "Setting.ref"
    '設定段落
    Public Const cntSetSession As String = "Setting"
    '訊息段落
    Public Const cntMsgSession As String = "Message"
    'DocKey
    Public Const cntDocKey As String = "8500"
    Public gstrCompID As String = ""

    ''' <summary>
    ''' Mirrors the Win32 SYSTEM_INFO layout for GetSystemInfo, so field order and sizes must match
    ''' the native struct; the IntPtr fields make its size differ between 32-bit and 64-bit
    ''' processes.
    ''' </summary>
    Public Structure SYSTEM_INFO
        ' The first four bytes are these two WORDs, in a union with the DWORD dwOemID.
        Dim wProcessorArchitecture As Int16
        Dim wReserved As Int16
        Dim dwPageSize As Int32
        Dim lpMinimumApplicationAddress As IntPtr
        Dim lpMaximumApplicationAddress As IntPtr
        Dim dwActiveProcessorMask As IntPtr
        Dim dwNumberOfProcessors As Int32
        Dim dwProcessorType As Int32
        Dim dwAllocationGranularity As Int32
        Dim wProcessorLevel As Int16
        Dim wProcessorRevision As Int16
    End Structure

    Public Declare Sub GetSystemInfo Lib "kernel32" _
    (ByRef lpSystemInfo As SYSTEM_INFO)

    '輸入參數
    '紀錄檔：不用，因為資料內容即時改變
    '更新資料表欄位資料(IP及更新時間)
    Public Function LyRefreshIP(Optional ByVal strSysUrl As String = "", Optional ByVal strUpID As String = "", Optional ByVal strSec As String = "", Optional ByVal strCompID As String = "", Optional ByRef strMsg As String = "", Optional ByVal blnReWrite As Boolean = True) As Boolean
        Dim objWS As localhost.WebService
        ' Stays True unless the server returns -1, the service call throws, an unlisted code comes
        ' back, or a later step throws; codes -2 to -5 and -7 to -9 still return True, with only
        ' their message set.
        Dim blnOK As Boolean = True
        Dim strMsgFileName As String = ""
        Dim strRtn As String = ""
        Dim strErr As String = "1"

        Try
            '檢查必填欄位-------------------------------------------------------------------
            If strSysUrl.Trim = "" Then
                strSysUrl = gstrSysUrl
            End If
            '檢查識別碼是否有填寫
            If strUpID.Trim = "" Then
                strUpID = gstrUpID
            End If
            '檢查短代碼是否有填寫
            If strSec.Trim = "" Then
                strSec = gstrSec
            End If
            '檢查公司代碼是否有填寫
            If strCompID.Trim = "" Then
                strCompID = gstrCompID
            End If
            '---------------------------------------------------------------------------------

            'New一個WebService物件
            objWS = New localhost.WebService

            'check網址字尾是否有/，有的話不用加，沒有加/
            Dim strWebServiceUrl As String = ""

            strWebServiceUrl = strSysUrl
            ' Adds the separator only when it is missing, so "abc" and "abc/" both become
            ' "abc/WebService.asmx".
            If Not strWebServiceUrl.EndsWith("/") Then
                strWebServiceUrl += "/"
            End If
            strWebServiceUrl += cntWebServiceName

            strMsgFileName = Application.StartupPath
            If Not strMsgFileName.EndsWith("\") Then
                strMsgFileName += "\"
            End If
            strMsgFileName += cntMsgFileName

            Try '連線IP錯誤模擬正確連線
                objWS.Url = strWebServiceUrl
                ' Reads the IP saved by an earlier write; a missing file or key gives an empty
                ' string, which is sent as is and later skipped when writing.
                gstrIP = gobjIni.GetIniSectionKey(cntMsgSession, "IPAddress", strMsgFileName)
                strRtn = objWS.RefreshIP(cntDocKey, strCompID, strUpID, gstrMac, gstrPcName, strSec, gdteUpdate, gstrIP, gstrVar, gintSoftKind)
            Catch ex As Exception
                ' A failed connection or call becomes code -6, so the Select below reports it the
                ' same way as a server code.
                strRtn = "-6"
                blnOK = False
            End Try

            Select Case strRtn
                Case "0"
                    strMsg = "IP位址更新成功！"
                    ' Error stays "1" for every other code. When blnReWrite is False, a successful
                    ' update is followed by ClearIP, whose result replaces strRtn but is not
                    ' checked again.
                    strErr = 0
                    '防止網路不穩定或斷線，stored procedure 會比WebService傳回 0 的速度較慢
                    If Not blnReWrite Then
                        '沒有更換IP
                        strRtn = objWS.ClearIP(cntDocKey, strCompID, strUpID, gstrMac, gdteUpdate)
                    End If
                Case "-1"
                    strMsg = "伺服器端找不到此識別碼！"
                    blnOK = False
                Case "-2"
                    strMsg = "此識別碼已被別台電腦註冊！"
                Case "-3"
                    strMsg = "此識別碼已被停用！"
                Case "-4"
                    strMsg = "IP位址重覆！"
                Case "-5"
                    strMsg = "IP位址更新失敗！"
                Case "-6"
                    strMsg = "連線失敗！"
                Case "-7"
                    strMsg = "此主機 BPM 版本不支援 LyBPM BelvoTroor 功能!"
                Case "-8"
                    strMsg = "-8"
                Case "-9"
                    strMsg = "公司代碼輸入錯誤!"
                Case Else
                    strMsg = strRtn
                    blnOK = False
            End Select
            ' With blnReWrite False nothing is written, so the file keeps the previous call's
            ' result.
            If blnReWrite Then
                Call gobjIni.SetIniSectionKey(cntMsgSession, "Msg", strMsg, strMsgFileName)
                Call gobjIni.SetIniSectionKey(cntMsgSession, "Error", strErr, strMsgFileName)
                ' The date is turned into text by VB's implicit conversion, so its format follows
                ' the current culture.
                Call gobjIni.SetIniSectionKey(cntMsgSession, "UpdateTime", gdteUpdate, strMsgFileName)
                If gstrIP.Trim <> "" Then
                    Call gobjIni.SetIniSectionKey(cntMsgSession, "IPAddress", gstrIP, strMsgFileName)
                End If
            End If
        Catch ex As Exception
            ' Any exception, including one from ClearIP or the file writes, ends in False and
            ' leaves strMsg unchanged if it happens before a message is chosen.
            blnOK = False
        End Try

        Return blnOK
    End Function

    ''' <summary>
    ''' ServiceError is 0, so a variable of this type that was never assigned reads as the error
    ''' state.
    ''' </summary>
    Public Enum ServiceStatus As Short
        ServiceError = 0
        ServiceStart = 1
        ServiceStop = 2
        ServicePause = 3
    End Enum
End Module
