Option Strict On
Option Explicit On

Imports Microsoft.Win32.Registry

''' <summary>
''' Each function here picks a registry root from HKEYS and traps errors with On Error. RegRead
''' reports failure as Nothing and the other three as False, so none of them raises to its caller.
''' </summary>
Module modRegRead

    ''' <summary>
    ''' The values are the Win32 predefined root-key handles, but they serve only as Select Case
    ''' labels and are never passed to the API. Any value that is not listed falls to CurrentUser.
    ''' </summary>
    Public Enum HKEYS
        [HKEY_CURRENT_USER] = &H80000001
        HKEY_CLASSES_ROOT = &H80000000
        HKEY_LOCAL_MACHINE = &H80000002
        [HKEY_USERS] = &H80000003
        [HKEY_PERFORMANCE_DATA] = &H80000004
    End Enum

    ''' <summary>
    ''' A missing key makes OpenSubKey return Nothing, the GetValue call on it raises, and control
    ''' jumps to sError with no result set, so the caller gets Nothing.
    ''' </summary>
    Function RegRead(ByVal sKey As String, ByVal sValueName As String, ByVal Optional lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As String
        On Error GoTo sError

        Select Case lOptionalHKey
            Case HKEYS.HKEY_CLASSES_ROOT
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot
                ' Without a second argument, OpenSubKey opens the key read-only, which is enough
                ' for GetValue.
                oRegKey = oRegKey.OpenSubKey(sKey)
                Dim oRes As Object = oRegKey.GetValue(sValueName)
                ' A missing value makes GetValue return Nothing, which converts to Nothing. A
                ' DWORD 5 converts to "5". A multi-string array cannot convert, so it raises and
                ' ends at sError.
                RegRead = CType(oRes, String)
                oRegKey.Close()

            Case HKEYS.HKEY_LOCAL_MACHINE
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
                oRegKey = oRegKey.OpenSubKey(sKey)
                Dim oRes As Object = oRegKey.GetValue(sValueName)
                RegRead = CType(oRes, String)
                oRegKey.Close()

            Case HKEYS.HKEY_USERS
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.Users
                oRegKey = oRegKey.OpenSubKey(sKey)
                Dim oRes As Object = oRegKey.GetValue(sValueName)
                RegRead = CType(oRes, String)
                oRegKey.Close()

            Case HKEYS.HKEY_PERFORMANCE_DATA
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.PerformanceData
                oRegKey = oRegKey.OpenSubKey(sKey)
                Dim oRes As Object = oRegKey.GetValue(sValueName)
                RegRead = CType(oRes, String)
                oRegKey.Close()

            Case Else
                'CurrentUser
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
                oRegKey = oRegKey.OpenSubKey(sKey)
                Dim oRes As Object = oRegKey.GetValue(sValueName)
                RegRead = CType(oRes, String)
                oRegKey.Close()
        End Select

        ' This keeps a successful read from reaching sError. The label sets nothing, so the error
        ' path returns Nothing.
        Exit Function
sError:
    End Function

    'writes a value. Use this to create a key (Section) and a value. 
    'See the RegCreate function to just create a Section
    Function RegWrite(ByVal sKey As String, ByVal sValueName As String, ByVal sValue As String, Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As Boolean
        ' If sValue is Nothing, the Trim call below raises and the function returns False through
        ' sError.
        On Error GoTo sError

        'If an empty value is specified, use RegDelete to remove that value
        If sValue.Trim.Length > 0 Then
            'create the section first
            RegCreate(sKey, lOptionalHKey)

            Select Case lOptionalHKey
                Case HKEYS.HKEY_CLASSES_ROOT
                    Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot
                    ' The True argument opens the key writable. Without it, SetValue raises.
                    oRegKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(sKey, True)
                    ' A String value is stored as REG_SZ, replacing any earlier value of any type
                    ' under the same name.
                    oRegKey.SetValue(sValueName, sValue)
                    oRegKey.Close()

                Case HKEYS.HKEY_LOCAL_MACHINE
                    Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
                    oRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sKey, True)
                    oRegKey.SetValue(sValueName, sValue)
                    oRegKey.Close()

                Case HKEYS.HKEY_USERS
                    Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.Users
                    oRegKey = Microsoft.Win32.Registry.Users.OpenSubKey(sKey, True)
                    oRegKey.SetValue(sValueName, sValue)
                    oRegKey.Close()

                Case HKEYS.HKEY_PERFORMANCE_DATA
                    Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.PerformanceData
                    oRegKey = Microsoft.Win32.Registry.PerformanceData.OpenSubKey(sKey, True)
                    oRegKey.SetValue(sValueName, sValue)
                    oRegKey.Close()

                Case Else
                    'CurrentUser
                    Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
                    oRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey, True)
                    oRegKey.SetValue(sValueName, sValue)
                    oRegKey.Close()
            End Select

            RegWrite = True
            ' This exit is required, because without it a successful write would fall through to
            ' Return False.
            Exit Function
        Else
            'Delete the value instead
            If RegDelete(sKey, sValueName, lOptionalHKey) Then
                RegWrite = True
                Exit Function
            End If
        End If

        ' Only a failed delete reaches this line. Errors jump straight to sError, which also
        ' returns False.
        Return False

sError:
        Return False
    End Function

    ''' <summary>
    ''' CreateSubKey opens an existing key or creates each missing level of the path, so repeated
    ''' calls with the same path succeed.
    ''' </summary>
    Function RegCreate(ByVal sKey As String, ByVal Optional lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As Boolean
        On Error GoTo sError

        Select Case lOptionalHKey
            Case HKEYS.HKEY_CLASSES_ROOT
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot
                oRegKey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(sKey)
                oRegKey.Close()

            Case HKEYS.HKEY_LOCAL_MACHINE
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
                oRegKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(sKey)
                oRegKey.Close()

            Case HKEYS.HKEY_USERS
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.Users
                oRegKey = Microsoft.Win32.Registry.Users.CreateSubKey(sKey)
                oRegKey.Close()

            Case HKEYS.HKEY_PERFORMANCE_DATA
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.PerformanceData
                oRegKey = Microsoft.Win32.Registry.PerformanceData.CreateSubKey(sKey)
                oRegKey.Close()

            Case Else
                'CurrentUser
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
                ' For example, "Software\Beep\norleTro" creates Beep and then norleTro under
                ' CurrentUser if they are absent. The handle is closed right away, because only
                ' the key's existence matters.
                oRegKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sKey)
                oRegKey.Close()
        End Select

        Return True

sError:
        Return False
    End Function

    ''' <summary>
    ''' Removes the named value and never the key itself.
    ''' </summary>
    Function RegDelete(ByVal sKey As String, ByVal sValueName As String, ByVal Optional lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As Boolean
        On Error GoTo sError

        Select Case lOptionalHKey
            Case HKEYS.HKEY_CLASSES_ROOT
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot
                ' A missing key returns Nothing here, and the DeleteValue call on it raises, so
                ' the result is False.
                oRegKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(sKey, True)
                ' With False as the second argument, a value that is already missing is not an
                ' error, so deleting it twice still returns True.
                oRegKey.DeleteValue(sValueName, False)
                oRegKey.Close()

            Case HKEYS.HKEY_LOCAL_MACHINE
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
                oRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sKey, True)
                oRegKey.DeleteValue(sValueName, False)
                oRegKey.Close()

            Case HKEYS.HKEY_USERS
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.Users
                oRegKey = Microsoft.Win32.Registry.Users.OpenSubKey(sKey, True)
                oRegKey.DeleteValue(sValueName, False)
                oRegKey.Close()

            Case HKEYS.HKEY_PERFORMANCE_DATA
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.PerformanceData
                oRegKey = Microsoft.Win32.Registry.PerformanceData.OpenSubKey(sKey, True)
                oRegKey.DeleteValue(sValueName, False)
                oRegKey.Close()

            Case Else
                'CurrentUser
                Dim oRegKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
                oRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey, True)
                oRegKey.DeleteValue(sValueName, False)
                oRegKey.Close()
        End Select

        ' True means the value is gone, whether or not it existed before.
        Return True

sError:
        Return False
    End Function
End Module
