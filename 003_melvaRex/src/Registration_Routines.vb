' Keeps an evaluation/licensing record in a registry key under HKEY_CURRENT_USER, at Microsoft4 &
' "\" & My_Hidden_Register. Create_Hidden_Registry_Keys writes the first record (an expiry date, a
' serial made from it, a random unlock number and a use counter). Get_Registration_Data and
' Set_Registration_Data are the single read/write path: they map small data numbers to value names
' and decrypt or encrypt through oCrypto after setting its Keyword. Check_For_License_Status,
' Days_Until_Expiration and the counter routines read that record back, with oCDKey checking the
' serials. Extend_Evaluation_Key deletes the record and leaves an extension marker key, so the
' next Create_Hidden_Registry_Keys call runs again.
Imports Microsoft.Win32
Imports System.Security.Cryptography

Module Registration_Routines

    Private Const HWND_TOPMOST As Short = -1
   
    Private Const HWND_NOTOPMOST As Short = -2
   
    Private Const SWP_NOSIZE As Short = &H1
    
    Private Const SWP_NOMOVE As Short = &H2
    

    Private Const REG_OPTION_NON_VOLATILE As Integer = 0
    Private Const REG_OPTION_VOLATILE As Integer = 1

    Private m_lngRetVal As Integer

    Private Const REG_NONE As Integer = (0)
    Private Const REG_SZ As Integer = (1)
    Private Const REG_EXPAND_SZ As Integer = (2)
    Private Const REG_BINARY As Integer = (3)
    Private Const REG_DWORD As Integer = (4)
    Private Const REG_DWORD_LITTLE_ENDIAN As Integer = (4)
    Private Const REG_DWORD_BIG_ENDIAN As Integer = (5)
    Private Const REG_LINK As Integer = (6)
    Private Const REG_MULTI_SZ As Integer = (7)
    Private Const REG_RESOURCE_LIST As Integer = (8)
    Private Const REG_FULL_RESOURCE_DESCRIPTOR As Integer = (9)
    Private Const REG_RESOURCE_REQUIREMENTS_LIST As Integer = (10)

    Private Const KEY_QUERY_VALUE As Integer = (1)
    Private Const KEY_SET_VALUE As Integer = (2)
    Private Const KEY_CREATE_SUB_KEY As Integer = (4)
    Private Const KEY_ENUMERATE_SUB_KEYS As Integer = (8)
    Private Const KEY_NOTIFY As Integer = (16)
    Private Const KEY_CREATE_LINK As Integer = (32)
    Private Const KEY_ALL_ACCESS As Integer = (1 + 2 + 4 + 8 + 16 + 32)


    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003
    Public Const HKEY_PERFORMANCE_DATA As Integer = &H80000004
    Public Const HKEY_CURRENT_CONFIG As Integer = &H80000005
    Public Const HKEY_DYN_DATA As Integer = &H80000006

    Private Const ERROR_SUCCESS As Integer = 0
    Private Const ERROR_ACCESS_DENIED As Integer = 5
    Private Const ERROR_NO_MORE_ITEMS As Integer = 259


    ''' <summary>
    ''' Parent key path assigned outside this module; every registry path here is built as
    ''' Microsoft4 &amp; "\" &amp; a subkey name, relative to the current-user hive.
    ''' </summary>
    Public Microsoft4 As String

    ''' <summary>
    ''' Registry value names used for each data number; the stored names differ from the constant
    ''' names, so go by the value string when looking in the registry.
    ''' </summary>
    Private Const Running_Suite As String = "Running_Suite"
    Private Const Unlock_Key As String = "Register3"
    Private Const Serial_Number As String = "Register4"
    Private Const Registration_Key As String = "LinkAddress"
    Private Const Registration_Manual As String = "Register10"
    Private Const Extension_Register As String = "Register5"
    Private Const Date_Register As String = "DateComp"
    Private Const Counter_Register As String = "Version"
    Private Const Port_Number As String = "Register11"
    Private Const User_Register1 As String = "DateUse1"
    Private Const User_Register2 As String = "DateUse2"
    Private Const User_Register3 As String = "DateUse3"
    Private Const User_Register4 As String = "DateUse4"
    Private Const User_Register5 As String = "Version32"
    Private Const User_Register6 As String = "ContactInfo"
    Private Const User_Register7 As String = "Support"
    Private Const User_Register8 As String = "Username32"
    Private Const User_Register9 As String = "Username16"
    Private Const User_Register10 As String = "Versio16"

    ''' <summary>
    ''' Returns a uniformly distributed number from 1 to 1000, using rejection sampling on 32-bit
    ''' cryptographic random values.
    ''' </summary>
    Private Function Random_Unlock_Number() As Integer
        Dim bytes(3) As Byte
        Dim value As UInteger
        ' Largest multiple of 1000 that fits in a UInteger: (4294967295 \ 1000) * 1000 =
        ' 4294967000. Values at or above it are drawn again, so each remainder 0..999 is equally
        ' likely.
        Dim limit As UInteger = (UInteger.MaxValue \ 1000UI) * 1000UI
        Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            Do
                rng.GetBytes(bytes)
                value = BitConverter.ToUInt32(bytes, 0)
            Loop While value >= limit
        End Using
        ' Example: a draw of 12345 gives 12345 Mod 1000 = 345, returned as 346; a draw of
        ' 4294967123 was already rejected by the loop.
        Return CInt(value Mod 1000UI) + 1
    End Function

    ''' <summary>
    ''' Reports whether the path exists under Registry.CurrentUser. OpenSubKey returns Nothing for a
    ''' missing key, which gives False; an exception shows a message and the function returns its
    ''' default, False.
    ''' </summary>
    Private Function regDoes_Key_Exist(ByVal lngRootKey As Integer, ByVal strRegKeyPath As String) As Boolean
        Dim keyThisKey As RegistryKey
        Dim thekey As Microsoft.Win32.RegistryKey = Registry.CurrentUser
        Try
            keyThisKey = thekey.OpenSubKey(strRegKeyPath)
            If keyThisKey Is Nothing Then
                regDoes_Key_Exist = False
            Else
                regDoes_Key_Exist = True
            End If
        Catch ex As Exception
            MsgBox("Error on reg_Does_Key_Exists: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads one value as a string from the key at strRegKeyPath under Registry.CurrentUser. A
    ''' missing value gives "". A missing key makes OpenSubKey return Nothing, so GetValue throws;
    ''' the catch shows a message and also returns "".
    ''' </summary>
    Private Function regQuery_A_Key(ByVal lngRootKey As Integer, _
         ByVal strRegKeyPath As String, _
         ByVal strRegSubKey As String) As Object
        Dim lngRetVal As Object
        Dim keyThisKey As RegistryKey
        Dim thekey As Microsoft.Win32.RegistryKey = Registry.CurrentUser
        Try
            keyThisKey = thekey.OpenSubKey(strRegKeyPath)
            lngRetVal = keyThisKey.GetValue(strRegSubKey)
            If lngRetVal Is Nothing Then
                regQuery_A_Key = ""
            Else
                regQuery_A_Key = CStr(lngRetVal)
            End If
        Catch ex As Exception
            MsgBox("Error on regQuery_A_Key: " & ex.Message)
            regQuery_A_Key = ""
        End Try
    End Function

    ''' <summary>
    ''' Opens or creates the key (CreateSubKey does both) and writes one value. SetValue picks the
    ''' registry type from the runtime type of varRegData, so a String is stored as REG_SZ. Errors
    ''' are shown in a message box and are not passed on.
    ''' </summary>
    Private Sub regCreate_Key_Value(ByVal lngRootKey As Integer, _
                                  ByVal strRegKeyPath As String, _
                                  ByVal strRegSubKey As String, _
                                  ByRef varRegData As Object)
        Dim keyThisKey As RegistryKey
        Dim thekey As Microsoft.Win32.RegistryKey = Registry.CurrentUser
        Try
            keyThisKey = thekey.CreateSubKey(strRegKeyPath)
            keyThisKey.SetValue(strRegSubKey, varRegData)
        Catch ex As Exception
            MsgBox("Error on Create_Key_Value: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the key path, including any missing parents, under Registry.CurrentUser; errors only
    ''' produce a message box.
    ''' </summary>
    Private Function regCreate_A_Key(ByVal lngRootKey As Integer, _
    ByVal strRegKeyPath As String) As Boolean
        Dim keyThisKey As RegistryKey
        Dim thekey As Microsoft.Win32.RegistryKey = Registry.CurrentUser
        Try
            keyThisKey = thekey.CreateSubKey(strRegKeyPath)
        Catch ex As Exception
            MsgBox("Error on Create_Key_Value: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' DeleteSubKey removes only a key with no child keys and throws for a missing key; either
    ''' exception is caught here and shown as a message.
    ''' </summary>
    Private Function RegDeleteKey(ByVal lngRootKey As Integer, ByVal strRegKeyPath As String) As Boolean

        Dim thekey As Microsoft.Win32.RegistryKey = Registry.CurrentUser
        Try
            thekey.DeleteSubKey(strRegKeyPath)

        Catch ex As Exception
            MsgBox("Error on Delete Key: " & ex.Message)
        End Try

    End Function


    ''' <summary>
    ''' Writes the first evaluation record once. It returns False without writing when the hidden
    ''' key already exists or no hidden key name is set, and True after a successful write.
    ''' </summary>
    Public Function Create_Hidden_Registry_Keys() As Boolean
        On Error GoTo Err_Handler
        Dim strRegKeyPath As String = Nothing
        Dim Expire_Date As Date
        Dim Serial_Number1, Unlocked_Number1, Serial_Number_Key As String
        Dim lngRootKey As Integer
        If bolLocalMachine = False Then
            lngRootKey = HKEY_CURRENT_USER
        Else
            lngRootKey = HKEY_LOCAL_MACHINE
        End If

        ' Without a subkey name the path would be just Microsoft4 plus a backslash, so the routine
        ' stops before touching the registry.
        If Len(My_Hidden_Register) = 0 Then
            MsgBox("Licensing Module, Create Hidden Registry: No Hidden Registry Specified!")
            Exit Function
        End If
        strRegKeyPath = Microsoft4 & "\" & My_Hidden_Register
        ' An existing key means the evaluation has already started; returning here keeps the
        ' original expiry date and counter from being overwritten.
        If regDoes_Key_Exist(lngRootKey, strRegKeyPath) = True Then
            Create_Hidden_Registry_Keys = False
            Exit Function
        End If
        ' Zero days falls back to a 15-day evaluation, so the expiry date is never today itself.
        If Number_Of_Evaluation_Days = 0 Then Number_Of_Evaluation_Days = 15
        ' find serial number and expiration date
        Expire_Date = DateAdd(DateInterval.Day, CType(Number_Of_Evaluation_Days, Double), Today)

        oCrypto.Keyword = Crypto_Keyword
        oCDKey.Modulus = PRIME_GEN

        ' The evaluation serial is derived from strMaster1 and the expiry date.
        ' Check_For_License_Status later rebuilds the check from the same three inputs.
        Serial_Number1 = oCDKey.MakeKeyCode(strMaster1, Expire_Date, Crypto_Keyword)
        ' Str puts a leading space before a positive number, so an unlock number of 346 becomes "
        ' 346". That exact string is what the second key code is built from.
        Unlocked_Number1 = Str(Random_Unlock_Number())
        Serial_Number_Key = oCDKey.MakeKeyCode(Unlocked_Number1, Expire_Date, Crypto_Keyword)

        If regDoes_Key_Exist(lngRootKey, Microsoft4) = False Then
            ' create main key
            regCreate_A_Key(lngRootKey, Microsoft4)
        End If
        If regDoes_Key_Exist(lngRootKey, strRegKeyPath) = False Then
            ' create main key
            regCreate_A_Key(lngRootKey, strRegKeyPath)
        End If

        ' save Country language for all EN countries
        regCreate_Key_Value(lngRootKey, strRegKeyPath, "Locale", "EN")

        ' Order of writes: counter, then serial, then the unlock-based key, then the expiry date.
        ' Each write goes through Set_Registration_Data, which encrypts the value before storing
        ' it.
        Set_Registration_Data(5, Max_Number_Of_Converts)
        Set_Registration_Data(1, Serial_Number1)

        regCreate_Key_Value(lngRootKey, strRegKeyPath, "Active", "Oct 24, 1999")

        Set_Registration_Data(500, Serial_Number_Key)
        Set_Registration_Data(2, Expire_Date)
' Both the normal path and the error path pass through here and set True. After an error, the
' Resume returns True in place of the False set in the handler.
Exit_Handler:
        Create_Hidden_Registry_Keys = True
        Exit Function
Err_Handler:
        MsgBox("Error Creating Temporary Keys. Error: " & Err.Description)
        Create_Hidden_Registry_Keys = False
        Resume Exit_Handler
    End Function

    ''' <summary>
    ''' Replaces the stored unlock-based key (data number 500) with one made from a fresh random
    ''' unlock number. Nothing is written when the hidden key is missing, and True is returned
    ''' either way unless an error occurs.
    ''' </summary>
    Public Function Reset_Serial_Number() As Boolean
        On Error GoTo Err_Handler
        Dim strRegKeyPath As String = Nothing
        Dim mtoday As Date
        Dim sNumber, lNumber As String
        Dim lngRootKey As Integer
        If bolLocalMachine = False Then
            lngRootKey = HKEY_CURRENT_USER
        Else
            lngRootKey = HKEY_LOCAL_MACHINE
        End If
        strRegKeyPath = Microsoft4 & "\" & My_Hidden_Register

        oCrypto.Keyword = Crypto_Keyword
        oCDKey.Modulus = PRIME_GEN
        lNumber = Str(Random_Unlock_Number())
        ' The date argument is the local mtoday, not the evaluation expiry date used in
        ' Create_Hidden_Registry_Keys.
        sNumber = oCDKey.MakeKeyCode(lNumber, mtoday, Crypto_Keyword)

        strRegKeyPath = Microsoft4 & "\" & My_Hidden_Register
        If regDoes_Key_Exist(lngRootKey, strRegKeyPath) = True Then
            Set_Registration_Data(500, sNumber)
        End If
Exit_Handler:
        Reset_Serial_Number = True
        Exit Function
Err_Handler:
        MsgBox("Error Resetting the serial number. Error: " & Err.Description, , "Reset Serial Number.")
        Reset_Serial_Number = False
        Resume Exit_Handler
    End Function

    ''' <summary>
    ''' Returns True when the hidden evaluation key exists under the current-user hive. On an error
    ''' it shows a message and returns the default, False.
    ''' </summary>
    Public Function Query_Hidden_Registry_For_Key() As Boolean
        On Error GoTo Err_Handler
        Dim strRegKeyPath As String
        Dim lngRootKey As Integer
        If bolLocalMachine = False Then
            lngRootKey = HKEY_CURRENT_USER
        Else
            lngRootKey = HKEY_LOCAL_MACHINE
        End If
        strRegKeyPath = Microsoft4 & "\" & My_Hidden_Register
        Query_Hidden_Registry_For_Key = regDoes_Key_Exist(lngRootKey, strRegKeyPath)
Exit_Handler:
        Exit Function
Err_Handler:
        MsgBox("Error querying the registry keys. Error: " & Err.Description, , "Error On Registry Query.")
        Resume Exit_Handler
    End Function

    ''' <summary>
    ''' Reads one stored item by data number and returns it decrypted. Numbers 550 and 551 are the
    ''' exceptions: they are not decrypted. Unknown numbers show a message and return "". The
    ''' numbers must match the ones used by Set_Registration_Data.
    ''' </summary>
    Public Function Get_Registration_Data(ByRef Data_Number As Object) As String
        Dim strRegKeyPath As String
        Dim theItem As String = ""
        Dim lngRootKey As Integer
        On Error GoTo Err_Handler

        If bolLocalMachine = False Then
            lngRootKey = HKEY_CURRENT_USER
        Else
            lngRootKey = HKEY_LOCAL_MACHINE
        End If
        strRegKeyPath = Microsoft4 & "\" & My_Hidden_Register

        oCrypto.Keyword = Crypto_Keyword

        ' Data_Number is an Object, so Select Case compares it to the Integer cases by late
        ' binding. A numeric string such as "5" also matches case 5.
        Select Case Data_Number
            Case 1 '"Serial_Number"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, Registration_Key))
            Case 2 ' "Date_Register"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, Date_Register))
            Case 5 '"Counter_Register"
                oCrypto.Keyword = Crypto_Keyword
                theItem = regQuery_A_Key(lngRootKey, strRegKeyPath, Counter_Register)
                ' Set_Registration_Data adds a leading "T" to the encrypted counter, and this
                ' strips it before decrypting. Example: stored "Tabc" becomes "abc". An empty
                ' stored value gives Right a length of -1, which raises an error that ends in the
                ' handler, and "" is returned.
                theItem = Right(theItem, Len(theItem) - 1)
                Return oCrypto.Decrypt(theItem)
            Case 10 '"User_Register10"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, User_Register10))
            Case 11 '"User_Register1"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, User_Register1))
            Case 12 '"User_Register2"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, User_Register2))
            Case 13 ' "User_Register3"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, User_Register3))
            Case 14 ' "User_Register4"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, User_Register4))
            Case 15 ' "User_Register5"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, User_Register5))
            Case 16 ' "User_Register6"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, User_Register6))
            Case 17 '"User_Register7"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, User_Register7))
            Case 18 '"User_Register8"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, User_Register8))
            Case 19 '"User_Register9"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, User_Register9))
            ' A port that is missing, empty or decrypts to zero is reset to 80 and stored. Any
            ' other value falls out of the Select and is returned through theItem at Exit_Handler.
            Case 20 '"Port"
                oCrypto.Keyword = Crypto_Keyword
                theItem = oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, Port_Number))
                If Val(theItem) = 0 Then
                    Set_Registration_Data(20, 80)
                    Return "80"
                End If

            Case 500 '"Serial_Number_Key"
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, Serial_Number))
            Case 501 '"Unlocked_Number_Key
                oCrypto.Keyword = Crypto_Keyword
                Return oCrypto.Decrypt(regQuery_A_Key(lngRootKey, strRegKeyPath, Unlock_Key))
            ' Stored and returned as plain text, matching the unencrypted write in
            ' Set_Registration_Data case 550.
            Case 550 '"Registration Manual
                Return regQuery_A_Key(lngRootKey, strRegKeyPath, Registration_Manual)
            ' Returns "1" when the extension marker key made by Extend_Evaluation_Key exists, and
            ' "" otherwise. It checks for the key only and reads no value.
            Case 551 '"Extension Key
                If regDoes_Key_Exist(lngRootKey, Microsoft4 & "\" & My_Extension_Register) Then
                    Return "1"
                End If
            Case Else
                theItem = ""

                MsgBox("Call to Get_Registration_Data does not exist: " & Data_Number, , "Error on Get Registration Data.")
        End Select
' Normal flow returns here, before reaching the error handler. After an error, Resume lands here
' and returns whatever theItem held, often "".
Exit_Handler:
        Return theItem
Err_Handler:
        MsgBox("Error on Get Registration Data. Err: " & Err.Description)
        Resume Exit_Handler
    End Function


    ''' <summary>
    ''' Writes one item by data number, encrypting it unless the number is 550. It uses the same
    ''' value names as Get_Registration_Data. A number with no matching case writes nothing and
    ''' shows no message.
    ''' </summary>
    Public Sub Set_Registration_Data(ByRef Data_Number As Object, ByRef strData As Object)
        Dim strRegKeyPath As String
        Dim lngRootKey As Integer
        On Error GoTo Err_Handler

        If bolLocalMachine = False Then
            lngRootKey = HKEY_CURRENT_USER
        Else
            lngRootKey = HKEY_LOCAL_MACHINE
        End If

        strRegKeyPath = Microsoft4 & "\" & My_Hidden_Register
        oCrypto.Keyword = Crypto_Keyword
        Dim strMessage, strValue As String
        Dim theData As Object
        ' Each case sets oCrypto.Keyword again before Encrypt. Some callers may have changed
        ' Keyword in between, so this keeps the key used for each write the same one
        ' Get_Registration_Data reads with.
        Select Case Data_Number
            Case 1 '"Serial_Number"
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, Registration_Key, theData)
                strValue = theData
            Case 2 ' "Date_Register"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, Date_Register, theData)
                strValue = theData
            Case 5 '"Counter_Register"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                ' The "T" prefix is what Get_Registration_Data case 5 removes with Right before
                ' decrypting. Both sides must change together.
                strValue = "T" & strValue
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, Counter_Register, theData)
                strValue = theData
            Case 10 '"User_Register10"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, User_Register10, theData)
                strValue = theData
            Case 11 '"User_Register1"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, User_Register1, theData)
                strValue = theData
            Case 12 '"User_Register2"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, User_Register2, theData)
                strValue = theData
            Case 13 '"User_Register3"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, User_Register3, theData)
                strValue = theData
            Case 14 ' "User_Register4"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, User_Register4, theData)
                strValue = theData
            Case 15 ' "User_Register5"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, User_Register5, theData)
                strValue = theData
            Case 16 ' "User_Register6"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, User_Register6, theData)
                strValue = theData
            Case 17 '"User_Register7"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, User_Register7, theData)
                strValue = theData
            Case 18 ' "User_Register8"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, User_Register8, theData)
                strValue = theData
            Case 19 '"User_Register9"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, User_Register9, theData)
                strValue = theData
            Case 20
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, Port_Number, theData)
                strValue = theData
            Case 500 '"Serial_Number_Key"
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, Serial_Number, theData)
                strValue = theData

            Case 501 '"Unlocked_Number_Key
                oCrypto.Keyword = Crypto_Keyword
                strValue = CType(strData, String)
                strValue = oCrypto.Encrypt(strValue)
                theData = strValue
                regCreate_Key_Value(lngRootKey, strRegKeyPath, Unlock_Key, theData)
                strValue = theData
            ' The value is passed through unchanged and unencrypted, so SetValue stores it with
            ' whatever registry type matches strData's runtime type.
            Case 550 '"Registration Manual
                regCreate_Key_Value(lngRootKey, strRegKeyPath, Registration_Manual, strData)
        End Select
Exit_Handler:
        Exit Sub
Err_Handler:
        MsgBox("Error " & strMessage & " on Set Registration Data. Err: " & Err.Description)
        Resume Exit_Handler
    End Sub

    ''' <summary>
    ''' Creates the extension marker key, then deletes the hidden evaluation key. After that,
    ''' Query_Hidden_Registry_For_Key returns False and Create_Hidden_Registry_Keys writes a fresh
    ''' record with a new expiry and counter.
    ''' </summary>
    Public Sub Extend_Evaluation_Key()
        On Error GoTo Err_Handler
        Dim strRegKeyPath As String = Nothing
        Dim lngRootKey As Integer
        Dim lngRootKey2 As Integer
        If bolLocalMachine = False Then
            lngRootKey = HKEY_CURRENT_USER
        Else
            lngRootKey = HKEY_LOCAL_MACHINE
        End If
        lngRootKey2 = HKEY_LOCAL_MACHINE

        If regDoes_Key_Exist(lngRootKey, Microsoft4 & "\" & My_Extension_Register) = False Then
            ' create main key
            regCreate_A_Key(lngRootKey, Microsoft4 & "\" & My_Extension_Register)
        End If
        ' If the hidden key has child keys, or is already gone, DeleteSubKey throws inside
        ' RegDeleteKey. That helper reports the error itself, so this routine still ends normally.
        RegDeleteKey(lngRootKey, Microsoft4 & "\" & My_Hidden_Register)

Exit_Handler:
        Exit Sub
Err_Handler:
        MsgBox("Error Extend Evaluation Key. Error: " & Err.Description, , "Extend Evaluation Error")
        Resume Exit_Handler
    End Sub
    ''' <summary>
    ''' Returns the remaining evaluation count. Anything outside 0..Max_Number_Of_Converts becomes
    ''' 0. Example: with a maximum of 50, a stored 12 returns 12, while 60 or -3 return 0.
    ''' </summary>
    Public Function Check_The_Number_Of_Converts() As Short

        oCrypto.Keyword = Crypto_Keyword
        Dim iRight As Integer
        ' Val reads the leading number of the decrypted text and gives 0 for text that is not
        ' numeric, so a missing counter counts as zero uses left.
        iRight = CInt(Val(Get_Registration_Data(5)))

        If iRight < 0 Or iRight > Max_Number_Of_Converts Then
            Check_The_Number_Of_Converts = 0
        Else
            Check_The_Number_Of_Converts = CType(iRight, Short)
        End If

    End Function
    ''' <summary>
    ''' Reads the counter, subtracts one, stops at zero, writes it back and returns the new value.
    ''' Example: 3 becomes 2, and 0 stays 0. No error handler is set, so a stored value outside the
    ''' Short range raises an overflow to the caller.
    ''' </summary>
    Public Function Decrease_Eval_Contact_By_One() As Integer
        oCrypto.Keyword = Crypto_Keyword
        Dim iRight As Short
        iRight = CShort(Val(Get_Registration_Data(5)))
        iRight = CType(iRight - 1, Short)
        If iRight < 0 Then iRight = 0
        Set_Registration_Data(5, iRight)
        Decrease_Eval_Contact_By_One = iRight
    End Function
    ''' <summary>
    ''' Returns 2 when an unlock key is stored and oCDKey accepts it, and 1 when there is no unlock
    ''' key and the evaluation serial validates against the stored expiry. Every other outcome
    ''' returns 0, including a used-up counter and any error.
    ''' </summary>
    Public Function Check_For_License_Status() As Integer

        On Error GoTo Err_Handler
        Dim bolClearData, bolExtendEvaluation As Boolean

        Check_For_License_Status = 0

        ' The counter check is optional. When it is enabled, an exhausted or out-of-range counter
        ' decides the result before any key is examined.
        If bolCheckEvaluationCounter = True Then
            If Check_The_Number_Of_Converts() <= 0 Then
                Check_For_License_Status = 0
                Exit Function
            End If
        End If

        ' strStep records how far the check got, so the error message can show the last step
        ' reached.
        Dim strStep As String
        Dim Expire_Date As Date
        Dim Status As Integer
        Dim user_register2, Serial_Number1, Serial_Number_Key, Unlocked_Number_Key As String

        Serial_Number1 = Get_Registration_Data(1)
        strStep = "900007"

        user_register2 = Get_Registration_Data(2)
        strStep = "900008"

        ' A missing or unreadable expiry date falls back to Today, so the serial check below runs
        ' against the current date.
        If user_register2 = "" Then
            strStep = "900008a"
            Expire_Date = Today ' if there is no date, there is no problem...
        Else
            strStep = "900009"
            If IsDate(user_register2) Then
                strStep = "900010"
                Expire_Date = DateValue(user_register2)
            Else
                strStep = "900011"
                Expire_Date = Today
            End If
        End If

        strStep = "900012"
        oCDKey.Modulus = PRIME_GEN
        bolClearData = False
        bolExtendEvaluation = True

        strStep = "900015"
        Serial_Number_Key = Get_Registration_Data(500)
        Unlocked_Number_Key = Get_Registration_Data(501)

        ' An unlock key takes priority. When one is stored, the result is decided here, the expiry
        ' date is not used, and the evaluation path below is skipped.
        If Len(Unlocked_Number_Key) = 0 Then
        Else
            ' The unlock check passes a fixed far-future date, so an accepted unlock key does not
            ' expire through this call. A Status of 0 means the key was accepted.
            Status = oCDKey.Status(Serial_Number1, Unlocked_Number_Key, CDate("1/01/2100"), Serial_Number_Key)
            strStep = "900016"
            If Status = 0 Then
                Check_For_License_Status = 2
                Exit Function
            End If
            Check_For_License_Status = 0
            Exit Function
        End If

        strStep = "900012a"
        ' Checks the evaluation serial with the same inputs that Create_Hidden_Registry_Keys used
        ' to build it: strMaster1, the expiry date and Crypto_Keyword.
        Status = oCDKey.Status(strMaster1, Serial_Number1, Expire_Date, Crypto_Keyword)
        strStep = "900013"
        If Status = 0 Then
            Check_For_License_Status = 1
        Else
            Check_For_License_Status = 0
        End If
Exit_Handler:
        Exit Function

Err_Handler:
        MsgBox("Error " & strStep & " on Check for License Status. Error: " & Err.Description, , "Check for License Status.")
        Resume Exit_Handler
    End Function
    ''' <summary>
    ''' Returns the whole days from Today to the stored expiry date, never less than 0. A missing or
    ''' unparsable date counts as Today, which gives 0.
    ''' </summary>
    Public Function Days_Until_Expiration() As Integer
        On Error GoTo Err_Handler
        Dim strStep As String
        Dim Expire_Date As Date
        Dim user_register2 As String
        Dim Dif As Integer
        user_register2 = Get_Registration_Data(2)
        If user_register2 = "" Then
            strStep = "900008a"
            Expire_Date = Today ' if there is no date, there is no problem...
        Else
            strStep = "900009"
            If IsDate(user_register2) Then
                strStep = "900010"
                Expire_Date = DateValue(user_register2)
            Else
                strStep = "900011"
                Expire_Date = Today
            End If
        End If

        ' Example: an expiry ten days ahead gives 10. An expiry today or in the past gives 0 or
        ' less, which the next line turns into 0.
        Dif = CInt(DateDiff(DateInterval.Day, Today, Expire_Date))
        If Dif < 1 Then Days_Until_Expiration = 0 Else Days_Until_Expiration = Dif
Exit_Handler:
        Exit Function
Err_Handler:
        MsgBox("Error " & strStep & " on Days_Until_Expiration. Error: " & Err.Description)
        Resume Exit_Handler

    End Function

    ''' <summary>
    ''' Uses BringToFront, which only raises the form to the front of the z-order; it does not make
    ''' the window stay on top of other windows.
    ''' </summary>
    Public Sub StayOnTop(ByRef frm As Form)
        'called by any form
        frm.BringToFront()
    End Sub

End Module
