Imports System.Runtime.InteropServices


Module RegEdit

    Public Const ERROR_SUCCESS = 0
    Public Const NO_ERROR = 0        '  Success

    Public Const ERROR_NONE = 0        '  Success
    ''' <summary>
    ''' These hex literals are negative Int32 values, which fit the Int32 hkey parameters below.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT = &H80000000  '// Registry entries subtree
    Public Const HKEY_CURRENT_USER = &H80000001  '// Current user's settings.
    Public Const HKEY_LOCAL_MACHINE = &H80000002  '// All settings for any user.
    Public Const HKEY_USERS = &H80000003  '// Name reference for the DEFAULT  user's profile.
    Public Const HKEY_PERFORMANCE_DATA = &H80000004  '// Performance data keys.
    Public Const HKEY_CURRENT_CONFIG = &H80000005  '// Name reference for the current hardware
    '// profile's registry settings.
    Public Const HKEY_DYN_DATA = &H80000006  '// Dynamic registry data.
    Public Const KEY_ALL_ACCESS = 63

    Public Const REG_DWORD = 4
    Public Const REG_OPTION_NON_VOLATILE = 0
    Public Const REG_SZ = 1
    Public Const REG_BINARY = 3
    Public Const REG_MULTI_SZ = 7

    ' These are the API calls needed to access the
    ' Window Registry.

    Public LenValue As Object

    Public Declare Function RegCloseKey Lib "Coredll" (ByVal hkey As Int32) As Int32

    Public Declare Function RegCreateKeyEx Lib "Coredll" Alias "RegCreateKeyExW" (ByVal hkey As Int32, ByVal lpSubKey As String, _
      ByVal Reserved As Int32, ByVal lpClass As String, ByVal dwOptions As Int32, ByVal samDesired As Int32, _
      ByVal lpSecurityAttributes As Int32, ByRef phkResult As Int32, ByVal lpdwDisposition As Int32) As Int32
    Public Declare Function RegDeleteKey Lib "Coredll" Alias "RegDeleteKeyW" (ByVal hkey As Int32, ByVal lpSubKey As String) As Int32
    Public Declare Function RegDeleteValue Lib "Coredll.dll" Alias "RegDeleteValueW" (ByVal hkey As Int32, ByVal lpValueName As String) As Int32

    Public Declare Function RegOpenKeyEx Lib "Coredll" Alias "RegOpenKeyExW" (ByVal hkey As Int32, ByVal lpSubKey As String, _
        ByVal ulOptions As Int32, ByVal samDesired As Int32, ByRef phkResult As Int32) As Int32

    ' API Call meant for internal use only.
    Private Declare Function RegQueryValueEx Lib "Coredll" Alias "RegQueryValueExW" (ByVal hKey As Int32, ByVal lpValueName As String, _
        ByVal lpReserved As Int32, ByRef lpType As Int32, ByRef lpData As Byte, ByRef lpcbData As Int32) As Int32

    ' API Calls for specific values.
    ' LONG
    Public Declare Function RegQueryValueExinteger Lib "Coredll" Alias "RegQueryValueExW" (ByVal hkey As Int32, ByVal lpValueName As String, _
        ByVal lpReserved As Int32, ByVal lpType As Int32, ByRef lpData As Int32, ByVal lpcbData As Int32) As Int32
    ' LONG
    Public Declare Function RegQueryValueExLong Lib "Coredll" Alias "RegQueryValueExW" (ByVal hkey As Int32, ByVal lpValueName As String, _
            ByVal lpReserved As Int32, ByRef lpType As Int32, ByRef lpData As Int32, ByRef lpcbData As Int32) As Int32

    Public Declare Function RegSetValueExLong Lib "Coredll" Alias "RegSetValueExW" (ByVal hkey As Int32, ByVal lpValueName As String, _
        ByVal Reserved As Int32, ByVal dwType As Int32, ByVal lpValue As Int32, ByVal cbData As Int32) As Int32

    ' STRING
    Public Declare Unicode Function RegQueryValueExString Lib "Coredll" Alias "RegQueryValueExW" (ByVal hkey As Int32, ByVal lpValueName As String, _
        ByVal lpReserved As Int32, ByRef lpType As Int32, ByVal lpData As String, ByRef lpcbData As Int32) As Int32
    ''' <summary>
    ''' lpValue is ByRef, so the API gets a pointer to the Int32 rather than its value.
    ''' </summary>
    Public Declare Function RegSetValueExinteger Lib "Coredll" Alias "RegSetValueExW" (ByVal hkey As Int32, ByVal lpValueName As String, _
        ByVal Reserved As Int32, ByVal dwType As Int32, ByRef lpValue As Int32, ByVal cbData As Int32) As Int32
    Public Declare Function RegSetValueExString Lib "Coredll" Alias "RegSetValueExW" (ByVal hkey As Int32, ByVal lpValueName As String, _
         ByVal Reserved As Int32, ByVal dwType As Int32, ByVal lpValue As String, ByVal cbData As Int32) As Int32

    Public Declare Function RegEnumKeyEx Lib "Coredll" Alias "RegEnumKeyExW" (ByVal hkey As Int32, ByVal dwIndex As Int32, _
        ByVal lpName As String, ByVal lpcbName As Int32, ByVal lpReserved As Int32, ByVal lpClass As String, ByVal lpcbClass As Int32, _
        ByVal lpftLastWriteTime As Int32) As Int32
    Public Declare Function RegEnumValue Lib "Coredll" Alias "RegEnumValueW" (ByVal hkey As Int32, ByVal dwIndex As Int32, _
        ByVal lpValueName As String, ByVal lpcbValueName As Int32, ByVal lpReserved As Int32, ByVal lpType As Int32, ByVal lpData As Int32, _
        ByVal lpcbData As Int32) As Int32

    Public bIndex
    Public fpx
    Public lbx
    Public rIndex


    ' Functions to interact with the API calls  
    Public Function CreateNewKey(ByVal lSection As Int32, ByRef sNewKeyName As String) As Object
        Dim lRetVal As Int32
        Dim hKey As Int32
        ' lRetVal is still 0 here and goes in by value as lpdwDisposition, so no disposition is
        ' requested.
        lRetVal = RegCreateKeyEx(lSection, sNewKeyName, 0, vbNullString, REG_OPTION_NON_VOLATILE, KEY_ALL_ACCESS, 0, hKey, lRetVal)
        ' The handle is closed before the caller gets it. SetRegValue uses this call only to make
        ' sure the key exists, then opens it again.
        CreateNewKey = hKey
        RegCloseKey(hKey)
    End Function

    Public Sub SetRegValue(ByVal lSection As Int32, ByVal sKeyname As String, ByVal sValueName As String, ByVal vValueSetting As Object, ByVal lValue As Int32, ByVal lValueType As Int32)
        Dim lRetVal As Int32
        Dim hKey As Int32

        lRetVal = CreateNewKey(lSection, sKeyname)
        ' The key is opened with KEY_ALL_ACCESS after creation, so one path serves both new and
        ' existing keys.
        lRetVal = RegOpenKeyEx(lSection, sKeyname, 0, KEY_ALL_ACCESS, hKey)
        lRetVal = SetValueEx(hKey, sValueName, lValueType, vValueSetting, lValue)
        lRetVal = RegCloseKey(hKey)
    End Sub

    Public Function GetRegValue(ByVal lSection As Int32, ByVal sKeyname As String, ByVal sValueName As String) As Int32
        Dim lRetVal As Int32
        Dim hKey As Int32
        Dim vValue As String

        lRetVal = RegOpenKeyEx(lSection, sKeyname, 0, KEY_ALL_ACCESS, hKey)
        lRetVal = QueryValueEx(hKey, sValueName, vValue)
        ' CInt needs numeric text. For a type QueryValueEx does not handle, vValue stays Nothing
        ' and the result is 0.
        GetRegValue = CInt(vValue)
        RegCloseKey(hKey)
    End Function

    Public Function GetRegKeyX(ByVal hkey As Int32, ByVal nkey As String, ByVal subkey As String)
        Dim Buff(0 To 255) As Byte
        Dim dwDataType As Int32
        Dim lpPhkResult As Int32
        Dim dwBufSize As Int32
        Dim res As Int32
        dwBufSize = 256
        res = RegOpenKeyEx(hkey, nkey, 0, 0, lpPhkResult)
        ' Passing Buff(0) ByRef hands over the start of the 256-byte buffer. dwBufSize goes in as
        ' the buffer size in bytes and comes back as the bytes written.
        res = RegQueryValueEx(lpPhkResult, subkey, 0, dwDataType, Buff(0), dwBufSize)

        Dim i As Int32
        Dim itm As String
        itm = ""

        ' Decodes UTF-16LE: the low byte is at i*2 and the high byte at i*2+1, so 41 00 gives "A".
        ' It stops at the first 00 00 character.
        For i = 0 To UBound(Buff) \ 2
            If Buff(i * 2 + 1) = 0 And Buff(i * 2) = 0 Then Exit For
            itm = itm & ChrW(Buff(i * 2 + 1) * 256 + Buff(i * 2))
        Next i
        GetRegKeyX = itm
        res = RegCloseKey(lpPhkResult)
    End Function

    Public Function QueryValueEx(ByVal lhKey As Int32, ByVal szValueName As String, ByRef vValue As String) As Int32
        On Error Resume Next

        Dim cch As Int32
        Dim lrc As Int32
        Dim lType As Int32
        Dim lValue As Int32
        Dim sValue As String

        ' Determine the size and type of data to be read
        lrc = RegQueryValueEx(lhKey, szValueName, 0&, lType, 0, cch)

        Select Case lType
            Case REG_DWORD
                lrc = RegQueryValueExLong(lhKey, szValueName, 0&, _
                    lType, lValue, cch)

                If lrc = ERROR_SUCCESS Then
                    vValue = CStr(lValue)
                End If
            Case REG_SZ
                sValue = Space(cch \ 2)
                lrc = RegQueryValueExString(lhKey, szValueName, 0&, _
                    lType, sValue, cch)

                If lrc = ERROR_SUCCESS Then
                    ' cch counts bytes with the terminator; the length kept is cch \ 2 - 1
                    ' characters, also stored in the module-wide LenValue.
                    vValue = Mid(sValue, 1, cch \ 2 - 1)
                    LenValue = cch \ 2 - 1
                Else
                    vValue = CStr(0)
                End If

            Case Else
                ' Other types return -1 and leave vValue unchanged.
                lrc = -1
        End Select

        QueryValueEx = lrc

    End Function


    Public Function SetValueEx(ByVal hkey As Int32, ByVal sValueName As String, ByVal lType As Int32, ByVal vValue As String, ByVal lxValue As Int32) As Int32
        Dim lValue As Int32
        Dim sValue As String
        Dim lret As Int32

        ' For any other type lret stays 0, equal to ERROR_SUCCESS, although nothing is written.
        Select Case lType
            Case REG_SZ
                ' The size is in bytes and includes the appended terminator: "abc" becomes 4
                ' characters, which is 8 bytes.
                sValue = vValue & Chr(0)
                lret = RegSetValueExString(hkey, sValueName, 0&, lType, sValue, Len(sValue) * 2)
            Case REG_DWORD

                ' The text in vValue is converted to Int32 and passed by reference with a size of
                ' 4 bytes.
                lValue = vValue
                lret = RegSetValueExinteger(hkey, sValueName, 0&, lType, lValue, 4)
            Case REG_BINARY
                sValue = vValue
                ' For REG_BINARY the byte count comes from lxValue, not from the string length.
                lret = RegSetValueExString(hkey, sValueName, 0&, lType, sValue, lxValue)
            ' Unlike REG_SZ, no null is appended here, so vValue has to carry its separating and
            ' closing nulls itself.
            Case REG_MULTI_SZ
                sValue = vValue
                lret = RegSetValueExString(hkey, sValueName, 0&, lType, sValue, Len(sValue) * 2)
        End Select

        Return lret
    End Function
End Module
