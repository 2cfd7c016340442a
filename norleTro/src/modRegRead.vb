' Wraps the Microsoft.Win32 Registry class to read, write, create and delete string values under
' one of five root hives, with HKEY_CURRENT_USER as the default. Each function maps its HKEYS
' argument to a Registry root in a Select Case, opens the subkey, acts on it and closes it. Errors
' go through On Error GoTo to a label at the end, so a failure returns the default: Nothing from
' RegRead and False from the Boolean functions. RegWrite calls RegCreate before writing and hands
' blank values to RegDelete.
Imports Microsoft.Win32

Module modRegRead
    ''' <summary>
    ''' Only the member matters: each function maps it to a Registry root in a Select Case, and the
    ''' numeric values are never passed on.
    ''' </summary>
    Public Enum HKEYS
        HKEY_CLASSES_ROOT = &H80000000
        HKEY_CURRENT_USER = &H80000001
        HKEY_LOCAL_MACHINE = &H80000002
        HKEY_USERS = &H80000003
        HKEY_PERFORMANCE_DATA = &H80000004
    End Enum

    ''' <summary>
    ''' The subkey is opened read-only. If it is missing, OpenSubKey returns Nothing, the GetValue
    ''' call raises, and the handler makes the function return Nothing.
    ''' </summary>
    Function RegRead(ByVal sKey As String, ByVal sValueName As String, Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As String

        On Error GoTo ErrorHandler
        ' Case Else covers HKEY_CURRENT_USER and any HKEYS value not listed, so an unknown hive
        ' falls back to the current user.
        Select Case lOptionalHKey
            Case HKEYS.HKEY_CLASSES_ROOT
                Dim hkey As RegistryKey = Registry.ClassesRoot
                Dim regKey As RegistryKey
                regKey = hkey.OpenSubKey(sKey)
                Dim oVal As Object = regKey.GetValue(sValueName)
                ' CStr turns a numeric value such as a DWORD into text; a value CStr cannot
                ' convert raises and goes to the handler.
                RegRead = CStr(oVal)
                regKey.Close()
            Case HKEYS.HKEY_LOCAL_MACHINE
                Dim hkey As RegistryKey = Registry.LocalMachine
                Dim regKey As RegistryKey
                regKey = hkey.OpenSubKey(sKey)
                Dim oVal As Object = regKey.GetValue(sValueName)
                RegRead = CStr(oVal)
                regKey.Close()
            Case HKEYS.HKEY_USERS
                Dim hkey As RegistryKey = Registry.Users
                Dim regKey As RegistryKey
                regKey = hkey.OpenSubKey(sKey)
                Dim oVal As Object = regKey.GetValue(sValueName)
                RegRead = CStr(oVal)
                regKey.Close()
            Case HKEYS.HKEY_PERFORMANCE_DATA
                Dim hkey As RegistryKey = Registry.PerformanceData
                Dim regKey As RegistryKey
                regKey = hkey.OpenSubKey(sKey)
                Dim oVal As Object = regKey.GetValue(sValueName)
                RegRead = CStr(oVal)
                regKey.Close()
            Case Else
                Dim hkey As RegistryKey = Registry.CurrentUser
                Dim regKey As RegistryKey
                regKey = hkey.OpenSubKey(sKey)
                Dim oVal As Object = regKey.GetValue(sValueName)
                RegRead = CStr(oVal)
                regKey.Close()
        End Select
        Exit Function
ErrorHandler:
    End Function

    ''' <summary>
    ''' SetValue receives a String, so every value is stored as text and a counter written here
    ''' reads back as text.
    ''' </summary>
    Function RegWrite(ByVal sKey As String, ByVal sValueName As String, ByVal sValue As String, Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As Boolean

        On Error GoTo ErrorHandler
        ' A value that trims to nothing deletes the entry instead of being written: "  " trims to
        ' "", length 0, so RegDelete runs. A Nothing value raises on Trim and the function returns
        ' False.
        If sValue.Trim.Length <= 0 Then
            If RegDelete(sKey, sValueName, lOptionalHKey) = True Then
                Return True
            End If
            ' Reached when the delete failed, for example because the key did not exist. The
            ' function then returns False.
            Exit Function
        End If

        ' Creating the subkey first lets the writable OpenSubKey below find it on first use. Its
        ' result is not read; if creation failed, OpenSubKey returns Nothing, SetValue raises and
        ' RegWrite returns False.
        RegCreate(sKey, lOptionalHKey)

        Select Case lOptionalHKey
            Case HKEYS.HKEY_CLASSES_ROOT
                Dim hkey As RegistryKey = Registry.ClassesRoot
                ' The root assigned above is replaced by the subkey opened with write access,
                ' which SetValue requires.
                hkey = Registry.ClassesRoot.OpenSubKey(sKey, True)
                hkey.SetValue(sValueName, sValue)
                hkey.Close()
            Case HKEYS.HKEY_LOCAL_MACHINE
                Dim hkey As RegistryKey = Registry.LocalMachine
                hkey = Registry.LocalMachine.OpenSubKey(sKey, True)
                hkey.SetValue(sValueName, sValue)
                hkey.Close()
            Case HKEYS.HKEY_USERS
                Dim hkey As RegistryKey = Registry.Users
                hkey = Registry.Users.OpenSubKey(sKey, True)
                hkey.SetValue(sValueName, sValue)
                hkey.Close()
            Case HKEYS.HKEY_PERFORMANCE_DATA
                Dim hkey As RegistryKey = Registry.PerformanceData
                hkey = Registry.PerformanceData.OpenSubKey(sKey, True)
                hkey.SetValue(sValueName, sValue)
                hkey.Close()
            Case Else
                Dim hkey As RegistryKey = Registry.CurrentUser
                hkey = Registry.CurrentUser.OpenSubKey(sKey, True)
                hkey.SetValue(sValueName, sValue)
                hkey.Close()

        End Select
        ' This line is reached only when every step succeeded; any error jumps to the label past
        ' it, so the function keeps its default False.
        Return True
ErrorHandler:
    End Function

    ''' <summary>
    ''' CreateSubKey opens the key if it already exists and creates missing parent keys in the path,
    ''' so repeated calls on every write succeed.
    ''' </summary>
    Function RegCreate(ByVal sKey As String, Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As Boolean

        On Error GoTo ErrorHandler
        Select Case lOptionalHKey
            Case HKEYS.HKEY_CLASSES_ROOT
                Dim hkey As RegistryKey = Registry.ClassesRoot
                hkey = Registry.ClassesRoot.CreateSubKey(sKey)
                hkey.Close()
            Case HKEYS.HKEY_LOCAL_MACHINE
                Dim hkey As RegistryKey = Registry.LocalMachine
                hkey = Registry.LocalMachine.CreateSubKey(sKey)
                hkey.Close()
            Case HKEYS.HKEY_USERS
                Dim hkey As RegistryKey = Registry.Users
                hkey = Registry.Users.CreateSubKey(sKey)
                hkey.Close()
            Case HKEYS.HKEY_PERFORMANCE_DATA
                Dim hkey As RegistryKey = Registry.PerformanceData
                hkey = Registry.PerformanceData.CreateSubKey(sKey)
                hkey.Close()
            Case Else
                Dim hkey As RegistryKey = Registry.CurrentUser
                hkey = Registry.CurrentUser.CreateSubKey(sKey)
                hkey.Close()
        End Select
        Return True
ErrorHandler:
    End Function

    ''' <summary>
    ''' Returns False if the key is missing. An absent value is no error, so the key is always
    ''' closed.
    ''' </summary>
    Function RegDelete(ByVal sKey As String, ByVal sValueName As String, Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As Boolean

        On Error GoTo ErrorHandler
        Select Case lOptionalHKey
            Case HKEYS.HKEY_CLASSES_ROOT
                Dim hkey As RegistryKey = Registry.ClassesRoot
                ' The subkey is opened writable because DeleteValue needs write access on the key.
                hkey = Registry.ClassesRoot.OpenSubKey(sKey, True)
                hkey.DeleteValue(sValueName, False)
                hkey.Close()
            Case HKEYS.HKEY_LOCAL_MACHINE
                Dim hkey As RegistryKey = Registry.LocalMachine
                hkey = Registry.LocalMachine.OpenSubKey(sKey, True)
                hkey.DeleteValue(sValueName, False)
                hkey.Close()
            Case HKEYS.HKEY_USERS
                Dim hkey As RegistryKey = Registry.Users
                hkey = Registry.Users.OpenSubKey(sKey, True)
                hkey.DeleteValue(sValueName, False)
                hkey.Close()
            Case HKEYS.HKEY_PERFORMANCE_DATA
                Dim hkey As RegistryKey = Registry.PerformanceData
                hkey = Registry.PerformanceData.OpenSubKey(sKey, True)
                hkey.DeleteValue(sValueName, False)
                hkey.Close()
            Case Else
                Dim hkey As RegistryKey = Registry.CurrentUser
                hkey = Registry.CurrentUser.OpenSubKey(sKey, True)
                hkey.DeleteValue(sValueName, False)
                hkey.Close()
        End Select
        ' True is also returned when the value was already absent, since only a failed open or
        ' close reaches the handler.
        Return True
ErrorHandler:
    End Function
End Module
