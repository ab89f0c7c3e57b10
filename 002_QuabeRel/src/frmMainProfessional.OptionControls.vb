' Declares the main form's option checkboxes, text boxes, labels and one button as public
' WithEvents fields, so any handler in this partial class marked with Handles is attached once a
' control is assigned to its field.
Option Strict Off
Option Explicit On

Imports System
Imports System.Drawing
Imports System.Drawing.Printing
Partial Friend Class frmMainProfessional
#Region "Windows Form Designer generated code"
    ''' <summary>
    ''' Reassigning a WithEvents field detaches its Handles handlers from the old control and
    ''' attaches them to the new one.
    ''' </summary>
    Public WithEvents chkAddPhoneNumberToActivity As System.Windows.Forms.CheckBox
    Public WithEvents chkEnablePrivateActivities As System.Windows.Forms.CheckBox
    Public WithEvents chkAddNameToEvent As System.Windows.Forms.CheckBox
    Public WithEvents chkConvertAlarms As System.Windows.Forms.CheckBox
    Public WithEvents chkConvertMeetings As System.Windows.Forms.CheckBox
    Public WithEvents chkConvertCalls As System.Windows.Forms.CheckBox
    Public WithEvents chkConvertToDo As System.Windows.Forms.CheckBox
    Public WithEvents chkAddDateToSubject As System.Windows.Forms.CheckBox
    Public WithEvents lblACTUsername As System.Windows.Forms.Label
    Public WithEvents chkAddCompanyName As System.Windows.Forms.CheckBox
    Public WithEvents txtAdminUsername As System.Windows.Forms.TextBox
    Public WithEvents QuickCustomMap As System.Windows.Forms.Button
    Public WithEvents chkAddCountryCode As System.Windows.Forms.CheckBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents chkCompaniesConvertEnabled As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A TextBox holds text, so with Option Strict Off an implicit numeric conversion of this size
    ''' compiles but can fail at run time on non-numeric input.
    ''' </summary>
    Public WithEvents txtBodyTextMaxSize As System.Windows.Forms.TextBox
    Public WithEvents lblMaxHistory As System.Windows.Forms.Label
#End Region

End Class
