''' <summary>
''' Wraps the Win32 ANSI private-profile functions to read, write, list, count and delete sections
''' and keys in an INI file given by full path. Each read passes a space-filled buffer for the API
''' to fill, then keeps only as many characters as the API reports copying. List reads return names
''' separated by null characters.
''' </summary>
Public Class IniClass
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" _
    (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" _
    (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileSection Lib "kernel32" Alias "GetPrivateProfileSectionA" _
    (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileSection Lib "kernel32" Alias "WritePrivateProfileSectionA" _
    (ByVal lpApplicationName As String, ByVal lpAllKeyName As String, ByVal lpFileName As String) As Integer

    '讀取指定段落的鍵值
    Public Function GetIniSectionKey(ByVal sSection As String, ByVal sKey As String, ByVal sIniFileName As String) As String
        Dim lngRet As Integer
        ' Gives 255 characters of room, so the API cuts longer values to 254; a missing key yields
        ' the empty default, so lngRet is 0 and the result is empty.
        Dim strBuffer As String = New String(" "c, 255)
        Dim strValue As String
        lngRet = GetPrivateProfileString(sSection, sKey, "", strBuffer, Len(strBuffer), sIniFileName)
        strValue = Left(strBuffer, lngRet)
        strValue = strValue.Replace(vbNullChar, "")
        Return strValue
    End Function

    '寫入指定段落的鍵值
    Public Function SetIniSectionKey(ByVal sSection As String, ByVal sKey As String, ByVal sValue As String, ByVal sIniFileName As String) As Boolean
        Dim lngRet As Integer = WritePrivateProfileString(sSection, sKey, sValue, sIniFileName)
        ' The API returns nonzero on success, so False means the write failed.
        Return lngRet <> 0
    End Function

    '取得指定段落的鍵數
    Public Function GetIniSectionKeyCount(ByVal sSection As String, ByVal sIniFileName As String) As Integer
        Dim intCount, lngRet, intPos As Integer
        Dim strBuffer As String = New String(" "c, 1024)
        intCount = 0
        Dim strKeys As String
        ' With a null key name the API returns every key name in the section, each ending in a
        ' null, and lngRet excludes only the list's final null.
        lngRet = GetPrivateProfileString(sSection, vbNullString, "", strBuffer, 1024, sIniFileName)
        strKeys = Left(strBuffer, lngRet)
        intPos = InStr(strKeys, vbNullChar)
        ' Counts one name per null. For keys a and bb, strKeys is a, null, bb, null: nulls found
        ' at 2 and then 3 give a count of 2, and the empty remainder stops the loop. A position of
        ' 1 means an empty name and also stops it.
        Do While intPos > 1
            intCount = intCount + 1
            strKeys = Mid(strKeys, intPos + 1)
            intPos = InStr(strKeys, vbNullChar)
        Loop
        Return intCount
    End Function

    '取得指定段落的所有鍵
    Public Function GetIniSectionAllKey(ByVal sSection As String, ByVal sIniFileName As String) As String
        Dim lngRet As Integer
        Dim strBuffer As String = New String(" "c, 1024)
        Dim strKeys As String = ""
        ' Returns the raw null-separated list, which callers must split on vbNullChar themselves.
        lngRet = GetPrivateProfileString(sSection, vbNullString, "", strBuffer, 1024, sIniFileName)
        strKeys = Left(strBuffer, lngRet)
        Return strKeys
    End Function

    '寫入指定段落的所有鍵
    Public Sub SetIniSectionAllKey(ByVal sSection As String, ByVal sAllKey As String, ByVal sIniFileName As String)
        ' WritePrivateProfileSection expects key=value entries that each end in a null, so this
        ' terminates the last entry; the call replaces the section's existing keys.
        If Right(sAllKey, 1) <> vbNullChar Then
            sAllKey += vbNullChar
        End If
        WritePrivateProfileSection(sSection, sAllKey, sIniFileName)
    End Sub

    '取得段落數
    Public Function GetIniSectionCount(ByVal sIniFileName As String) As Integer
        Dim intCount, lngRet, intPos As Integer
        Dim strBuffer As String = New String(" "c, 1024)
        intCount = 0
        Dim strSections As String
        ' Null section and key names make the API list section names instead, in the same
        ' null-separated form counted in GetIniSectionKeyCount.
        lngRet = GetPrivateProfileString(vbNullString, vbNullString, "", strBuffer, 1024, sIniFileName)
        strSections = Left(strBuffer, lngRet)
        intPos = InStr(strSections, vbNullChar)
        Do While intPos > 1
            intCount = intCount + 1
            strSections = Mid(strSections, intPos + 1)
            intPos = InStr(strSections, vbNullChar)
        Loop
        Return intCount
    End Function

    '取得所有段落
    Public Function GetIniAllSection(ByVal sIniFileName As String) As String
        Dim lngRet As Integer
        Dim strBuffer As String = New String(" "c, 1024)
        Dim strSections As String
        lngRet = GetPrivateProfileString(vbNullString, vbNullString, "", strBuffer, 1024, sIniFileName)
        strSections = Left(strBuffer, lngRet)
        Return strSections
    End Function

    '刪除段落
    Public Sub DeleteSection(ByVal sSection As String, ByVal sIniFileName As String)
        ' A null key name removes the whole section together with all its keys.
        WritePrivateProfileString(sSection, vbNullString, vbNullString, sIniFileName)
    End Sub

    '刪除段落中的鍵
    Public Sub DeleteSectionKey(ByVal sSection As String, ByVal sKey As String, ByVal sIniFileName As String)
        ' A null value removes only this key.
        WritePrivateProfileString(sSection, sKey, vbNullString, sIniFileName)
    End Sub
End Class
