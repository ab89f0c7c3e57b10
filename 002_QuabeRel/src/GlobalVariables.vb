Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Act.Framework
Imports Act.Framework.ActFramework
Imports Act.Framework.Items
Imports Act.Framework.Base
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Microsoft.Win32


''' <summary>
''' Everything in a Module is shared: one copy per process, reachable unqualified from any file in
''' this namespace. Option Strict Off lets the many As Object fields below be used late-bound, so
''' member names called on them are checked only at run time.
''' </summary>
Module GlobalVariables
#Region "Declare Global variables"
    Public Const Crypto_Keyword_For_Licenses As String = "LICENSE_CRYPTO_KEY_PLACEHOLDER"                              'Purpose: To convert license purchase keys to valid encryption
    Public bolValidLicense As Boolean
    'This is for license purpose
    Public iNumber_Of_Integrated_Contacts As Integer
    Public bolCancelConversion As Boolean
    Public outContact As Object
    Public Const iReopenLimit As Integer = 200
    Public Const iMaxDatabases As Integer = 300
    Public strLastUserIDAccessed As String
    Public ACTFM As Act.Framework.ActFramework
    Public ACT_Contact_List As Act.Framework.Contacts.ContactList

    ''' <summary>
    ''' Every member has an explicit number, so listing order has no effect and only the numbers
    ''' identify a choice. A new User_Specific_Database_Structure starts with iFilteringType 0,
    ''' which is ConvertAllContacts.
    ''' </summary>
    Public Enum ContactFilterType
        ConvertAllContacts = 0
        ConvertCalendarOnly = 1
        ConvertGroupsOnly = 2
        ConvertFromFile = 5
        ConvertFromLookup = 6
        DonotConvert = 7
        ConvertOnlyPrivate = 3
        ConvertOnlyCalendarAndTodos = 4
    End Enum

    ''' <summary>
    ''' Outlook user property types. Text, number and date keep the numbers stored in Outlook_Fields
    ''' (1, 3 and 5); the others follow Outlook's own numbers where it has them.
    ''' </summary>
    Public Enum Olly_Fields
        olText = 1
        olNumber = 3
        olDate = 5
        olBoolean = 6
        olDuration = 7
        olPercent = 12
        olCurrency = 14
        olDateTime = 15
        olSmartDate = 16
    End Enum

    Public Our_License_Manager As melvaRex.Melritra54123
    Public Software_Heading As String
    Public Reseller_Page_Name As String

    ''' <summary>
    ''' No explicit values, so the members are numbered 0 to 5 in listing order. Inserting or
    ''' reordering a member changes the number of every member after it, and any number saved
    ''' earlier would then read as a different comparer.
    ''' </summary>
    Public Enum LookupComparer
        Field_Value
        Empty_Value
        Non_Empty_Value
        Greate_Than
        Less_Than
        Equal_To
    End Enum

    ''' <summary>
    ''' The values 1, 7 and 8 are the same codes listed for DB_Fields.Field_Type. As with
    ''' IndexTableType, the default 0 matches no member.
    ''' </summary>
    Public Enum ACT_Field_Types
        ACT_Character = 1
        ACT_Number = 7
        ACT_Currency = 8
        ACT_DateTime = 12
        ACT_Date = 10
        ACT_Time = 11
    End Enum

    ''' <summary>
    ''' Each record kind owns its own block of numbers: Companies 1 to 3, Contacts 5 to 7, Calls 10
    ''' to 12, and so on up to 60, with unused numbers between the blocks. An unassigned value is 0,
    ''' which is none of these members.
    ''' </summary>
    Public Enum ItemsToAddOrDelete
        ACTCompany_ADD = 1
        ACTCompany_Delete = 2
        ACTCompany_Update = 3
        ACTContact_ADD = 5
        ACTContact_Delete = 6
        ACTContact_Update = 7
        ACTCall_ADD = 10
        ACTCall_Delete = 11
        ACTCall_Update = 12
        ACTMeeting_ADD = 15
        ACTMeeting_Delete = 16
        ACTMeeting_Update = 17
        ACTTodo_ADD = 20
        ACTTodo_Delete = 21
        ACTTodo_Update = 22
        ACTOpportunity_Delete = 25
        ACTNote_Delete = 30
        ACTNote_Update = 31
        ACTHistory_Delete = 35
        ACTHistory_Update = 36
        OutlookContact_Delete = 40
        OutlookJournal_Delete = 45
        OutlookCalendar_Delete = 50
        OutlookTask_Delete = 55
        OutlookCompany_Delete = 60
    End Enum

    ''' <summary>
    ''' No member has the value 0, which is what an unassigned variable of this type holds, so such
    ''' a variable matches none of the four tables.
    ''' </summary>
    Public Enum IndexTableType
        iContactsAndCompanies = 1
        iJournal = 2
        iCalendar = 3
        iTasks = 4
    End Enum

    Public Enum Updater_DB_Contacts
        Update_Contacts_Date = 1
        Update_Activities_Date = 2
        ''' <summary>
        ''' 3 equals 1 Or 2, so a bitwise test of this value against either single date choice also
        ''' comes out non-zero.
        ''' </summary>
        Update_Contacts_And_Activities_Date = 3
    End Enum

    Public Structure ACT_Users
        Public strUsername As String
        Public strUniqueID As String
    End Structure

    Public Structure Opportunity_Product_Structure
        Public strName As String
        Public strItemNumber As String
        Public Quantity As Double
        Public UnitCost As Double
        Public AdjPrice As Double
        Public Discount As Double
        Public Subtotal As Double
        Public UnitPrice As Double
        Public EditDate As Date
        Public CreateDate As Date
        Public iOrderToList As Integer
    End Structure

    Public Structure Attachment_Record
        Public strAttachmentName As String
        Public strAttachment_Type As Integer
        Public strID As String
    End Structure

    Public Structure Custom_Fileas_Field
        Public Field_Name As String
        ''' <summary>
        ''' Field_ID is a String here but an Integer in DB_Fields. Matching the two needs a
        ''' conversion, and with Option Strict Off that conversion happens implicitly, with no
        ''' compile-time warning.
        ''' </summary>
        Public Field_ID As String
    End Structure

    Public Structure Contact_Folders_Processing_Options
        Public EntryID As String
        Public StoreID As String
        Public Query_Type As Integer                                                                                        '0 = Folders, 1 = Store
        Public Query_String As String                                                                                       'The User entered query string
        Public Query_Subgroups As Integer                                                                                   '0 = exclude subgroup matches, 1 = include in query
    End Structure
    Public Structure Record_To_Be_Deleted
        Public strACTID As String
        Public iACTType As ItemsToAddOrDelete
        Public ACTRegarding As String
        Public strContactName As String
        Public strOutlookEntryID As String
    End Structure

    ''' <summary>
    ''' A new record starts with New_Record False and both update dates at Date.MinValue, which is
    ''' earlier than any real edit date.
    ''' </summary>
    Public Structure Outlook_ID_Record
        Public New_Record As Boolean
        Public ACT_UniqueID As String
        Public ACT_ContactID As String                                                                                       'This could be the groupID for companies
        Public ACT_Update_Date As Date
        Public EntryID As String
        Public Outlook_Update_Date As Date
        Public strAttachment_Name As String
        Public ContactName As String
    End Structure
    Public Structure DB_Fields
        Public Field_Name As String
        Public Field_ID As Integer                                                                                           '1 - Unique ID field, 2 - Create timestamp, 3 - Edit timestamp, 25 - Company ect.
        Public Field_Type As Short                                                                                           '1 - Character text field, 7 - Integer number, 8 - Decimal number
        Public Outlook_Correspondent As String                                                                              'Field name that matches this field name in Outlook
    End Structure

    Public Structure Database_Settings
        Public strDatabasePath As String
        Public strAdminUsername As String
        Public strAdminPassword As String
        Public bolClearRecordBeforeUpdate As Boolean
        Public bolIgnoreUpdateDates As Boolean
        Public iConvertGroupsToCategories As Integer
        Public bolTransferSecondaryContacts As Boolean
        Public bolMergeAddressLines As Boolean
        Public bolUseCompanyName As Boolean
        Public strSaveAsSetting As String
        Public iSaveAsSetting As Integer
        Public bolConvertHistory As Boolean
        Public strHistoryHeading As String
        Public bolConvertNotes As Boolean
        Public strNotesHeading As String
        Public bolConvertSalesOpportunities As Boolean
        Public strSalesHeading As String
        Public bolConvertAttachments As Boolean
        Public bolIgnoreAttachmentsWithExtension As Boolean
        Public bolIgnoreRecordsWithAttachments As Boolean
        Public bolAddNotesOwner As Boolean
        Public strOutlookProfileName As String
        Public strOutlookProfilePassword As String
        Public bolJournal_Ignore_Attachments As Boolean
        Public strJournal_Ignore_Attachments_Extensions As String
        Public bolEnable_Activities_Categories As Boolean
        Public bolAreaCodeDefaultEnabled As Boolean
        Public strAreaCodeToUse As String
        Public bolMergePhoneNumbers As Boolean
        Public strExtensionPhone As String
        Public bolAddCountryCode As Boolean
        Public strCountryCode As String
        Public strHyphenToAdd As String
        Public bolRemoveAreaCodeLeadingZeroes As Boolean
        ''' <summary>
        ''' An array inside a structure is a reference. Copying a Database_Settings value shares
        ''' this array: changing an element is seen through both copies, while a ReDim on one copy
        ''' gives only that copy a new array.
        ''' </summary>
        Public strRemoveAreaCodeLeadingZeroesException() As String
    End Structure

    ''' <summary>
    ''' A value type: every assignment or ByVal argument copies all of its fields, and updating the
    ''' copy leaves the original untouched. Only the As Object members end up shared, because they
    ''' are references.
    ''' </summary>
    Public Structure User_Specific_Database_Structure
        Public bolMounted_Folders As Boolean                                                                                 'Is this user's database and contact folders previously mounted
        Public strContactFolderEntryID As String                                                                             'The EntryID for the contact folder of this user
        Public strContactFolderStoreID As String                                                                             'The ContactFolders store assoicated with above ^^^
        Public bolContactsValidFolder As Boolean                                                                             'Is the contacts entryid a valid folder?
        Public User_Contacts_Database As String
        Public dContacts_Updater_Date As String                                                                             'This is only for using for the updater because all records need to be updated - not just the records modified since the last update.
        Public bolContactsUpdaterEnabled As Boolean
        Public strMeetingsCallsFolderEntryID As String                                                                       'Folder where all meetings and calls will be copied to
        Public strMeetingsCallsFolderStoreID As String
        'Attachments will the following options
        Public bolAttachmentsCopyAllToDestination As Boolean
        Public strAttachmentsSourceFolder As String                                                                          'Source folder for attachments
        Public strAttachmentsDestinationFolder As String                                                                     'Destination folder for attachments
        'Previous entries were for ACT
        Public strActivitiesDatabaseName As String                                                                           'Database name where Activities data will be saved within ACT
        Public iCallsWhereToGo As Integer
        Public strTasksFolderEntryID As String
        Public strTasksFolderStoreID As String
        Public strTasksDatabaseName As String
        Public strACTUniqueID As String                                                                                      'User's LoginID in ACT
        Public strACTUsername As String                                                                                      'Username Field in ACT
        Public strACTUsernameLogin As String                                                                                 'Username Login in ACT...  supervisor
        Public strACTUserPassword As String                                                                                  'Password in ACT for this user
        Public bolIncludePrivateActivities As Boolean
        Public iFilteringType As ContactFilterType
        Public strDatabaseQuery As String
        Public bolIncludePrivateContacts As Boolean                                                                          'Include Private Contacts for non administrator
        Public bolMatchManagerField As Boolean
        'Groups will contain the following options
        Public strGroupID As String
        Public bolGroupMatchToOutlook As Boolean
        Public bolGroupRemoveCorrespondingOutlookActivities As Boolean
        Public bolGroupRemoveOnlyA2OCreatedItems As Boolean
        Public bolIncludeSubgroups As Boolean
        'Filename This will contact the following options
        Public strFilenameAsContactInput As String
        Public bolFilenameMatchToOutlook As Boolean
        Public bolFilenameRemoveCorrespondingOutlookActivities As Boolean
        Public bolFilenameRemoveOnlyA2OCreatedItems As Boolean
        Public iFilenamePostProcessing As Integer                                                                            '0 (Convert to Contact and Distribute) 1 (Match and Convert) 0 - leave records alone
        'Lookup will contain the following options
        Public strLookupACTFieldID As String
        Public strLookupACTFieldType As String
        Public strLookupFieldName As String
        ''' <summary>
        ''' Left unset, this holds 0, which is Field_Value.
        ''' </summary>
        Public iLookupComparer As LookupComparer
        Public strLookupFieldValue As String
        Public bolLookupMatchToOutlook As Boolean
        Public bolLookupRemoveCorrespondingActivities As Boolean
        Public bolLookupRemoveOnlyA2OCreatedItems As Boolean
        'Statistics
        Public Statistics As Conversion_Statistic
        'Activities Conversion Enablement
        Public bolConvertCalls As Boolean
        Public bolConvertMeetings As Boolean
        Public bolConvertTodos As Boolean
        Public bolConvertAlarms As Boolean
        Public bolConvertClearedActivities As Boolean
        Public bolConvertOpportunities As Boolean
        'Modify Object Enablement
        Public bolModifyCalendar As Boolean
        Public bolModifyTasks As Boolean
        'Modify Object Options
        Public bolAddNameToEvent As Boolean
        Public bolAddPhoneNumberToActivity As Boolean
        Public bolAddDateToSubjectLine As Boolean
        Public bolAddCompanyName As Boolean
        Public bolAddOwner As Boolean
        Public bolExcludeMyRecordModifications As Boolean
        'Tagging options
        Public bolTagCalls As Boolean
        Public strTagCallsText As String
        Public bolTagMeetings As Boolean
        Public strTagMeetingsText As String
        Public bolTagTodos As Boolean
        Public strTagTodosText As String
        Public bolTagOpportunities As Boolean
        Public strTagOpportunitiesText As String
        Public bolAbreviateTags As String
        'Enable activities updater
        Public bolActivityDateFilterEnabled As Boolean
        Public dActivityDateFilter As Date
        Public bolActivityUpdaterEnabled As Boolean
        Public dActivityUpdaterDate As Date
        'This variable is used to determine whether this user has been process without having to iterate through the for loop in the UpdateOutlook Calendars function.
        Public bolThisUserHasBeenProcessed As Boolean
        'New Variable for Conversion
        Public iUserFileAsCustomSetting As Integer
        Public strUserFileasBuildString As String
        Public iHistorySelectionFilter As Integer                                                                            '0 - Convert All, 1 filter out records without modificiation dates, 2 - filtered all modifications before a selected date
        Public bolNotesHistoryFilter As Boolean
        Public dNotesHistoryFilterDate As Date
        'Additional Convert History to Body Text enahancement
        Public bolConvertNotesHistoryToBodyTextEnabled As Boolean
        Public bolBodyTextAddOwnerToSubjectLine As Boolean
        Public iBodyTextMaxHistoryItems As Integer                                                                            'Set at 100
        Public bolBodyTextEmbeddAttachmentLinks As Boolean
        'Sync Options
        Public iSyncDominantDatabase As Integer
        Public bolSyncContacts As Boolean
        Public bolSyncContactsAddNewOutlookToACT As Boolean                                                                   'Add new contacts from Outlook into ACT
        Public bolSyncContactsRemoveACTWhenRemovedInOutlook As Boolean                                                        'Delete corresponding ACT contact WHEN record is delete from Outlook
        Public bolSyncContactsRemoveOutlookWhenRemovedInACT As Boolean                                                        'Delete corresponding outlook contact when deleted in ACT
        Public bolSyncContactsUpdateACTFromOutlook As Boolean                                                                 'Update ACT Contact from Outlook
        Public iContactSyncCounter As Integer                                                                                'Counts how many contact records were added
        Public bolSyncCompanies As Boolean
        Public bolSyncCompaniesAddNewOutlookToACT As Boolean                                                                  'Add new contacts from Outlook into ACT
        Public bolSyncCompaniesUpdateACTFromOutlook As Boolean                                                                'Update ACT Contact from Outlook
        Public bolSyncCompaniesRemoveACTWhenRemovedInOutlook As Boolean                                                       'Delete corresponding ACT contact WHEN record is delete from Outlook
        Public bolSyncCompaniesRemoveOutlookWhenRemovedInACT As Boolean
        Public iCompanySyncCounter As Integer
        Public bolSyncTasks As Boolean
        Public iTasksSyncCounter As Integer
        Public bolSyncTasksAddNewOutlookToACT As Boolean
        Public bolSyncTasksUpdateACTFromOutlook As Boolean
        Public bolSyncTasksRemoveACTWhenRemovedInOutlook As Boolean
        Public bolSyncTasksRemoveOutlookWhenRemovedInACT As Boolean
        Public bolSyncCalendar As Boolean
        Public iCalendarSyncCounter As Integer
        Public bolSyncCalendarAddNewOutlookToACT As Boolean
        Public bolSyncCalendarUpdateACTFromOutlook As Boolean
        Public bolSyncCalendarRemoveACTWhenRemovedInOutlook As Boolean
        Public bolSyncCalendarRemoveOutlookWhenRemovedInACT As Boolean
        Public bolSyncJournal As Boolean
        Public iJournalSyncCounter As Integer
        Public bolSyncJournalRemoveACTWhenRemovedInOutlook As Boolean
        Public bolSyncJournalRemoveOutlookWhenRemovedInACT As Boolean
        Public bolSyncJournalAddToACTFromOutlook As Boolean
        Public bolSyncJournalUpdateFromOutlook As Boolean
        'Temporary Holding Variables for information to add
        Public CurrentContact As Object
        Public CurrentActivity As Object
        Public CurrentNote As Object
        Public CurrentHistory As Object
        'introduced in version 6.0 errata 1, following items will be declared 
        'in safefunctions.automatically eliminating extra function calls. this works
        Public CurrentCompany As Object
        Public CurrentOpportunity As Object
    End Structure

    Public Structure Build_Structure
        Public strACTVariable As String
        Public strACTVariableString As String
        Public strACTFullVariableString As String
        Public strACTValue As String
        ' Introduced in 10.4a to match data types in outlook to the value formated by ACT. In the past 123 synchronize converted everything
        ' To a string variable, however values such  as numbers get left formatted without the decimal if that value is empty or a zero
        ' rather then string, for these if the value is zero it should be zero instead of a zero format.
        Public strACTOutlookInternalVariableName As String
        Public bolStandardField As Boolean
    End Structure

    Public Structure User_Name_And_ID
        Public strUserName As String
        Public strUserUniqueID As String         ' Will show the database ID
    End Structure
    ''' <summary>
    ''' This structure is held inline in User_Specific_Database_Structure.Statistics. Counting
    ''' through a copy of the parent, such as Current_User_Database_Settings, changes that copy's
    ''' counters only. A new instance has every counter at 0 and every Begin and End date at
    ''' Date.MinValue.
    ''' </summary>
    Public Structure Conversion_Statistic
        Public iNumberOfContacts As Integer
        Public iTotalContactsAnalyzed As Integer                                                                             'The total number of contact items selected in Outlook to process.
        Public iTotalActivitiesAnalyzed As Integer                                                                           'The total number of activtities from ACT evaluated.
        Public iTotalCompaniesAnalyzed As Integer                                                                            'The total number of companies to analyze
        Public iMeetingsChecked As Integer
        Public dActivitiesConversionBegin As Date
        Public dActivitiesConversionEnd As Date
        Public iACTCalendarUpdated As Integer
        Public iACTCalendarAdded As Integer
        Public iACTCalendarRemoved As Integer
        Public iACTCalenderNumberChecked As Integer                                                                          'This can be calculated from the number of contacts. Leaving here just incase.
        Public iOutlookCalendarUpdated As Integer
        Public iOutlookCalendarAdded As Integer
        Public iOutlookCalendarRemoved As Integer
        Public iOutlookCalendarChecked As Integer                                                                            'Number of outlook items processed.
        Public dContactConversionBegin As Date
        Public dContactConversionEnd As Date
        Public iACTContactsAdded As Integer
        Public iACTContactsUpdated As Integer
        Public iACTContactsRemoved As Integer
        Public iACTContactsNumberChecked As Integer
        Public iOutlookContactsAdded As Integer
        Public iOutlookContactsUpdated As Integer
        Public iOutlookContactsRemoved As Integer
        Public dCompaniesConversionBegin As Date
        Public dCompaniesConversionEnd As Date
        Public iACTCompaniesAddedToOutlook As Integer
        Public iACTCompaniesUpdatedToOutlook As Integer
        Public iACTCompaniesRemovedFromOutlook As Integer
        Public iACTCompaniesNumberChecked As Integer
        Public iOutlookCompaniesAdded As Integer
        Public iOutlookCompaniesUpdated As Integer
        Public iOutlookCompaniesRemoved As Integer
        Public dJournalConversionBegin As Date
        Public dJournalConversionEnd As Date
        Public iJournalAdded As Integer
        Public iJournalUpdated As Integer                                                                                    'iACTJournalUpdated -> renamed to iJournalUpdated because iJournalAdded & iJournalUpdated are the same because journal items can't be updated
        Public iJournalRemoved As Integer
        Public iJournalNumberChecked As Integer
        Public iTasksNumberChecked As Integer
        Public iACTTasksUpdated As Integer
        Public iACTTasksAdded As Integer
        Public iACTTasksRemoved As Integer
        Public iOutlookTasksUpdated As Integer
        Public iOutlookTasksAdded As Integer
        Public iOutlookTasksRemoved As Integer
    End Structure
    Public Structure Member_Record                                                                                           'This will store the ACPolls member records
        Public strMemberName As String                                                                                       'Username of this User
        Public strMemberCompany As String                                                                                    'Company of this user
        Public strMemberID As String                                                                                         'UserID of this user in the database
    End Structure

    Public Structure Field_Conversion_Record                                                                                 'This is to match ACT fields to Outlook fields
        Public ACT_Field_ID As String                                                                                        'ACT Field Number
        Public ACT_Field_Name As String                                                                                      'ACT Field Name
        Public Outlook_Field_Name As String                                                                                  'Outlook Field Name
        Public Outlook_Field_Type As String                                                                                  'Field Type Parsed when populated with data
        Public User_Defined As Boolean
    End Structure
    Public Structure Group_Name_Record
        Public Parent_Group_Name As String
        Public Parent_Group_ID As String
    End Structure

    Public Structure History_Return_Data
        Public strHistory_Type_Description As String
        Public strHistory_String_Description As String
    End Structure

    ''' <summary>
    ''' Check bolFoundModificationDate before using the date. A new instance holds Date.MinValue, 1
    ''' January 0001, which lies before d_ACT_BeginDate.
    ''' </summary>
    Public Structure Modification_Date_Status
        Public dModification_Date As Date                                                                                       'This will be the date that will be looked up
        Public bolFoundModificationDate As Boolean                                                                      'Flag to see if it was found. This is returned from the lookup date procedure
    End Structure

    Public Structure Login_Record
        Public bolLoginSuccess As Boolean                                                                                'True = Successfully logged in.
        Public bolLoginPasswordChanged As Boolean                                                                        'True the administrator has change the user's password
        Public strUsername As String                                                                                     'User's username
        Public strPassword As String                                                                                     'User's assigned password
    End Structure

    Public Structure Phone_Number_Structure
        Public strCountryCode As String
        Public strPhoneNumber_Unformatted As String
        Public strPhoneNumber_Formatted As String
        Public strExtension As String
    End Structure

    Public Structure StructBackgroundOptions
        Public bolUserAllSettings As Boolean
        Public bolUseFileSettings As Boolean                                                                         'Option this option set by the calling program or in file
        Public strInputFile As Boolean
        Public strLoginId As String                                                                                  'This is selected at Database start
    End Structure

    Public Structure Purchase_Link_Record
        Public strReseller_Name As String                                                                            'Store the username here
        Public strReseller_Home_Page As String                                                                       'Link to our home page
        Public strReseller_Product_Page As String                                                                    'This will direct them to purchase
        Public strReseller_Purchase_Page_1_Users As String                                                           'Store 1 user purchase link as well
        Public strReseller_Purchase_Page_3_Users As String                                                           'Store the 3 user purchase link
        Public strReseller_Purchase_Page_5_Users As String                                                           'Store the 5 user purchase link
        Public strReseller_Purchase_Page_10_Users As String                                                          'Store the 10 user purchase link
        Public strReseller_Purchase_Page_25_Users As String                                                          'Store the 25 user purchase link
        Public strReseller_Purchase_Page_50_Users As String                                                          'Store the 50 user purchase link
        Public strReseller_Purchase_Page_100_Users As String                                                         'Store the 100 user purchase link
        Public strReseller_Purchase_Page_Large_Users As String                                                       'Store the large number of user purchase link
        Public iNumberOfUsersLicensed As Integer                                                                     'Number of user currently licensed for
    End Structure

    'Contact Variables
    '-----------------
    Public Const Our_Purchase_Page As String = "http://www.product.example/purchase.htm"
    Public Const Our_Product_Page As String = "http://www.product.example"
    Public Const Home_Page As String = "http://www.product.example"
    Public Const Our_Registration_Page As String = "http://www.product.example/manual-registration-form.htm"
    ''' <summary>
    ''' A field declared with New is built by the module's shared initialisation before first use.
    ''' It is one form instance shared by every caller.
    ''' </summary>
    Public frmStatusFormDisplay As New frmStatusForm
    Public Installation_Directory As String
    Public Working_Directory As String
    'Library Switching Variables
    Public bolDebug_Mode As Boolean                                                                                          'Logic changed to false during production
    Public rstContactSyncDB As Object
    Public rstActivitiesSyncDB As Object
    Public rstTasksSyncDB As Object
    Public rstOpportunitiesSyncDB As Object
    Public rstUsers As Object
    Public outTask As Object
    Public outAppointment As Object
    Public SafeUtil As Object
    Public Number_Of_New_Contacts As Integer

    Public Current_Database_Settings As Database_Settings
    ''' <summary>
    ''' Arrays declared here without a size are Nothing until their first ReDim, so indexing one
    ''' earlier throws NullReferenceException. Each paired Total_ integer starts at 0 and is kept
    ''' apart from the array's length, so both have to change together when entries are added or
    ''' removed.
    ''' </summary>
    Public User_Quick_Look_Array() As User_Name_And_ID                                                                       'Array to cycle through quickly when identifing users in  the master table
    Public Total_Quick_User_Name_And_ID_Array As Integer                                                                          'Total number of users in the array
    Public Attachments_Not_To_Include() As String
    Public Total_Attachments_Not_To_Include As Integer
    Public Total_Build_Items As Integer
    Public User_Database_Settings() As User_Specific_Database_Structure
    Public Total_User_Database_Settings As Integer
    ''' <summary>
    ''' Assigning an element of User_Database_Settings to this variable copies the whole structure,
    ''' including the nested Statistics counters. Changes made here stay in the copy until it is
    ''' assigned back to the array slot. The As Object members, such as CurrentContact, are copied
    ''' as references, so both places still point at the same objects.
    ''' </summary>
    Public Current_User_Database_Settings As User_Specific_Database_Structure
    Public FileAsBuildStructure() As Build_Structure
    Public Opportunity_Product_List() As Opportunity_Product_Structure
    Public Total_Opportunity_Products As Integer
    Public Attachments_Converted() As Attachment_Record
    Public Total_Attachments_Converted As Integer
    Public Records_To_Be_Deleted() As Record_To_Be_Deleted
    Public Total_Records_To_Be_Deleted As Integer
    Public Custom_Fileas_Fields() As Custom_Fileas_Field
    Public Total_Custom_FileAs As Integer
    Public Group_Contacts() As System.Guid
    Public Total_Group_Contacts As Integer
    Public Group_Activities() As System.Guid
    Public Total_Group_Activities As Integer
    Public Parent_Groups() As Group_Name_Record
    Public Total_Parent_Groups As Integer
    Public ACT_Users_All() As ACT_Users
    Public Total_Number_Of_Users As Integer
    Public BackgroundOptions As StructBackgroundOptions
    'License variables
    Public Reseller_Pages As Purchase_Link_Record                                                                         'Store all the enabled links on this structure
    Public Trial_Period_Left As Short
    Public bolTemporary_License As Boolean                                                                                'Temporary license is set from IsRegistered if a manual license has been entered.
    Public ACT_Admin_Username As String                                                                                   'This is used for license purposes.
    Public ACT_Admin_Password As String
    Public bolFirstTimeUp As Boolean
    Public iMaxNumberOfUsers As Integer
    'License variables - End
    Public Const adUseServer As Integer = 2
    ''' <summary>
    ''' Together with adUseServer these are ADO's CursorLocationEnum values. They let CursorLocation
    ''' be set on the recordsets, which are held As Object.
    ''' </summary>
    Public Const adUseClient As Integer = 3
    'END COPIED FROM MDL_COMMON

    'Outlook Variables
    Public Fields_To_Convert() As DB_Fields
    Public iNumber_Of_Fields As Integer
    Public Outlook_Fields_To_Convert() As Field_Conversion_Record
    Public iNumber_Outlook_Fields As Integer
    Public iNumber_Of_User_Defined_Outlook_Fields As Integer
    Public gOutlookApplication As Object
    Public gOutlookNamespace As Object
    Public oContacts As Object
    Public oContactItemsInFolder As Object
    Public oContactFilteredItemsInFolder As Object
    Public oContactOOM As Object
    Public oTasks As Object
    Public oTaskItemsInFolder As Object
    Public oTaskItemsRestricted As Object
    Public oAppointments As Object
    Public oAppointmentItemsInFolder As Object
    Public oAppointmentItemsRestricted As Object
    Public oOpportunitiesItemsRestricted As Object
    Public MapiContactFolder As Object
    Public MapiContactRecordset As Object
    Public MapiCalendarFolder As Object
    Public MapiCalendarRecordset As Object
    Public MapiTasksFolder As Object
    Public MapiTasksRecordset As Object
    Public oEmailFolder As Object
    Public oEmailFolderOwner As Object
    Public SafeEmailConversionObject As Object
    Public bolCalledFromACTIcon As Boolean
    Public bolCalledFromACTMinimumMessages As Boolean
    Public bolBackgroundProcessing As Boolean
    Public bolBackgroundConvertFromFile As Boolean
    Public strBackgroundFilename As String
    Public bolBackgroundFilenameFullSync As Boolean
    Public iBackgroundFilenameFullSyncFileAction As Integer
    Public bolBackgroundVerbose As Boolean
    Public bolBackgroundIDProcessing As Boolean                                                                              'Holds the true/false value if a specific ID is selected when processing
    Public strBackgroundIdToProcess As String                                                                                'Holds the specific user ID for the record to process
    Public bolBackgroundGUIDProcessing As Boolean                                                                            'Holds true/false value if GUID is being used when certian records are processed
    Public strBackgroundGUIDToProcess As String                                                                              'Holds the actual value of the GUID ID of the user
    Public bolTestOutlookObjectModel As Boolean                                                                              'Enables the testing of the outlook object model before conversion begins
    Public bolUseMapiTables As Boolean                                                                                       'Variable to store the value on whether we want to process using the slow method from the object model, or MAPI which is faster.
    Public iProcessOption As Integer                                                                                         'This is for background processing to determine how emails will be processed (1 Inbox only, 2 all stores, 3 Inbox only incoming emails, 4 Inbox only outgoing categorized emails, 5 Categorized emails only all stores, 6 inbox only categorized emails )
    ''' <summary>
    ''' Connections built with this provider name need the ACE 12.0 OLE DB provider installed, with
    ''' the same bitness as the running process: a 64-bit process cannot load a 32-bit provider.
    ''' </summary>
    Public Const MainDataProvider As String = "Microsoft.ACE.OLEDB.12.0"
    'Outlook Variables
    Public MainSyncDBPath As String
    Public Activity_Number As Integer
    Public Tasks_Number As Integer
    Public NoteHistory As Integer
    Public bolFolderLimitationEnabled As Boolean
    'Declare interface (form) object
    Public frmMainInterface As frmMainProfessional
    Public frmSelectContactsInterface As frmSelectContacts

#End Region

#Region "Global Enumarations"

    'Field IDs of the ACT fields
    'Current highest Field ID number = 98
    'NewFieldID = highest Field ID + 1
    'MUST be updated anytime new fields are added to the software
    Public Const MAX_FIELDID As Short = 98
    'ContactItem
    Public Const CF_UniqueID As Short = 1
    Public Const CF_CreateTimestamp As Short = 2
    Public Const CF_EditTimestamp As Short = 3
    Public Const CF_MergeTimestamp As Short = 4
    Public Const CF_PublicPrivate As Short = 5
    Public Const CF_RecordManager As Short = 6
    Public Const CF_Company As Short = 25
    Public Const CF_Name As Short = 26
    Public Const CF_Address1 As Short = 27
    Public Const CF_Address2 As Short = 28
    Public Const CF_Address3 As Short = 29
    Public Const CF_City As Short = 30
    Public Const CF_State As Short = 31
    Public Const CF_Zip As Short = 32
    Public Const CF_Country As Short = 33
    Public Const CF_IDStatus As Short = 34
    Public Const CF_Phone As Short = 35
    Public Const CF_Fax As Short = 36
    Public Const CF_HomePhone As Short = 37
    Public Const CF_MobilePhone As Short = 38
    Public Const CF_Pager As Short = 39
    Public Const CF_Salutation As Short = 40
    Public Const CF_LastMeet As Short = 41
    Public Const CF_LastReach As Short = 42
    Public Const CF_LastAttempt As Short = 43
    Public Const CF_LetterDate As Short = 44
    Public Const CF_Unused1 As Short = 45
    Public Const CF_Title As Short = 46
    Public Const CF_Assistant As Short = 47
    Public Const CF_LastResults As Short = 48
    Public Const CF_ReferredBy As Short = 49
    Public Const CF_User1 As Short = 50
    Public Const CF_User2 As Short = 51
    Public Const CF_User3 As Short = 52
    Public Const CF_User4 As Short = 53
    Public Const CF_User5 As Short = 54
    Public Const CF_User6 As Short = 55
    Public Const CF_User7 As Short = 56
    Public Const CF_User8 As Short = 57
    Public Const CF_User9 As Short = 58
    Public Const CF_User10 As Short = 59
    Public Const CF_User11 As Short = 60
    Public Const CF_User12 As Short = 61
    Public Const CF_User13 As Short = 62
    Public Const CF_User14 As Short = 63
    Public Const CF_User15 As Short = 64
    Public Const CF_AltAddress1 As Short = 65
    Public Const CF_AltAddress2 As Short = 66
    Public Const CF_AltCity As Short = 67
    Public Const CF_AltState As Short = 68
    Public Const CF_AltZip As Short = 69
    Public Const CF_AltCountry As Short = 70
    Public Const CF_AltPhone As Short = 71
    Public Const CF_Name2 As Short = 72
    Public Const CF_Title2 As Short = 73
    Public Const CF_Phone2 As Short = 74
    Public Const CF_Name3 As Short = 75
    Public Const CF_Title3 As Short = 76
    Public Const CF_Phone3 As Short = 77
    Public Const CF_FirstName As Short = 78
    Public Const CF_LastName As Short = 79
    Public Const CF_Ext As Short = 80
    Public Const CF_FaxExt As Short = 81
    Public Const CF_AltPhoneExt As Short = 82
    Public Const CF_Phone2Ext As Short = 83
    Public Const CF_Phone3Ext As Short = 84
    Public Const CF_AsstTitle As Short = 85
    Public Const CF_AsstPhone As Short = 86
    Public Const CF_AsstExt As Short = 87
    Public Const CF_Department As Short = 88
    Public Const CF_Spouse As Short = 89
    Public Const CF_Creator As Short = 90
    Public Const CF_UsersCompany As Short = 91
    Public Const CF_Alt1Reach As Short = 92
    Public Const CF_Alt2Reach As Short = 93
    Public Const CF_URL As Short = 94
    Public Const CF_TickerSymbol As Short = 95
    Public Const CF_ContactType As Short = 125

    'ContactVariableField
    Public Const CVF_EmailAddress As Short = 200
    ''' <summary>
    ''' Variable field codes start at 200, above every fixed field code in this section, so the two
    ''' ranges cannot collide.
    ''' </summary>
    Public Const CVF_Note As Short = 201
    Public Const CVF_EmailLogon As Short = 202
    Public Const CVF_EmailCarrier As Short = 203

    'GroupItem
    Public Const GF_UniqueID As Short = 1
    ''' <summary>
    ''' Field codes are unique only within one record kind. 25 is Company for a contact, Name for a
    ''' group, Type for an activity and ContactId for a sales line, so a code has to be read
    ''' together with its record kind. Codes 1 to 4 mean UniqueID to MergeTimestamp in every kind.
    ''' </summary>
    Public Const GF_CreateTimestamp As Short = 2
    Public Const GF_EditTimestamp As Short = 3
    Public Const GF_MergeTimestamp As Short = 4
    Public Const GF_PublicPrivate As Short = 5
    Public Const GF_RecordManager As Short = 6
    Public Const GF_Name As Short = 25
    Public Const GF_Division As Short = 26
    Public Const GF_Address1 As Short = 27
    Public Const GF_Address2 As Short = 28
    Public Const GF_Address3 As Short = 29
    Public Const GF_City As Short = 30
    Public Const GF_State As Short = 31
    Public Const GF_Zip As Short = 32
    Public Const GF_Country As Short = 33
    Public Const GF_Priority As Short = 35
    Public Const GF_User1 As Short = 36
    Public Const GF_User2 As Short = 37
    Public Const GF_User3 As Short = 38
    Public Const GF_User4 As Short = 39
    Public Const GF_Description As Short = 40
    Public Const GF_User5 As Short = 47
    Public Const GF_User6 As Short = 48
    Public Const GF_Creator As Short = 54
    Public Const GF_ParentId As Short = 55
    Public Const GF_GroupLevel As Short = 56
    Public Const GF_Region As Short = 57
    Public Const GF_Industry As Short = 58
    Public Const GF_SicCode As Short = 59
    Public Const GF_Employees As Short = 60
    Public Const GF_Revenue As Short = 61
    Public Const GF_TotalInGroup As Short = 100

    'GroupVariableField
    Public Const GVF_Note As Short = 200

    'ActivityItem
    Public Const AF_UniqueID As Short = 1
    Public Const AF_CreateTimestamp As Short = 2
    Public Const AF_EditTimestamp As Short = 3
    Public Const AF_MergeTimestamp As Short = 4
    Public Const AF_PublicPrivate As Short = 5
    Public Const AF_Type As Short = 25
    Public Const AF_Priority As Short = 26
    Public Const AF_Regarding As Short = 27
    Public Const AF_StartTime As Short = 28
    Public Const AF_EndTime As Short = 29
    Public Const AF_Duration As Short = 30
    Public Const AF_TimelessStatus As Short = 31
    Public Const AF_LeadTime As Short = 32
    Public Const AF_AlarmStatus As Short = 33
    Public Const AF_BannerColor As Short = 34
    Public Const AF_EmailStatus As Short = 35
    Public Const AF_Recurring As Short = 36
    Public Const AF_ScheduledFor As Short = 37
    Public Const AF_ScheduledBy As Short = 38
    Public Const AF_GroupId As Short = 39
    Public Const AF_FirstScheduledWith As Short = 40
    Public Const AF_ClearedStatus As Short = 41
    Public Const AF_RecurringId As Short = 42
    Public Const AF_Exceptions As Short = 43
    Public Const AF_ExceptionDate As Short = 44
    Public Const AF_Details As Short = 45
    Public Const AF_TotalInActivity As Short = 100
    Public Const AF_TotalDuration As Short = 101

    'ActivityVariableField
    Public Const AVF_ScheduledDate As Short = 200
    Public Const AVF_ScheduledTime As Short = 201

    'NoteHistoryItem
    Public Const NHF_UniqueID As Short = 1
    Public Const NHF_CreateTimestamp As Short = 2
    Public Const NHF_EditTimestamp As Short = 3
    Public Const NHF_MergeTimestamp As Short = 4
    Public Const NHF_UserID As Short = 6
    Public Const NHF_Type As Short = 25
    Public Const NHF_Text As Short = 26
    Public Const NHF_UserTime As Short = 27
    Public Const NHF_Attachment As Short = 28
    Public Const NHF_ContactId As Short = 29
    Public Const NHF_GroupId As Short = 30
    Public Const NHF_ActivityId As Short = 31

    'NoteHistoryVariableField
    Public Const NHVF_RecordedDate As Short = 200
    Public Const NHVF_RecordedTime As Short = 201

    'EmailAddress
    Public Const EF_UniqueID As Short = 1
    Public Const EF_CreateTimestamp As Short = 2
    Public Const EF_EditTimestamp As Short = 3
    Public Const EF_MergeTimestamp As Short = 4
    Public Const EF_Logon As Short = 25
    Public Const EF_Carrier As Short = 26
    Public Const EF_PrimaryStatus As Short = 27
    Public Const EF_ContactId As Short = 28

    'SalesLineItem
    Public Const SLF_UniqueID As Short = 1
    Public Const SLF_CreateTimestamp As Short = 2
    Public Const SLF_EditTimestamp As Short = 3
    Public Const SLF_MergeTimestamp As Short = 4
    Public Const SLF_ContactId As Short = 25
    Public Const SLF_GroupId As Short = 26
    Public Const SLF_Status As Short = 27
    Public Const SLF_ProductId As Short = 28
    Public Const SLF_TypeId As Short = 29
    Public Const SLF_Probability As Short = 30
    Public Const SLF_SaleDate As Short = 31
    Public Const SLF_Units As Short = 32
    Public Const SLF_UnitPrice As Short = 33
    Public Const SLF_Amount As Short = 34
    Public Const SLF_SaleStartDate As Short = 35
    Public Const SLF_Notes As Short = 36
    Public Const SLF_CompetitorsId As Short = 37
    Public Const SLF_Reason As Short = 38
    Public Const SLF_SalesStage As Short = 39


    'SalesLineVariableField
    Public Const SLVF_ProductName As Short = 200

    'LookupTable
    Public Const LTF_UniqueID As Short = 1
    Public Const LTF_Type As Short = 25
    Public Const LTF_Name As Short = 26

    'ACT ENUMS
    'activitytype
    Public Const activitytype_call As Short = 0
    Public Const activitytype_meeting As Short = 1
    Public Const activitytype_todo As Short = 2

    'activitypriority
    Public Const activitypriority_high As Short = 0
    ''' <summary>
    ''' Here the lowest number is the highest priority, the reverse of olImportance below, where 0
    ''' is low and 2 is high. Casting one straight to the other would turn a high-priority activity
    ''' into a low-importance item.
    ''' </summary>
    Public Const activitypriority_medium As Short = 1
    Public Const activitypriority_low As Short = 2

    'historytype
    Public Const history_callattempt As Short = 0
    Public Const history_callcomplete As Short = 1
    Public Const history_callreceived As Short = 2
    Public Const history_lettersent As Short = 5
    Public Const history_meetingdone As Short = 6
    Public Const history_meetingnotdone As Short = 7
    Public Const history_tododone As Short = 8
    Public Const history_todonotdone As Short = 9
    Public Const history_timer As Short = 10
    Public Const history_callerased As Short = 11
    Public Const history_deletedcontact As Short = 12
    Public Const history_updatecontact As Short = 13
    Public Const history_updateconact As Short = 14
    Public Const history_updatedelact As Short = 15
    Public Const history_msgemailsent As Short = 16
    Public Const history_callleftmessage As Short = 17
    Public Const history_faxsent As Short = 18
    Public Const history_syncsent As Short = 19
    Public Const history_syncreceived As Short = 20
    Public Const history_replacefieldslog As Short = 21
    Public Const history_todoerased As Short = 22
    Public Const history_meetingerased As Short = 23
    Public Const history_error As Short = 24

    'weekdays
    Public Const day_sunday As Short = 1
    ''' <summary>
    ''' Each weekday is a single bit, so days combine by adding or Or-ing them. Monday, Wednesday
    ''' and Friday give 2 + 8 + 32 = 42, and all seven days give 127, which still fits in Short.
    ''' </summary>
    Public Const day_monday As Short = 2
    Public Const day_tuesday As Short = 4
    Public Const day_wednesday As Short = 8
    Public Const day_thursday As Short = 16
    Public Const day_friday As Short = 32
    Public Const day_saturday As Short = 64

    'weeks
    Public Const week_one As Short = 1
    ''' <summary>
    ''' Week flags are single bits as well. The first and the last week together give 1 + 16 = 17.
    ''' </summary>
    Public Const week_two As Short = 2
    Public Const week_three As Short = 4
    Public Const week_four As Short = 8
    Public Const week_last As Short = 16

    'recurring
    Public Const recurring_none As Short = 0
    Public Const recurring_days As Short = 1
    Public Const recurring_weekdays As Short = 2
    Public Const recurring_daysofmonth As Short = 3
    Public Const recurring_daysandweeksofmonth As Short = 4

    'entity
    Public Const TABLE_CONTACT As Short = 1
    ''' <summary>
    ''' Each table code is a distinct power of two, so codes can be Or-ed into one mask without
    ''' overlap. Contact plus activity gives 1 + 2 = 3.
    ''' </summary>
    Public Const TABLE_ACTIVITY As Short = 2
    Public Const TABLE_NOTEHISTORY As Short = 4
    Public Const TABLE_EMAILADDRESS As Short = 8
    Public Const TABLE_GROUP As Short = 16
    Public Const TABLE_SALES As Short = 32

    'salesstatus
    Public Const SALESSTATUS_OPEN As Short = 0
    Public Const SALESSTATUS_WON As Short = 1
    Public Const SALESSTATUS_LOST As Short = 2

    'monthdays
    Public Const MONTHDAYS_1 As Short = 1
    ''' <summary>
    ''' Day n of the month is the single bit 2^(n-1), starting with the 1st at value 1 just above.
    ''' The 1st and the 15th together give 1 + 16384 = 16385, and all 31 days give 2147483647,
    ''' exactly Int32.MaxValue.
    ''' </summary>
    Public Const MONTHDAYS_2 As Short = 2
    Public Const MONTHDAYS_3 As Short = 4
    Public Const MONTHDAYS_4 As Short = 8
    Public Const MONTHDAYS_5 As Short = 16
    Public Const MONTHDAYS_6 As Short = 32
    Public Const MONTHDAYS_7 As Short = 64
    Public Const MONTHDAYS_8 As Short = 128
    Public Const MONTHDAYS_9 As Short = 256
    Public Const MONTHDAYS_10 As Short = 512
    Public Const MONTHDAYS_11 As Short = 1024
    Public Const MONTHDAYS_12 As Short = 2048
    Public Const MONTHDAYS_13 As Short = 4096
    Public Const MONTHDAYS_14 As Short = 8192
    Public Const MONTHDAYS_15 As Short = 16384
    ''' <summary>
    ''' From day 16 on the values no longer fit in Short, whose maximum is 32767, so these constants
    ''' are Int32. A mask holding any day from the 16th to the 31st must be stored in an Int32 or
    ''' wider.
    ''' </summary>
    Public Const MONTHDAYS_16 As Int32 = 32768
    Public Const MONTHDAYS_17 As Int32 = 65536
    Public Const MONTHDAYS_18 As Int32 = 131072
    Public Const MONTHDAYS_19 As Int32 = 262144
    Public Const MONTHDAYS_20 As Int32 = 524288
    Public Const MONTHDAYS_21 As Int32 = 1048576
    Public Const MONTHDAYS_22 As Int32 = 2097152
    Public Const MONTHDAYS_23 As Int32 = 4194304
    Public Const MONTHDAYS_24 As Int32 = 8388608
    Public Const MONTHDAYS_25 As Int32 = 16777216
    Public Const MONTHDAYS_26 As Int32 = 33554432
    Public Const MONTHDAYS_27 As Int32 = 67108864
    Public Const MONTHDAYS_28 As Int32 = 134217728
    Public Const MONTHDAYS_29 As Int32 = 268435456
    Public Const MONTHDAYS_30 As Int32 = 536870912
    Public Const MONTHDAYS_31 As Int32 = 1073741824

    'Outlook constants
    Public Const olAppointment As Integer = 26
    ''' <summary>
    ''' The Outlook objects in this module are held As Object, so plain numbers stand in for the
    ''' interop enumerations. These constants come from several different Outlook enumerations, so
    ''' equal numbers mean different things: 2 is olBusy, olContactItem, olPrivate and
    ''' olRecursMonthly. Object class values such as olAppointment (26) are not the item type values
    ''' such as olAppointmentItem (1) used when creating an item.
    ''' </summary>
    Public Const olAppointmentItem As Integer = 1
    Public Const olBusy As Integer = 2
    Public Const olCombination As Integer = 19
    Public Const olContact As Integer = 40
    Public Const olContactItem As Integer = 2
    Public Const olCurrency As Integer = 14
    Public Const olDateTime As Integer = 5
    Public Const olFolderDeletedItems As Integer = 3
    Public Const olDuration As Integer = 7
    Public Const olFolderCalendar As Integer = 9
    Public Const olFolderContacts As Integer = 10
    Public Const olFolderInbox As Integer = 6
    Public Const olFolderJournal As Integer = 11
    Public Const olFolderNotes As Integer = 12
    Public Const olFolderTasks As Integer = 13
    Public Const olFormula As Integer = 18
    Public Const olJournalItem As Integer = 4
    Public Const olKeywords As Integer = 1
    Public Const olMailItem As Integer = 0
    Public Const olNoteItem As Integer = 5
    Public Const olNumber As Integer = 3
    Public Const olPercent As Integer = 12
    Public Const olPrivate As Integer = 2
    Public Const olRecursDaily As Integer = 0
    Public Const olRecursMonthly As Integer = 2
    Public Const olRecursMonthNth As Integer = 3
    Public Const olRecursWeekly As Integer = 1
    Public Const olRecursYearly As Integer = 5
    Public Const olRecursYearNth As Integer = 6
    Public Const olTask As Integer = 48
    Public Const olTaskItem As Integer = 3
    Public Const olText As Integer = 1
    Public Const olYesNo As Integer = 6

    'importance
    Public Enum olImportance
        ''' <summary>
        ''' The Outlook order runs 0 low to 2 high, opposite to the activitypriority constants.
        ''' </summary>
        olImportanceLow = 0
        olImportanceNormal = 1
        olImportanceHigh = 2
    End Enum

    'sensitivity
    Public Enum olSensitivity
        ''' <summary>
        ''' olPrivate is also declared as a module constant with the same value, 2. Unqualified
        ''' olPrivate names that constant, and olSensitivity.olPrivate names this member.
        ''' </summary>
        olNormal = 0
        olPersonal = 1
        olPrivate = 2
        olConfidential = 3
    End Enum
#End Region

#Region "Global Constants"

    'This is appointment sensativity variable and needs to be set to false in most situations
    Public bolPrivateOnly As Boolean = False
    ''' <summary>
    ''' Both strings use 1 for the day and the month, so CDate reads them the same way under
    ''' month-first or day-first regional settings. They are fields, not constants, so any code can
    ''' move these bounds for the rest of the run.
    ''' </summary>
    Public d_ACT_BeginDate As Date = CDate("1/1/1754")
    Public d_ACT_EndDate As Date = CDate("1/1/9998")

    ''' <summary>
    ''' The marker starts with one line break and ends with two, so it stands on its own line with a
    ''' blank line after it. Any search for it in existing text has to use this exact string, line
    ''' breaks included.
    ''' </summary>
    Public strNoteMarker As String = vbCrLf & "[^^^123 Sync. Add Notes Above To Integrate to ACT!^^^]" & vbCrLf & vbCrLf
    ''' <summary>
    ''' Holds 103 flags, indices 0 to 102, all False until set. Reading or setting an index above
    ''' 102 throws ArgumentOutOfRangeException. The history type constants above run from 0 to 24,
    ''' all within range.
    ''' </summary>
    Public History_Enabled_Array As New BitArray(103)

#End Region

End Module
