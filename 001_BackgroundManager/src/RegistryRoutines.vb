Option Explicit On
Imports Microsoft.Win32

Module RegistryRoutines

#Region "Registry Root Key Constants" ' Constants used when accessing the Registry Root

    ''' <summary>
    ''' The routines in this module take these as lngRootKey but never use it, so passing another
    ''' root changes nothing.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const HKEY_PERFORMANCE_DATA As Integer = &H80000004
    Public Const HKEY_CURRENT_CONFIG As Integer = &H80000005
    Public Const HKEY_DYN_DATA As Integer = &H80000006

#End Region

#Region "Blocks" ' Blocks used to access the SetWindowPos API call
    Private Const HWND_TOPMOST As Short = -1
    Private Const HWND_NOTOPMOST As Short = -2
    ''' <summary>
    ''' Together with HWND_TOPMOST or HWND_NOTOPMOST, these flags make SetWindowPos change only the
    ''' z-order and ignore the position and size arguments.
    ''' </summary>
    Private Const SWP_NOSIZE As Short = &H1S
    Private Const SWP_NOMOVE As Short = &H2S

    Private m_lngRetVal As Integer

#End Region

#Region " Registry Value Type Constants" ' Constants used when Getting or Setting Registry Data

    Private Const REG_NONE As Integer = 0                      ' No value Type
    Private Const REG_SZ As Integer = 1                        ' Unicode Null Terminated String
    Private Const REG_EXPAND_SZ As Integer = 2                 ' Unicode Null Terminated String (with Environment Variable Reference)
    Private Const REG_BINARY As Integer = 3                    ' Free Form Bianry
    Private Const REG_DWORD As Integer = 4                     ' 32-bit Number (Same as REG_DWORD_LITTLE_ENDIAN)
    Private Const REG_DWORD_LITTLE_ENDIAN As Integer = 4       ' 32-bit Number
    Private Const REG_DWORD_BIG_ENDIAN As Integer = 5          ' 32-bit Number (same as RED_DWORD in all but low level implementation)
    Private Const REG_LINK As Integer = 6                      ' Symbolic Link (Unicode)
    Private Const REG_MULTI_SZ As Integer = 7                  ' Multiple Unicode Strings (Terminated by 2 Null Characters)
    Private Const REG_RESOURCE_LIST As Integer = 8             ' Resource List in That Resource Map
    Private Const REG_FULL_RESOURCE_DESCRIPTOR As Integer = 9  ' Resource List in Hardware Description
    Private Const REG_RESOURCE_REQUIREMENTS_LIST As Integer = 10

#End Region

#Region "Registry Value Access Constants" ' Constants used to acces registry values
    Private Const KEY_QUERY_VALUE As Integer = &H1
    Private Const KEY_SET_VALUE As Integer = &H2
    Private Const KEY_CREATE_SUB_KEY As Integer = &H4
    Private Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Private Const KEY_NOTIFY As Integer = &H10
    Private Const KEY_CREATE_LINK As Integer = &H20
    Private Const KEY_ALL_ACCESS As Integer = &H3F
#End Region

#Region " Registry API Error Constants" 'Error codes returned by the APIs

    Private Const ERROR_SUCCESS As Integer = 0
    Private Const ERROR_ACCESS_DENIED As Integer = 5
    Private Const ERROR_NO_MORE_ITEMS As Integer = 259

#End Region

#Region "Registry Constants"
    ''' <summary>
    ''' Every sync setting is a value under this subkey of HKEY_CURRENT_USER, so each Windows user
    ''' keeps separate settings.
    ''' </summary>
    Private Const PersonalCRM1 As String = "Software\123Sync4ACTOutlook"
    Private Const Our_Home_Directory As String = "HomeDir"
    Private Const Our_Backgrnd_Proc_Flg As String = "Our_Backgrnd_Proc_Flg"
    Private Const SyncFreaquencyOption As String = "SyncFrequency"
    Private Const SyncExcludeWeekends As String = "SyncExcludeWeekends"
    Private Const SyncExcludeNightime As String = "SyncExcludeNights"
    Private Const SyncTimeOfDaySyncHours As String = "SyncTimeOfDayHours"
    Private Const SyncTimeOfDaySyncMinutes As String = "SyncTimeOfDayMinutes"
    Private Const SyncTimeDueDate As String = "SyncTimeDueDate"
    Private Const SyncBckEnabled As String = "SyncBckEnabled"
#End Region

#Region " Registry API Types" 'Types of information that can be important into the registry

    Private Const REG_OPTION_NON_VOLATILE As Integer = 0
    Private Const REG_OPTION_VOLATILE As Integer = 1

    'Declare the API Calls used here

    Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Int32, _
                                                ByVal hWndInsertAfter As Int32, _
                                                ByVal x As Int32, _
                                                ByVal y As Int32, _
                                                ByVal cx As Int32, _
                                                ByVal cy As Int32, _
                                                ByVal wFlags As Int32) As Int32

#End Region

    ''' <summary>
    ''' lngRootKey is ignored. Returns True only when strRegKeyPath opens as a key under the
    ''' HKEY_CURRENT_USER root. On an exception it shows a message box and returns False.
    ''' </summary>
    Public Function regDoes_Key_Exist(ByVal lngRootKey As Integer, _
                                     ByVal strRegKeyPath As String) As Boolean

        Dim objAction As Object
        Dim oRootKey As RegistryKey

        oRootKey = Registry.CurrentUser 'Default Registry Root to Current User

        Try
            objAction = oRootKey.OpenSubKey(strRegKeyPath) 'Returns the key, Nothing if it is missing

            If objAction Is Nothing Then
                regDoes_Key_Exist = False
                Exit Function
            Else
                objAction.Close()
                regDoes_Key_Exist = True
            End If

        Catch Err As Exception
            MsgBox("Error on reg_Does_Key_Exists: " & Err.Message)
        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' lngRootKey is ignored, and the path is always opened under HKEY_CURRENT_USER. A missing
    ''' value quietly returns "". A missing key makes OpenSubKey return Nothing, so GetValue throws,
    ''' and the user sees a message box before "" is returned.
    ''' </summary>
    Public Function regQuery_A_Key(ByVal lngRootKey As Integer, _
                                  ByVal strRegKeyPath As String, _
                                    ByVal strRegSubKey As String) As Object
        Dim strData As Object
        Dim objRegKey As RegistryKey
        Dim oRootKey As RegistryKey

        oRootKey = Registry.CurrentUser 'Default Registry Root to Current User

        Try
            'Open the Reg Key
            objRegKey = oRootKey.OpenSubKey(strRegKeyPath)

            ' Query the SubKey of this Key's Value
            strData = objRegKey.GetValue(strRegSubKey)
            ' Closed keys are read again, and written at once, so the two programs see each other's
            ' changes.
            objRegKey.Close()

            Select Case True
                Case strData Is Nothing
                    regQuery_A_Key = ""
                    Exit Function
                Case Else
                    ' CStr turns a DWORD value into its decimal text, so callers always get a
                    ' string back, never a number.
                    regQuery_A_Key = CStr(strData)
            End Select

        Catch Err As Exception
            MsgBox("Error on regQuery_A_Key: " & Err.Message)
            regQuery_A_Key = ""
        End Try

        Exit Function


    End Function

    ''' <summary>
    ''' lngRootKey is ignored, and writes always go under HKEY_CURRENT_USER. CreateSubKey makes the
    ''' key if it is absent. SetValue picks the registry type from the runtime type of varRegData,
    ''' so a String is stored as REG_SZ and an Integer as REG_DWORD. Writing the same setting with
    ''' another type changes its stored type.
    ''' </summary>
    Public Sub regCreate_Key_Value(ByVal lngRootKey As Integer, _
                                       ByVal strRegKeyPath As String, _
                                         ByVal strRegSubKey As String, _
                                         ByRef varRegData As Object)

        Dim oRootKey As RegistryKey
        oRootKey = Registry.CurrentUser 'Default Registry Root to Current User

        Try
            'Open or create the Reg Key
            oRootKey = oRootKey.CreateSubKey(strRegKeyPath)

            'Set the Registry Subkey Value
            oRootKey.SetValue(strRegSubKey, varRegData)
            oRootKey.Close()

        Catch Err As Exception
            MsgBox("Error on Create_Key_Value: " & Err.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Numbers 0 to 7 and 10 select a setting, and 8 and 9 are not mapped. An unknown number shows
    ''' a message box and returns "". A stored empty string and a missing value both come back as
    ''' "", so callers cannot tell them apart.
    ''' </summary>
    Public Function Get_Application_Registry_Data(ByRef Data_Number) As Object
        Dim lngRootKey As Integer
        lngRootKey = HKEY_CURRENT_USER

        Select Case Data_Number
            Case 0
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, Our_Home_Directory)
            Case 1
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, Our_Backgrnd_Proc_Flg)
            Case 2
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncFreaquencyOption)
            Case 3
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncExcludeWeekends)
            Case 4
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncExcludeNightime)
            Case 6
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncTimeDueDate)
            Case 5
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncTimeOfDaySyncHours)
            Case 7
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncTimeOfDaySyncMinutes)
            Case 10
                Get_Application_Registry_Data = regQuery_A_Key(lngRootKey, PersonalCRM1, SyncBckEnabled)
            Case Else
                MsgBox("Get Registry " & Data_Number & " Failed.")
                Get_Application_Registry_Data = ""
        End Select
    End Function

    ''' <summary>
    ''' Uses the same number-to-setting map as Get_Application_Registry_Data, so change both
    ''' together. An unknown number shows a message box and writes nothing.
    ''' </summary>
    Public Sub Set_Registry_Data(ByRef Data_Number, ByRef strData)

        Dim lngRootKey As Integer
        lngRootKey = HKEY_CURRENT_USER

        Select Case Data_Number
            Case 0
                regCreate_Key_Value(lngRootKey, PersonalCRM1, Our_Home_Directory, strData)
            Case 1
                regCreate_Key_Value(lngRootKey, PersonalCRM1, Our_Backgrnd_Proc_Flg, strData)
            Case 2
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncFreaquencyOption, strData)
            Case 3
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncExcludeWeekends, strData)
            Case 4
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncExcludeNightime, strData)
            Case 6
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncTimeDueDate, strData)
            Case 5
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncTimeOfDaySyncHours, strData)
            Case 7
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncTimeOfDaySyncMinutes, strData)
            Case 10
                regCreate_Key_Value(lngRootKey, PersonalCRM1, SyncBckEnabled, strData)
            Case Else
                MsgBox("Set Registry " & Data_Number & " Failed.")
        End Select

    End Sub

    ''' <summary>
    ''' Reads from HKEY_LOCAL_MACHINE, unlike the other routines here. Returns "0" when the key
    ''' exists but has no LastAppliedUpdateVersion value. Returns "-1" when the key is missing or
    ''' cannot be read, with no message box. Callers must treat both as markers, not as versions.
    ''' </summary>
    Public Function Get_ACT_Version_Number() As String

        Dim objValue As Object

        Dim Act_Version_Regkey_String As String
        Act_Version_Regkey_String = "SOFTWARE\ACT\Act7Updater"

        'Get a Reference to the HKEY_LOCAL_MACHINE Registry key
        'while assigning hk as the reference variable name.

        Dim hkParent As RegistryKey = Registry.LocalMachine
        Dim hk2 As RegistryKey


        'Try to open the sub key 
        'Then load the value

        Try

            hk2 = hkParent.OpenSubKey(Act_Version_Regkey_String)

            objValue = hk2.GetValue("LastAppliedUpdateVersion")
            hk2.Close()


            If objValue Is Nothing Then

                Get_ACT_Version_Number = "0"

                Exit Function
            Else

                Get_ACT_Version_Number = CStr(objValue)

            End If

        Catch Err As Exception

            Get_ACT_Version_Number = "-1"
        End Try

    End Function

End Module
