' Globals and small enums that the start, log-in and close-down code (Form1, LoginForm1) name.
Module Globals
    ' True while the support user is logged in (LoginForm1)
    Friend IsJKW As Boolean = False
End Module

' Journal Event / UserActivities event codes
Public Enum Actions_Enum
    User_Event = 1
    Administration = 3
End Enum

' Journal Value codes
Public Enum Priority_Enum
    Information = 1
End Enum

Public Enum EntityType
    User = 1
End Enum

Public Enum Administration_activities
    System_Admin = 1
End Enum

' Users.UserStatus values (0 normal, 4 guest)
Public Enum UserStatusCodes
    MustChangePassword = 1
End Enum

' Services.ServiceType values
Public Enum ServiceTypes
    GetTempInvoice = 40
End Enum

' Form1.ShowForm indexes of the explorers (CompaniesExplorer)
Public Enum DisplayEnum
    Clients = 0
    Vacancies = 2
    CVs = 3
    Candidates = 6
End Enum

Namespace Global.RSObjectModel
    ' the type of a log item (LogItems.Type)
    Public Enum JournalAction
        None = 0
    End Enum
End Namespace
