Option Explicit On
''' <summary>
''' The licensing parameters that Melritra54123's properties set, and the state that the
''' registration routines and forms share.
''' </summary>
Module Common_GLobals

    Public Structure Counter_Structure
        Dim Prime_Number_To_Use As Integer
        Dim Quantity_Of_Counter As Integer
    End Structure

    Public bolSilentMode As Boolean
    Public oCrypto As New CryptoX
    Public oCDKey As New CDKey
    Public Crypto_Keyword As String
    Public strMaster1 As String
    Public strSubmaster1 As String
    Public PRIME_GEN As Integer
    Public My_Hidden_Register As String
    Public My_Extension_Register As String
    Public Max_Number_Of_Converts As Integer
    Public Product_Identification_Number As Integer
    Public Software_Heading As String
    Public Our_Registration_Page As String
    Public Our_Product_Version_Number As String
    Public strSupportEmailAddress As String
    Public Our_Purchase_Page As String
    Public bolLocalMachine As Boolean
    Public bolCheckEvaluationCounter As Boolean
    Public Our_Remote_Host As String
    Public Our_Remote_Port As Integer
    Public Number_Of_Evaluation_Days As Integer
    Public Counter_Array(3) As Counter_Structure
    ' Set by frmActivationError: 1 try again, 2 register manually, 3 ignore and quit.
    Public Activation_Error_Action As Integer

End Module
