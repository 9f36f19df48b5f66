''' <summary>
''' Reads and writes program settings in one INI file beside the executable, through the Windows
''' ANSI private-profile functions in kernel32. Each public routine rebuilds the file path from
''' Application.StartupPath and FName on every call and holds no state, so calls can come in any
''' order. String readers hand the API a preallocated buffer and then cut it back to the returned
''' text. Numeric readers take the API's integer or parsed text and swap in the caller's default
''' when the value lies outside Min and Max. Whole sections can also be listed, read and rewritten
''' as null-separated text.
''' </summary>
Module Options
    ''' <summary>
    ''' This is only a bare file name, and every routine joins it to Application.StartupPath, so all
    ''' settings land in this one file in the executable's folder.
    ''' </summary>
    Public Const FName As String = "cursorlock.ini"

    ''' <summary>
    ''' All six declarations bind the ANSI entry points, and a ByVal String argument is marshalled
    ''' so the API's writes come back into the .NET string, which is why each reader fills a buffer
    ''' before the call.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileSectionNames Lib "kernel32.dll" Alias "GetPrivateProfileSectionNamesA" (ByVal lpszReturnBuffer As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileSection Lib "kernel32" Alias "GetPrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileSection Lib "kernel32" Alias "WritePrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Public Function GetIniSections() As String()
        Dim buf As String
        Dim bufLen As Integer
        Dim retval As Short
        ' The buffer is filled with null characters and sized 32767, the largest count that the
        ' Short retval can hold.
        buf = New String(Chr(0), 32767)
        bufLen = Len(buf)
        retval = GetPrivateProfileSectionNames(buf, bufLen, Application.StartupPath + "\" + FName)
        ' retval counts the characters copied without the final terminator: for sections a and b
        ' the buffer holds a, null, b, null, null and retval is 4, so Left keeps a, null, b, null.
        buf = Left$(buf, retval)

        GetIniSections = Split(buf, Chr(0))
        ' Splitting that text gives "a", "b" and a trailing empty entry, which the ReDim drops.
        ' When the call returns 0, Split yields one empty entry and the ReDim leaves an empty
        ' array.
        ReDim Preserve GetIniSections(UBound(GetIniSections) - 1)
    End Function
    <System.Diagnostics.DebuggerStepThrough()> Public Function ReadCfg(ByRef strSection As String, ByRef strKey As String, Optional ByRef DefaultVal As String = "") As String
        Dim nSize As Integer = 255
        Dim strTemp As String
        ' The API writes the value plus a null terminator into this 255-space buffer, so at most
        ' 254 characters come back and padding spaces remain after the null.
        strTemp = Space(nSize)

        GetPrivateProfileString(strSection, strKey, DefaultVal, strTemp, nSize, Application.StartupPath + "\" + FName)
        ' Trim drops the unused padding after the terminator and Replace then removes the null
        ' itself, so a stored "abc" comes back as "abc"; an empty result falls back to DefaultVal.
        strTemp = Trim(strTemp)
        strTemp = Replace(strTemp, Chr(0), "")
        If Len(strTemp) = 0 Then strTemp = DefaultVal
        ReadCfg = strTemp
    End Function


    <System.Diagnostics.DebuggerStepThrough()> Public Function ReadCfgFloat(ByRef strSection As String, ByRef strKey As String, Optional ByRef DefaultVal As Double = 0, Optional ByRef Min As Double = 0, Optional ByRef Max As Double = 0) As Double
        Dim nSize As Integer = 255
        Dim strTemp As String
        Dim fTemp As Double

        strTemp = Space(nSize)

        ' Str writes the default with "." whatever the culture, so Val below reads it back whole.
        GetPrivateProfileString(strSection, strKey, Str(DefaultVal), strTemp, nSize, Application.StartupPath + "\" + FName)
        strTemp = Trim(strTemp)
        strTemp = Replace(strTemp, Chr(0), "")
        ' Val reads only the leading number, with "." as separator, so "2.5x" gives 2.5 and
        ' non-numeric text gives 0, which then goes through the range checks like any stored
        ' value.
        fTemp = Val(strTemp)
        ' Both bounds default to 0, so a caller that omits Max gets DefaultVal for every positive
        ' value. With Min 1 and Max 10, a stored 12 returns DefaultVal, and DefaultVal itself is
        ' not range-checked.
        If fTemp < Min And Not IsNothing(Min) Then
            fTemp = DefaultVal
        End If

        If fTemp > Max And Not IsNothing(Max) Then
            fTemp = DefaultVal
        End If

        ReadCfgFloat = fTemp
    End Function
    <System.Diagnostics.DebuggerStepThrough()> Public Function ReadCfgInt(ByVal strSection As String, ByVal strKey As String, Optional ByRef DefaultVal As Short = 0, Optional ByRef Min As Short = 0, Optional ByRef Max As Short = 0) As Short
        Dim lRet As Integer
        If (Len(DefaultVal) = 0) Then
            DefaultVal = 5
        End If

        ' GetPrivateProfileInt parses the stored text as a whole number and returns DefaultVal
        ' when the key is missing; the same Min and Max rules as ReadCfgFloat then apply.
        lRet = GetPrivateProfileInt(strSection, strKey, DefaultVal, Application.StartupPath + "\" + FName)

        'need some checks else it will stay hidden
        If lRet < Min And Not IsNothing(Min) Then
            lRet = DefaultVal
        End If

        If lRet > Max And Not IsNothing(Max) Then
            lRet = DefaultVal
        End If

        ReadCfgInt = lRet
    End Function
    <System.Diagnostics.DebuggerStepThrough()> Public Function ReadCfgLng(ByVal strSection As String, ByVal strKey As String, Optional ByRef DefaultVal As Integer = 0, Optional ByRef Min As Integer = 0, Optional ByRef Max As Integer = 0) As Integer
        Dim lRet As Integer
        If (Len(DefaultVal) = 0) Then
            DefaultVal = 1
        End If

        lRet = GetPrivateProfileInt(strSection, strKey, DefaultVal, Application.StartupPath + "\" + FName)

        'need some checks else it will stay hidden
        If lRet < Min And Not IsNothing(Min) Then
            lRet = DefaultVal
        End If

        If lRet > Max And Not IsNothing(Max) Then
            lRet = DefaultVal
        End If

        ReadCfgLng = lRet
    End Function
    <System.Diagnostics.DebuggerStepThrough()> Public Function ReadCfgDbl(ByVal strSection As String, ByVal strKey As String, Optional ByRef DefaultVal As Double = 0, Optional ByRef Min As Double = 0, Optional ByRef Max As Double = 0) As Double
        Dim lRet As Double

        If (Len(DefaultVal) = 0) Then
            DefaultVal = 1
        End If

        lRet = GetPrivateProfileInt(strSection, strKey, DefaultVal, Application.StartupPath + "\" + FName)

        'need some checks else it will stay hidden
        If lRet < Min And Not IsNothing(Min) Then
            lRet = DefaultVal
        End If

        If lRet > Max And Not IsNothing(Max) Then
            lRet = DefaultVal
        End If

        ReadCfgDbl = lRet
    End Function
    ''' <summary>
    ''' A missing key, or a value outside 0 to 255, reads as 255.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Public Function ReadCfgByte(ByRef strSection As String, ByRef strKey As String) As Byte
        Dim lRet As Integer
        Dim DefaultVal As Integer = 255

        lRet = GetPrivateProfileInt(strSection, strKey, DefaultVal, Application.StartupPath + "\" + FName)
        ' Because the fallback is 255, a stored 255 can't be told apart from a missing or
        ' out-of-range value.
        If lRet < 0 Or lRet > 255 Then lRet = DefaultVal
        ReadCfgByte = lRet
    End Function
    <System.Diagnostics.DebuggerStepThrough()> Public Function ReadCfgBool(ByRef strSection As String, ByRef strKey As String, Optional ByRef DefaultVal As Boolean = 0) As Boolean
        Dim lRet As Boolean
        ' VB converts True to -1, so negating it sends 1 for True and 0 for False as the integer
        ' default. Any non-zero stored number then reads as True, so 2 gives True and 0 gives
        ' False.
        lRet = GetPrivateProfileInt(strSection, strKey, -DefaultVal, Application.StartupPath + "\" + FName)
        ReadCfgBool = lRet
    End Function
    <System.Diagnostics.DebuggerStepThrough()> Public Sub WriteCfg(ByRef strSection As String, ByRef strKey As String, ByRef strValue As String)
        ' The API's return value is discarded, so callers get no sign of whether the write took
        ' effect.
        WritePrivateProfileString(strSection, strKey, strValue, Application.StartupPath + "\" + FName)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> Public Function ReadCfgSection(ByVal strSection As String) As String
        Dim strTemp As String
        strTemp = Space(32767)

        GetPrivateProfileSection(strSection, strTemp, 32767, Application.StartupPath + "\" + FName)
        ' The section comes back as key=value entries separated by nulls and ending in two nulls.
        ' Trim removes only the padding spaces, so callers must split on Chr(0) and expect empty
        ' trailing entries.
        strTemp = Trim(strTemp)
        ReadCfgSection = strTemp
    End Function
	<System.Diagnostics.DebuggerStepThrough()> Public Sub WriteCfgSection(ByVal strSection As String, ByVal strValue As String)
        ' strValue must use the same null-separated key=value form that ReadCfgSection returns,
        ' and the call replaces the section's existing entries with it.
        WritePrivateProfileSection(strSection, strValue, Application.StartupPath + "\" + FName)
    End Sub
End Module
