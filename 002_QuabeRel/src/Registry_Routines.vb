' Keeps the program's settings and activity flags as named values under one per-user registry key,
' reached by small setting numbers. Get_Application_Registry_Data and Set_Registry_Data turn a
' number into a value name and go through regQuery_A_Key and regCreate_Key_Value. Those helpers
' open Registry.CurrentUser whatever root handle they are given. Numbers 3 and 4 go to
' Our_License_Manager instead, and number 37 adds or removes a logon Run entry for the background
' manager. Activity flags are written by Set_Activity_Data and read back as 0 or 1 by
' Get_Activities_Data; errors are shown in message boxes, not thrown.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Module Registry_Routines

    Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    Const HWND_TOPMOST As Short = - 1
    Const HWND_NOTOPMOST As Short = - 2
    Const SWP_NOSIZE As Short = &H1s
    Const SWP_NOMOVE As Short = &H2s
    Dim m_lngRetVal As Integer
    ' Register key types.
    Const REG_NONE As Integer = 0 ' No value type
    Const REG_SZ As Integer = 1 ' Unicode nul terminated string
    Const REG_EXPAND_SZ As Integer = 2 ' Unicode nul terminated string
    Const REG_BINARY As Integer = 3 ' Free form binary
    Const REG_DWORD As Integer = 4 ' 32-bit number
    Const REG_DWORD_LITTLE_ENDIAN As Integer = 4 ' 32-bit number
    Const REG_DWORD_BIG_ENDIAN As Integer = 5 ' 32-bit number
    Const REG_LINK As Integer = 6 ' Symbolic Link (unicode)
    Const REG_MULTI_SZ As Integer = 7 ' Multiple Unicode strings
    Const REG_RESOURCE_LIST As Integer = 8 ' Resource list in the resource map
    Const REG_FULL_RESOURCE_DESCRIPTOR As Integer = 9 ' Resource list in the hardware description

    Const REG_RESOURCE_REQUIREMENTS_LIST As Integer = 10
    ' Register access types.
    Const KEY_QUERY_VALUE As Integer = &H1
    Const KEY_SET_VALUE As Integer = &H2
    Const KEY_CREATE_SUB_KEY As Integer = &H4
    Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Const KEY_NOTIFY As Integer = &H10
    Const KEY_CREATE_LINK As Integer = &H20
    Const KEY_ALL_ACCESS As Integer = &H3F
    ' Predefined Windows Registry Key handles.
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const HKEY_PERFORMANCE_DATA As Integer = &H80000004
    Public Const HKEY_CURRENT_CONFIG As Integer = &H80000005
    Public Const HKEY_DYN_DATA As Integer = &H80000006

    Const ERROR_SUCCESS As Integer = 0
    Const ERROR_ACCESS_DENIED As Integer = 5
    Const ERROR_NO_MORE_ITEMS As Integer = 259

    Const REG_OPTION_NON_VOLATILE As Integer = 0
    Const REG_OPTION_VOLATILE As Integer = 1


    ''' <summary>
    ''' Key path, relative to HKEY_CURRENT_USER, that holds every numbered setting except 3, 4 and
    ''' 37, plus all activity flags.
    ''' </summary>
    Const PersonalCRM1 As String = "Software\123Sync4ACTOutlook"
    ''' <summary>
    ''' Per-user Run key and the value name in it that setting 37 writes and Reg_Delete_Registry
    ''' removes, so the background manager starts at logon.
    ''' </summary>
    Const Microsoft_Startup_Run_Register As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    Const BackgroundStartupRegister As String = "123Sync2008"

    '*********************************Setup Reg Keys*******************************************
    Const ACT_Database_Path As String = "ACTDatabasePath"
    Const Our_Installation_Directory As String = "HomeDir"
    Const Our_Working_Directory As String = "WorkDir"
    Const Sync_Database_Path As String = "SyncDatabasePath"
    Const Our_Backgrnd_Proc_Flg As String = "Our_Backgrnd_Proc_Flg"
    Const Show_Main_Screen As String = "ShowMainScreen"
    Const SyncPreviewColumn0 As String = "SyncPreview0"
    Const SyncPreviewColumn1 As String = "SyncPreview1"
    Const SyncPreviewColumn2 As String = "SyncPreview2"
    Const SyncPreviewColumn3 As String = "SyncPreview3"
    Const UseMapiTables As String = "UseMapiTables"
    Const Last_ID_Accessed As String = "Last_ID_Accessed"
    Const SyncBckEnabled As String = "SyncBckEnabled"
    Const SyncFreaquencyOption = "SyncFrequency"
    Const SyncExcludeWeekends = "SyncExcludeWeekends"
    Const SyncExcludeNightime = "SyncExcludeNights"
    Const SyncTimeOfDaySyncHours As String = "SyncTimeOfDayHours"
    Const SyncTimeOfDaySyncMinutes As String = "SyncTimeOfDayMinutes"
    Const SyncTimeDueDate As String = "SyncTimeDueDate"
    ''' <summary>
    ''' Returns True when the path opens under the current user, closing it again at once, and False
    ''' when OpenSubKey gives Nothing. An exception shows a message and falls out of the function,
    ''' which then returns the Boolean default, False.
    ''' </summary>
    Function regDoes_Key_Exist(ByVal lngRootKey As Integer, ByVal strRegKeyPath As String) As Boolean


        Dim myReg As Object
        Dim oRootKey As RegistryKey = Registry.CurrentUser

        Try
            myReg = oRootKey.OpenSubKey(strRegKeyPath)
            If myReg Is Nothing Then
                Return False
            Else
                myReg.Close()
                Return True
            End If
        Catch ex As Exception
            MsgBox("Error on reg_Does_Key_Exists: " & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Returns a value's data as text, or "" when the value is absent or the read fails. If the key
    ''' path itself is missing, OpenSubKey gives Nothing and GetValue throws, so the caller sees an
    ''' error box before getting "". A missing value inside an existing key returns "" silently.
    ''' </summary>
    Function regQuery_A_Key(ByVal lngRootKey As Integer, ByVal strRegKeyPath As String, ByVal strRegSubKey As String) As Object


        Dim myReg As Object
        Dim oRootKey As RegistryKey = Registry.CurrentUser
        Dim sysKey As RegistryKey

        Try
            sysKey = oRootKey.OpenSubKey(strRegKeyPath)
            ' GetValue gives Nothing when no value of that name exists, which is the silent ""
            ' case below.
            myReg = sysKey.GetValue(strRegSubKey)
            ' Closed keys are read again, and written at once, so the two programs see each other's
            ' changes.
            sysKey.Close()
            If myReg Is Nothing Then
                Return ""
            Else
                ' CStr turns a stored DWORD into its digits, so a flag written as the integer 1
                ' comes back as "1".
                Return CStr(myReg)
            End If

        Catch ex As Exception
            MsgBox("Error on regQuery_A_Key: " & ex.Message)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Creates the key path if needed, then writes one value. The registry type follows the .NET
    ''' type of varRegData: Set_Activity_Data(name, 1) stores a DWORD, while a String is stored as
    ''' REG_SZ. varRegData is passed ByRef but is not changed.
    ''' </summary>
    Sub regCreate_Key_Value(ByVal lngRootKey As Integer, ByVal strRegKeyPath As String, ByVal strRegSubKey As String, ByRef varRegData As Object)

        Dim oRootKey As RegistryKey = Registry.CurrentUser

        Try
            ' CreateSubKey opens an existing key or builds the whole path, with write access
            ' either way. oRootKey now refers to the subkey, so only that subkey is closed below.
            oRootKey = oRootKey.CreateSubKey(strRegKeyPath)
            oRootKey.SetValue(strRegSubKey, varRegData)
            oRootKey.Close()

        Catch ex As Exception

            MsgBox("Error on Create_Key_Value: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Sets a fixed list of activity flags to 1 in PersonalCRM1. Each write goes through
    ''' regCreate_Key_Value, which catches its own exceptions. A failing name therefore shows its
    ''' own message, and the next names are still written.
    ''' </summary>
    Public Sub Create_Temporary_Registry_Keys()
        'This is a temp solution to Complete the system.


        Dim lngRootKey As Integer
        Dim strRegKeyPath As String = Nothing
        Dim strRegSubKey As String
        Dim varRegData As Object
        On Error GoTo AnErrorHasOccured
        lngRootKey = HKEY_CURRENT_USER
        Set_Activity_Data("key1", 1)
        Call Set_Activity_Data("key2", 1)
        Call Set_Activity_Data("key5", 1)
        Call Set_Activity_Data("key6", 1)
        Call Set_Activity_Data("key7", 1)
        Call Set_Activity_Data("key8", 1)
        Call Set_Activity_Data("key9", 1)
        Call Set_Activity_Data("key16", 1)
        Call Set_Activity_Data("key17", 1)
        Call Set_Activity_Data("key50", 1)
        Call Set_Activity_Data("key55", 1)
        Call Set_Activity_Data("key57", 1)
        Call Set_Activity_Data("key58", 1)
        Call Set_Activity_Data("key100", 1)
        Call Set_Activity_Data("key101", 1)
        Call Set_Activity_Data("key102", 1)
' A normal run leaves here so it does not fall into the handler. Resume sends the handler back
' here and clears the error state.
ExitCreateTempKeys:
        Exit Sub
AnErrorHasOccured:
        MsgBox("Error Creating Temporary Keys. Error: " & Err.Description)
        Resume ExitCreateTempKeys

    End Sub

    ''' <summary>
    ''' Maps a setting number to its stored text. Numbers with no Case, such as 5 or 37, show a
    ''' message and return "". Number 37 can only be set or deleted, not read here.
    ''' </summary>
    Public Function Get_Application_Registry_Data(ByRef Data_Number As Object) As String

        Dim lngRootKey As Integer

        lngRootKey = HKEY_CURRENT_USER
        ' Preset so that the Case Else path returns an empty string instead of Nothing.
        Get_Application_Registry_Data = ""
        Select Case Data_Number
            Case 1
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, Our_Working_Directory)
            Case 2
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, Sync_Database_Path)
            Case 3
                ' Settings 3 and 4 never touch the registry in this module; they are read from and
                ' written to Our_License_Manager properties.
                Get_Application_Registry_Data = Our_License_Manager.UserRegistry1
            Case 4
                Get_Application_Registry_Data = Our_License_Manager.UserRegistry2
            Case 6
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, ACT_Database_Path)
            Case 7
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, Our_Installation_Directory)
            Case 8
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, Our_Backgrnd_Proc_Flg)
            Case 9
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, Show_Main_Screen)
            Case 10
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, Last_ID_Accessed)
            Case 20
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncPreviewColumn0)
            Case 21
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncPreviewColumn1)
            Case 22
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncPreviewColumn2)
            Case 23
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncPreviewColumn3)
            Case 30
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncFreaquencyOption)
            Case 31
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncExcludeWeekends)
            Case 32
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncExcludeNightime)
            Case 33
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncTimeOfDaySyncHours)
            Case 34
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncTimeOfDaySyncMinutes)
            Case 35
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncTimeDueDate)
            Case 36
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncBckEnabled)
            Case 40
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, UseMapiTables)

            Case Else
                MsgBox("Get Registry " & Data_Number & " Failed.")
        End Select

    End Function
    ''' <summary>
    ''' Mirror of Get_Application_Registry_Data: the same numbers select the same value names, so a
    ''' number written here reads back through the same Case there. strData keeps its own type,
    ''' which decides the registry value type.
    ''' </summary>
    Public Sub Set_Registry_Data(ByRef Data_Number As Object, ByRef strData As Object)

        Dim lngRootKey As Integer

        lngRootKey = HKEY_CURRENT_USER
        Select Case Data_Number
            Case 1
                regCreate_Key_Value(lngRootKey, PersonalCRM1, Our_Working_Directory, strData)
            Case 2
                regCreate_Key_Value(lngRootKey, PersonalCRM1, Sync_Database_Path, strData)
            Case 3
                Our_License_Manager.UserRegistry1 = strData
            Case 4
                Our_License_Manager.UserRegistry2 = strData
            Case 6
                regCreate_Key_Value(lngRootKey, PersonalCRM1, ACT_Database_Path, strData)
            Case 7
                regCreate_Key_Value(lngRootKey, PersonalCRM1, Our_Installation_Directory, strData)
            Case 8
                regCreate_Key_Value(lngRootKey, PersonalCRM1, Our_Backgrnd_Proc_Flg, strData)
            Case 9
                regCreate_Key_Value(lngRootKey, PersonalCRM1, Show_Main_Screen, strData)
            Case 10
                regCreate_Key_Value(lngRootKey, PersonalCRM1, Last_ID_Accessed, strData)
            Case 20
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncPreviewColumn0, strData)
            Case 21
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncPreviewColumn1, strData)
            Case 22
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncPreviewColumn2, strData)
            Case 23
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncPreviewColumn3, strData)
            Case 30
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncFreaquencyOption, strData)
            Case 31
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncExcludeWeekends, strData)
            Case 32
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncExcludeNightime, strData)
            Case 33
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncTimeOfDaySyncHours, strData)
            Case 34
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncTimeOfDaySyncMinutes, strData)
            Case 35
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncTimeDueDate, strData)
            Case 36
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncBckEnabled, strData)
            Case 37
                ' Setting 37 ignores strData and writes the background manager's path into the Run
                ' key. No separator is added, so Installation_Directory must already end with one
                ' for the result to name the file.
                regCreate_Key_Value(lngRootKey, Microsoft_Startup_Run_Register, BackgroundStartupRegister, Installation_Directory & "123SyncBckgndMgr.exe")
            Case 40
                regCreate_Key_Value(lngRootKey, PersonalCRM1, UseMapiTables, strData)
            Case Else
                MsgBox("Set Registry " & Data_Number & " Failed.")
        End Select

    End Sub
    ''' <summary>
    ''' Only setting 37 can be deleted. The Run key is opened writable, and DeleteValue is called
    ''' with throwOnMissingValue False, so an absent entry is not an error. If the Run key itself
    ''' cannot be opened, keyRun is Nothing and the call throws into the message box.
    ''' </summary>
    Public Sub Reg_Delete_Registry(ByVal iRegistryNumber As Integer)


        Dim lngRootKey As Integer
        lngRootKey = HKEY_CURRENT_USER
        Select Case iRegistryNumber
            Case 37
                Try
                    Dim keyRun As RegistryKey = Registry.CurrentUser.OpenSubKey(Microsoft_Startup_Run_Register, True)
                    keyRun.DeleteValue(BackgroundStartupRegister, False)
                    keyRun.Close()
                Catch ex As Exception
                    MsgBox("Error on Delete_Key_Value: " & ex.Message)
                End Try
            Case Else
                MsgBox("Delete Registry " & iRegistryNumber & " Failed.")
        End Select

    End Sub
    ''' <summary>
    ''' Activity_Name is used directly as a value name in PersonalCRM1, the same name
    ''' Set_Activity_Data writes, so a flag stored as DWORD 1 or as the string "1" both read back as
    ''' 1.
    ''' </summary>
    Public Function Get_Activities_Data(ByRef Activity_Name As Object) As Short

        Dim lngRootKey As Integer
        lngRootKey = HKEY_CURRENT_USER
        ' The value is read back as text, so a DWORD 1 arrives as "1". Val makes it a number, and a
        ' missing value ("") or any other number gives 0.
        If Val(regQuery_A_Key(lngRootKey, PersonalCRM1, Activity_Name)) = 1 Then
            Get_Activities_Data = 1
        Else
            Get_Activities_Data = 0
        End If

    End Function

    ''' <summary>
    ''' Reads the ACT updater's LastAppliedUpdateVersion from the local machine hive and returns
    ''' only its first character as a number. For example, "7.2.1" gives 7, but "10.0" gives 1. Any
    ''' failure returns 0 with no message, unlike the other routines.
    ''' </summary>
    Function Get_ACT_Version_Number() As Short
        Dim myReg As Object
        Dim sysKey As RegistryKey
        Dim strRegKeyPath As String
        Dim oRoot As RegistryKey = Registry.LocalMachine

        Try
            strRegKeyPath = "SOFTWARE\ACT\Act7Updater"
            sysKey = oRoot.OpenSubKey(strRegKeyPath)
            myReg = sysKey.GetValue("LastAppliedUpdateVersion")
            sysKey.Close()
            If myReg Is Nothing Then
                Return 0
            Else
                ' Left takes one character; CShort throws if that character is not a digit, and
                ' the Catch turns that into 0.
                Return CShort(Left(CStr(myReg), 1))
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Stores strData under the value name CStr(Registry_Name) in PersonalCRM1, creating the key if
    ''' needed. This is the writer that Get_Activities_Data reads and that
    ''' Create_Temporary_Registry_Keys calls for each flag.
    ''' </summary>
    Public Sub Set_Activity_Data(ByRef Registry_Name As Object, ByRef strData As Object)

        Dim lngRootKey As Integer
        Dim strRegKeyPath As String
        lngRootKey = HKEY_CURRENT_USER
        strRegKeyPath = PersonalCRM1
        regCreate_Key_Value(lngRootKey, strRegKeyPath, CStr(Registry_Name), strData)

    End Sub

End Module
