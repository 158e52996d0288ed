''' <summary>
''' The public or the private rates (Rates rows by PublicRate), in a table keyed like the server's
''' so edits, additions and deletions can be saved back.
''' </summary>
Public Class RatesListModel

    Private dtRates As DataTable
    Private publicRates1 As Boolean

    Public Sub New(publicRates As Boolean)
        publicRates1 = publicRates
        dtRates = ControllerObj.TempDataSet.Tables("Rates").Clone
        Refresh()
    End Sub

    Public ReadOnly Property Rates As DataTable
        Get
            Return dtRates
        End Get
    End Property

    Public ReadOnly Property PublicRates As Boolean
        Get
            Return publicRates1
        End Get
    End Property

    Public Sub Refresh()
        dtRates.Clear()
        dtRates.Merge(RSObjectModel.Application.DataService.DataServer.SQLQuery(String.Format("Select * From Rates Where PublicRate = '{0}'", publicRates1)), False, MissingSchemaAction.Ignore)
        dtRates.AcceptChanges()
    End Sub

    Public Function Save() As Boolean
        Return SaveTable(dtRates)
    End Function

End Class
