''' <summary>
''' Creating an instance immediately inserts a new vacancy row. The constructor takes a string key
''' from the application factory as JobNumber, the login name, today's date as yyyy-MM-dd and the
''' next VacancyId from the Settings counter, then inserts them with Status -1. JobNumber and
''' Username have single quotes doubled first.
''' </summary>
Public Class NewVacancy
    Private Username As String
    Private RegDate As String
    Private Company As String = ""
    Private VacancyId As Integer
    Public Property JobNumber As String
    Public Sub New()
        JobNumber = RSObjectModel.Application.Factory.GetStringKey
        Username = RSObjectModel.Application.LoginName
        RegDate = Date.Today.ToString("yyyy-MM-dd")
        VacancyId = RRdata.DataSave.IncrementItem("Settings", RSObjectModel.Application.Settings.VacancyRefKey, "IntValue1")
        Dim sqlstring As String
        sqlstring = String.Format("Insert Into Vacancies (JobNumber, Username, UserId,Company, VacancyId, RegDate, Status) 
                                    Values ('{0}','{1}','{2}','{3}','{4}', '{5}',-1)",
                                    Replace(JobNumber, "'", "''"), Replace(Username, "'", "''"), RRDATA.userId, Company, VacancyId, RegDate)
        RRDATA.DataSave.SQLNonQuery(sqlstring)

    End Sub
End Class
