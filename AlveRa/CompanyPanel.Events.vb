' Adds to the partial CompanyPanel form a public event that other code can subscribe to.
Imports System.Runtime.Serialization.Json
Imports CVXtractorService.Services
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraRichEdit
Imports Newtonsoft.Json
Imports Syroot.KnownFolders

Partial Public Class CompanyPanel
    Inherits System.Windows.Forms.Form

#Region "Events"

    ''' <summary>
    ''' The event has no parameters, so handlers get no sender or event data. Only code inside
    ''' CompanyPanel can raise it, using RaiseEvent.
    ''' </summary>
    Public Event NoCompanies()

#End Region

End Class
