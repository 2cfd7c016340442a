' Wraps Microsoft.Win32 registry access in string-based helpers that read, write, create and
' delete values under a chosen root, which defaults to HKEY_CURRENT_USER. Each function uses On
' Error GoTo to a label at its end, so failures show up as a Nothing string or a False result
' instead of an exception. RegWrite depends on the others: it calls RegCreate so the key path
' exists before opening it for writing, and it routes a blank value to RegDelete.
Option Strict On     ' Make sure all typecasting is noted
Option Explicit On   ' Declaration of all variables is required

Imports Microsoft.Win32

Module modRegRead

    'Enum for hkey-constants! Needs not to be called - it's only for compatebility!
    Enum HKEYS
        ''' <summary>
        ''' The numbers match the Win32 predefined key handles, but the functions here only compare
        ''' enum members. Any value not listed in a Select, including HKEY_CURRENT_USER, falls to
        ''' the current-user branch.
        ''' </summary>
        HKEY_CURRENT_USER = &H80000001
        HKEY_CLASSES_ROOT = &H80000000
        HKEY_LOCAL_MACHINE = &H80000002
        HKEY_USERS = &H80000003
        HKEY_PERFORMANCE_DATA = &H80000004
    End Enum

    ''' <summary>
    ''' Returns the value converted with CStr, so a DWORD comes back as decimal text. A missing
    ''' value gives Nothing from GetValue. A missing key makes OpenSubKey return Nothing, so
    ''' GetValue raises and the error path also leaves Nothing.
    ''' </summary>
    Function RegRead(ByVal sKey As String, _
    ByVal sValueName As String, _
    Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As String
        On Error GoTo L0

        ' The Select chooses the root hive; all five branches run the same open, read and close
        ' steps.
        Select Case lOptionalHKey
            Case HKEYS.HKEY_CLASSES_ROOT
                Dim regKey As RegistryKey = Registry.ClassesRoot
                ' Opened read-only; this replaces the root reference held in regKey, so only the
                ' subkey is closed.
                regKey = regKey.OpenSubKey(sKey)
                Dim o As Object = regKey.GetValue(sValueName)
                RegRead = CStr(o)
                regKey.Close()
            Case HKEYS.HKEY_LOCAL_MACHINE
                Dim regKey As RegistryKey = Registry.LocalMachine
                regKey = regKey.OpenSubKey(sKey)
                Dim o As Object = regKey.GetValue(sValueName)
                RegRead = CStr(o)
                regKey.Close()
            Case HKEYS.HKEY_USERS
                Dim regKey As RegistryKey = Registry.Users
                regKey = regKey.OpenSubKey(sKey)
                Dim o As Object = regKey.GetValue(sValueName)
                RegRead = CStr(o)
                regKey.Close()
            Case HKEYS.HKEY_PERFORMANCE_DATA
                Dim regKey As RegistryKey = Registry.PerformanceData
                regKey = regKey.OpenSubKey(sKey)
                Dim o As Object = regKey.GetValue(sValueName)
                RegRead = CStr(o)
                regKey.Close()
            Case Else
                Dim regKey As RegistryKey = Registry.CurrentUser
                regKey = regKey.OpenSubKey(sKey)
                Dim o As Object = regKey.GetValue(sValueName)
                RegRead = CStr(o)
                regKey.Close()
        End Select
        Exit Function

L0:
    End Function

    ''' <summary>
    ''' Returns True only after the value is stored as a string, or after a blank value's deletion
    ''' succeeds; any raised error leaves the default False.
    ''' </summary>
    Function RegWrite(ByVal sKey As String, _
    ByVal sValueName As String, _
    ByVal sValue As String, _
    Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As Boolean
        On Error GoTo L0
        ' Whitespace-only input counts as blank, so "  " deletes the value rather than writing
        ' spaces.
        If sValue.Trim.Length > 0 Then

            ' The result is ignored. If creation fails, OpenSubKey below returns Nothing, SetValue
            ' raises, and RegWrite returns False.
            RegCreate(sKey, lOptionalHKey)

            Select Case lOptionalHKey
                Case HKEYS.HKEY_CLASSES_ROOT
                    Dim regKey As RegistryKey = Registry.ClassesRoot
                    ' The True argument requests write access, which SetValue needs.
                    regKey = Registry.ClassesRoot.OpenSubKey(sKey, True)
                    regKey.SetValue(sValueName, sValue)
                    regKey.Close()
                Case HKEYS.HKEY_LOCAL_MACHINE
                    Dim regKey As RegistryKey = Registry.LocalMachine
                    regKey = Registry.LocalMachine.OpenSubKey(sKey, True)
                    regKey.SetValue(sValueName, sValue)
                    regKey.Close()
                Case HKEYS.HKEY_USERS
                    Dim regKey As RegistryKey = Registry.Users
                    regKey = Registry.Users.OpenSubKey(sKey, True)
                    regKey.SetValue(sValueName, sValue)
                    regKey.Close()
                Case HKEYS.HKEY_PERFORMANCE_DATA
                    Dim regKey As RegistryKey = Registry.PerformanceData
                    regKey = Registry.PerformanceData.OpenSubKey(sKey, True)
                    regKey.SetValue(sValueName, sValue)
                    regKey.Close()
                Case Else
                    Dim regKey As RegistryKey = Registry.CurrentUser
                    regKey = Registry.CurrentUser.OpenSubKey(sKey, True)
                    regKey.SetValue(sValueName, sValue)
                    regKey.Close()
            End Select
            RegWrite = True
        Else
            ' Deleting from a key that does not exist raises, so RegWrite then returns False.
            If RegDelete(sKey, sValueName, lOptionalHKey) Then
                RegWrite = True
            End If
        End If

' Reached both by normal fall-through and on error; the function keeps whatever RegWrite was last
' assigned.
L0:
    End Function


    ''' <summary>
    ''' CreateSubKey makes every missing key along a path such as A\B\C and simply opens the key if
    ''' it already exists, so repeated calls are harmless. Returns True on success and False when an
    ''' error is raised.
    ''' </summary>
    Function RegCreate(ByVal sKey As String, _
    Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As Boolean
        On Error GoTo L0
        Select Case lOptionalHKey
            Case HKEYS.HKEY_CLASSES_ROOT
                Dim regKey As RegistryKey = Registry.ClassesRoot
                regKey = Registry.ClassesRoot.CreateSubKey(sKey)
                regKey.Close()
            Case HKEYS.HKEY_LOCAL_MACHINE
                Dim regKey As RegistryKey = Registry.LocalMachine
                regKey = Registry.LocalMachine.CreateSubKey(sKey)
                regKey.Close()
            Case HKEYS.HKEY_USERS
                Dim regKey As RegistryKey = Registry.Users
                regKey = Registry.Users.CreateSubKey(sKey)
                regKey.Close()
            Case HKEYS.HKEY_PERFORMANCE_DATA
                Dim regKey As RegistryKey = Registry.PerformanceData
                regKey = Registry.PerformanceData.CreateSubKey(sKey)
                regKey.Close()
            Case Else
                Dim regKey As RegistryKey = Registry.CurrentUser
                regKey = Registry.CurrentUser.CreateSubKey(sKey)
                regKey.Close()
        End Select
        RegCreate = True
        Exit Function

L0:
    End Function


    ''' <summary>
    ''' Removes only the value, never the key. A missing key raises, so the result is False; a
    ''' missing value is no error.
    ''' </summary>
    Function RegDelete(ByVal sKey As String, _
    ByVal sValueName As String, _
    Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As Boolean
        On Error GoTo L0
        Select Case lOptionalHKey
            Case HKEYS.HKEY_CLASSES_ROOT
                Dim regKey As RegistryKey = Registry.ClassesRoot
                ' Writable access is needed for DeleteValue.
                regKey = Registry.ClassesRoot.OpenSubKey(sKey, True)
                regKey.DeleteValue(sValueName, False)
                regKey.Close()
            Case HKEYS.HKEY_LOCAL_MACHINE
                Dim regKey As RegistryKey = Registry.LocalMachine
                regKey = Registry.LocalMachine.OpenSubKey(sKey, True)
                regKey.DeleteValue(sValueName, False)
                regKey.Close()
            Case HKEYS.HKEY_USERS
                Dim regKey As RegistryKey = Registry.Users
                regKey = Registry.Users.OpenSubKey(sKey, True)
                regKey.DeleteValue(sValueName, False)
                regKey.Close()
            Case HKEYS.HKEY_PERFORMANCE_DATA
                Dim regKey As RegistryKey = Registry.PerformanceData
                regKey = Registry.PerformanceData.OpenSubKey(sKey, True)
                regKey.DeleteValue(sValueName, False)
                regKey.Close()
            Case Else
                Dim regKey As RegistryKey = Registry.CurrentUser
                regKey = Registry.CurrentUser.OpenSubKey(sKey, True)
                regKey.DeleteValue(sValueName, False)
                regKey.Close()
        End Select
        ' True means the key opened and the value is now absent, whether or not it existed before.
        RegDelete = True
        Exit Function

L0:
    End Function

End Module
