' Small enums the record forms name. The codes they stand for: LogItems.Type 0 contact, 1 vacancy,
' 2 company, 5 contact logged with other items; log icons 1 note, 4 text message, 5 interview or
' meeting, 10 letter, 12 vacancy, 3 e-mail; Contacts.Descriptor 1 client, 2 candidate; journal events
' as RRdata.JournalEvent.

' Company2: BranchExplorer node tags (1 client, 2 candidate, 4 vacancy, 5 the open company) and the
' journal events of a company record
Public Enum ItemEnum
    Contact = 1
    Candidate = 2
    Position = 4
    Company = 5
    VacancyNew = RRdata.JournalEvent.NewVacancy
    CompanyNew = RRdata.JournalEvent.NewCompany
    CompanyDeleted = RRdata.JournalEvent.CompanyDeleted
End Enum

' LogItems.Type (Logtype in BranchExplorer is the same name)
Public Enum LogType
    Candidate = 0
    Company = 2
    OtherItem = 5
End Enum

Public Enum LogTypes
    Meeting = 5
End Enum

Public Enum LogType2
    Document = 10
End Enum

Public Enum eLogType
    MobileTextIn = 4
End Enum

Public Enum EnumLogCategory
    Contact = 0
    Vacancy = 1
    Company = 2
    ' journal event of a closed vacancy (Vacancy3 writes 21 for the same entry)
    Calendar = RRdata.JournalEvent.CloseVacancy
End Enum

' log icons
Public Enum EnumLogSubCategory
    [Event] = 1
    Vacancy = 12
End Enum

Public Enum JournalEvents
    ' passed to CreateLog as the log type of a contact's log
    Mail = 0
    Interview = RRdata.JournalEvent.Interview
    DeletedCompany = RRdata.JournalEvent.CompanyDeleted
End Enum

' Candidate: Contacts.Descriptor; Company: the drag-and-drop prefix of a company ("9,id,name")
Public Enum ObjectType
    Candidate = 2
    Company = 9
End Enum

' log types
Public Enum EventType
    System = 0
    Appointment = 1
End Enum

Public Enum eObjType
    Vacancies = 1
    Accounts = 2
End Enum

Public Enum eRecType
    Client = 1
End Enum

Public Enum eRRType
    Contact = 1
End Enum

Public Enum TableItem
    Candidate = 2
End Enum

Public Enum ActionType
    SMS = 4
End Enum

Public Enum OutlookCategories
    Standard = 0
End Enum

Public Enum ActivityTypeDescriptor
    Contacts = 3
End Enum

Public Enum rrLogcategory
    Log = 0
    Company = 2
End Enum

Public Enum ContactMethod
    Mobile = 4
End Enum

Public Enum JournalTypes
    CVAppended = RRdata.JournalEvent.AddCV
End Enum

' Journal.Value of an added CV (AddCV2 writes 1)
Public Enum JournalEntity
    Contact = 1
End Enum

' journal event of a deleted contact (BusinessComponent.DeleteContact writes 17)
Public Enum DataItemTypes
    Contact = RRdata.JournalEvent.ContactDeleted
End Enum

' journal event of an e-mailed CV attachment
Public Enum AttachmentType
    Candidate = RRdata.JournalEvent.CVSent
End Enum

Public Enum ContactType
    Candidate = 2
End Enum

' Services.ServiceType of the SMS service
Public Enum ServiceType
    SMSAccess = 2
End Enum

' The contact kinds the record windows are opened with (Contacts.Descriptor)
Public NotInheritable Class RRModule
    Public Const Clients As Integer = 1
    Public Const Candidates As Integer = 2

    Public Enum FormMode
        DisplayMode = Candidates
    End Enum
End Class
