' Maps profile (INI) sections, keys and fixed values to their stored text, and wraps the ANSI
' kernel32 functions that read and write profile strings. A caller picks a string by using an
' enmINI member's ordinal as an index into strINI_KEYS, so the enum order and the array order must
' stay aligned. enmDataType and strINI_KEYTYPE_DATATYPES are paired the same way. Win32Wrap passes
' its arguments straight to GetPrivateProfileStringA and WritePrivateProfileStringA and returns
' their results unchanged. GetBoolStr turns a Boolean into the text stored for it through the
' KEYDATA_TRUE and KEYDATA_FALSE entries.
Option Strict On
Option Explicit On

Imports System.Text

Module modProfile
    Public sNull As String
    ''' <summary>
    ''' Each member's ordinal is the index of its text in strINI_KEYS; for example KEY_APP_DBVER is
    ''' 1 and selects "DBVER". Inserting or reordering members without changing the array shifts
    ''' every later key.
    ''' </summary>
    Public Enum enmINI
        SEC_APP
        KEY_APP_DBVER
        VAL_APP_DBVER_VB6
        VAL_APP_DBVER_VB2008
        VAL_APP_DBVER_VB2008_V2X
        KEY_APP_DBBACKUP_LASTDIR
        KEY_APP_LOADFROMMDB_LASTDIR
        KEY_APP_USE_GRABACK
        SEC_DBEDIT
        KEY_TBLJPNAMME
        KEY_TBLPOS
        KEY_COL
        KEY_COL_WIDTH_VB6
        KEY_FIELDNAME
        KEY_JPNAME
        KEY_IPOINTX
        KEY_FRTBLNAME
        KEY_FRCOLNAME
        KEY_FRCOLKEY
        KEY_FRCOLNAME_DATATYPE
        KEY_VISIBLE
        KEY_COL_WIDTH
        KEY_DATATYPE
        KEY_INPUTPLUS
        KEY_MAINKEY
        KEY_NULLPERMIT
        KEY_UNIQUE
        KEY_TEXTLENGTH
        KEYDATA_NOTHING
        KEYDATA_TRUE
        KEYDATA_FALSE
    End Enum
    Friend Class Win32Wrap
        ''' <summary>
        ''' The ANSI entry point copies up to lngBufSize - 1 characters into sReadBuf, which
        ''' VBByRefStr passes by reference. The caller must therefore pass a string that is already
        ''' at least lngBufSize long. The return value is the number of characters copied, not
        ''' counting the terminating null.
        ''' </summary>
        Declare Function GetPrivateProfileString_orig Lib "kernel32" Alias "GetPrivateProfileStringA" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal AppName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal KeyName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal keydefault As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VBByRefStr)> ByRef sReadBuf As String, ByVal lngBufSize As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal FileName As String) As Integer
        Declare Function WritePrivateProfileString_orig Lib "kernel32" Alias "WritePrivateProfileStringA" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal AppName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal KeyName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

        ''' <summary>
        ''' The text read lands in sReadBuf; cut it to the returned count to get the value.
        ''' </summary>
        Public Shared Function GetPrivateProfileString(ByVal AppName As String, ByVal KeyName As String, ByVal keydefault As String, ByRef sReadBuf As String, ByVal lngBufSize As Integer, ByVal FileName As String) As Integer
            Dim intFile As Integer = modProfile.Win32Wrap.GetPrivateProfileString_orig(AppName, (KeyName), (keydefault), sReadBuf, lngBufSize, FileName)
            GetPrivateProfileString = intFile
        End Function

        ''' <summary>
        ''' Returns the API result unchanged; zero means the write failed.
        ''' </summary>
        Public Shared Function WritePrivateProfileString(ByVal AppName As String, ByVal KeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
            Dim intFile As Integer = modProfile.Win32Wrap.WritePrivateProfileString_orig(AppName, (KeyName), (lpString), lpFileName)
            WritePrivateProfileString = intFile
        End Function
    End Class

    ''' <summary>
    ''' Ordinals index strINI_KEYTYPE_DATATYPES, so eInt_CURRENCY (1) is stored as "eI_Currency" and
    ''' NOTDEFINED (20) as "Nothing".
    ''' </summary>
    Public Enum enmDataType
        eInteger
        eInt_CURRENCY
        eInt_DAY
        eInt_MON
        eInt_YEAR
        eText
        eText_IMENG
        eSmallint
        eGuid
        eBit
        eByte
        eLongBinary
        eVarBinary
        eBinary
        eLongChar
        eChar
        eCurrency
        eReal
        eDouble
        eDatetime
        NOTDEFINED
    End Enum

    ''' <summary>
    ''' Round-trips the text through ASCII, so any character above 127 comes back as '?'.
    ''' </summary>
    Private Function ToAsciiStr(ByVal strUnicode As String) As String

        Dim buffUnicode() As Byte = System.Text.Encoding.ASCII.GetBytes(strUnicode)
        Dim buffAscii As String = System.Text.Encoding.ASCII.GetString(buffUnicode)

        Return buffAscii
    End Function
    Private Function ToUnicodeStr(ByVal strUnicode As String) As String

        Dim buffAscii() As Byte = System.Text.Encoding.Unicode.GetBytes(strUnicode)
        Dim buffUnicode As String = System.Text.Encoding.Unicode.GetString(buffAscii)

        Return buffUnicode
    End Function

    ''' <summary>
    ''' Parses the "True" or "False" entry with CBool and turns it back into text, so True yields
    ''' "True". Those entries must stay parseable as Booleans, or CBool throws.
    ''' </summary>
    Public Function GetBoolStr(ByVal blnValue As Boolean) As String
        Dim sGetBoolStr As Boolean
        If blnValue = True Then
            sGetBoolStr = CBool(strINI_KEYS(enmINI.KEYDATA_TRUE))
        Else
            sGetBoolStr = CBool(strINI_KEYS(enmINI.KEYDATA_FALSE))
        End If

        GetBoolStr = CStr(sGetBoolStr)
    End Function

    ''' <summary>
    ''' The order must match enmINI one for one (31 entries). The spaces and parentheses in "COL( "
    ''' and in the " )" entries are part of the key text, so trimming them would stop existing files
    ''' from matching.
    ''' </summary>
    Public strINI_KEYS() As String = { _
     "AppIni", _
     "DBVER", _
     "VB6", _
     "VB2008EXPRESS", _
     "VB2008EXPRESS_V2X", _
     "DBBackup_LastDirDone", _
     "LoadFromMdb_LastDirDone", _
     "UseGraduationBack", _
     "DbEdit", _
     "TableJPName", _
     "_POS", _
     "COL( ", _
     " )CellHeight", _
     " )FieldName", _
     " )JPName", _
     " )ipointx", _
     " )GaibuTableName", _
     " )GaibuTableColName", _
     " )GaibuTableColKey", _
     " )GaibuTableColeDataType", _
     " )Visible", _
     " )CellWidth", _
     " )eDataType", _
     " )InputPlus", _
     " )MainKey", _
     " )NullPermmit", _
     " )Unique", _
     " )CheckInputTextLength", _
     "Nothing", _
     "True", _
     "False" _
     }

    ''' <summary>
    ''' The order must match enmDataType (21 entries). The stored names are not always the enum
    ''' names; for example eInt_DAY is stored as "eI_Day".
    ''' </summary>
    Public strINI_KEYTYPE_DATATYPES() As String = {
        "eInteger", _
        "eI_Currency", _
        "eI_Day", _
        "eI_Month", _
        "eI_Year", _
        "eText", _
        "eText_ImeNg", _
        "eSmallint", _
        "eGuid", _
        "eBit", _
        "eByte", _
        "eLongBinary", _
        "eVarBinary", _
        "eBinary", _
        "eLongChar", _
        "eChar", _
        "eCurrency", _
        "eReal", _
        "eDouble", _
        "eDatetime", _
        "Nothing" _
    }
End Module
