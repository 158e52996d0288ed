' Defines the XML shapes exchanged with a remote web service and the completion arguments for its
' asynchronous calls. Each lookup reply pairs an error object with an array of records. Most
' record types hold only an id and a name. Sectors and locations also carry a parent id and a
' level. Job add, update and remove replies share one result type, which holds an error and a
' postmessage with text and a numeric id. Each completed-event-args class keeps the raw results
' array given to its Friend constructor; reading Result first rethrows any failure or
' cancellation, then casts element zero to its reply type.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.gallera.jobservice
    
    ''' <summary>
    ''' Reply wrapper for a contact lookup. XmlSerializer maps error and cliContactList to child
    ''' elements named after the properties, in the namespace set by XmlType, so renaming the class
    ''' or a property changes the XML it expects and breaks reading of replies.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class cliContacts
        
        ''' <summary>
        ''' Stays Nothing when the reply has no error element, so a Nothing here means no error was
        ''' sent.
        ''' </summary>
        Private errorField As [error]
        
        ''' <summary>
        ''' Array, so XmlSerializer fills it with one cliContact per repeated item; when the list
        ''' element is absent it stays Nothing, so test for Nothing before reading Length.
        ''' </summary>
        Private cliContactListField() As cliContact
        
        ''' <summary>
        ''' Bracketed because Error is a reserved word in Visual Basic; the brackets are not part of
        ''' the serialized element name.
        ''' </summary>
        Public Property [error]() As [error]
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
            End Set
        End Property
        
        Public Property cliContactList() As cliContact()
            Get
                Return Me.cliContactListField
            End Get
            Set
                Me.cliContactListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds the failure text. The lookup wrappers and result all use this one type, so changing it
    ''' alters every one of their error elements at once.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class [error]
        
        Private messageField As String
        
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Body of the reply to add, update and remove calls, reached through result.message, with a
    ''' text message and an integer returnID.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class postmessage
        
        Private messageField As String
        
        ''' <summary>
        ''' Integer value type, so a reply with no returnID element reads as 0 and can't be told
        ''' apart from a sent 0.
        ''' </summary>
        Private returnIDField As Integer
        
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
        
        Public Property returnID() As Integer
            Get
                Return Me.returnIDField
            End Get
            Set
                Me.returnIDField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The one reply type read by AddJobCompletedEventArgs, UpdateJobCompletedEventArgs and
    ''' RemoveJobCompletedEventArgs. Unlike the lookup wrappers, it holds a single postmessage, not
    ''' an array.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class result
        
        Private errorField As [error]
        
        ''' <summary>
        ''' Named message but typed postmessage, so the text is at result.message.message, and
        ''' either level may be Nothing.
        ''' </summary>
        Private messageField As postmessage
        
        Public Property [error]() As [error]
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
            End Set
        End Property
        
        Public Property message() As postmessage
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Id-and-name record. The same two-field shape recurs in site, duration, listItem, currency,
    ''' clientLink and cliContact, each with its own element names, so code for one can't be reused
    ''' for another without mapping.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class salaryType
        
        ''' <summary>
        ''' Integer fields can't be Nothing, so an absent id element deserializes as 0.
        ''' </summary>
        Private salaryTypeIDField As Integer
        
        Private salaryTypeNameField As String
        
        Public Property salaryTypeID() As Integer
            Get
                Return Me.salaryTypeIDField
            End Get
            Set
                Me.salaryTypeIDField = value
            End Set
        End Property
        
        Public Property salaryTypeName() As String
            Get
                Return Me.salaryTypeNameField
            End Get
            Set
                Me.salaryTypeNameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply type read through GetSalaryTypesCompletedEventArgs.Result, with the same
    ''' error-plus-array layout as the other lookup wrappers.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class salaryTypes
        
        Private errorField As [error]
        
        ''' <summary>
        ''' Nothing when the element is absent, as with every list array here.
        ''' </summary>
        Private salaryTypeListField() As salaryType
        
        Public Property [error]() As [error]
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
            End Set
        End Property
        
        Public Property salaryTypeList() As salaryType()
            Get
                Return Me.salaryTypeListField
            End Get
            Set
                Me.salaryTypeListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Record held in sites.siteList. The id defaults to 0 and the name to Nothing when their
    ''' elements are missing.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class site
        
        Private siteIDField As Integer
        
        Private siteNameField As String
        
        Public Property siteID() As Integer
            Get
                Return Me.siteIDField
            End Get
            Set
                Me.siteIDField = value
            End Set
        End Property
        
        Public Property siteName() As String
            Get
                Return Me.siteNameField
            End Get
            Set
                Me.siteNameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply type read through GetSitesCompletedEventArgs.Result.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class sites
        
        Private errorField As [error]
        
        Private siteListField() As site
        
        Public Property [error]() As [error]
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
            End Set
        End Property
        
        Public Property siteList() As site()
            Get
                Return Me.siteListField
            End Get
            Set
                Me.siteListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Adds parentID and level to the id-and-name shape, and location repeats the same four-field
    ''' layout. Nothing here checks that parentID matches another sector's sectorID or that level
    ''' agrees with it.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class sector
        
        Private sectorIDField As Integer
        
        ''' <summary>
        ''' A missing parentID deserializes as 0, the same value as a sent 0.
        ''' </summary>
        Private parentIDField As Integer
        
        Private sectorNameField As String
        
        ''' <summary>
        ''' Stored as given. Its relation to parentID isn't enforced anywhere in this type.
        ''' </summary>
        Private levelField As Integer
        
        Public Property sectorID() As Integer
            Get
                Return Me.sectorIDField
            End Get
            Set
                Me.sectorIDField = value
            End Set
        End Property
        
        Public Property parentID() As Integer
            Get
                Return Me.parentIDField
            End Get
            Set
                Me.parentIDField = value
            End Set
        End Property
        
        Public Property sectorName() As String
            Get
                Return Me.sectorNameField
            End Get
            Set
                Me.sectorNameField = value
            End Set
        End Property
        
        Public Property level() As Integer
            Get
                Return Me.levelField
            End Get
            Set
                Me.levelField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply type read through GetSectorsCompletedEventArgs.Result, holding the flat sector array
    ''' as sent.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class sectors
        
        Private errorField As [error]
        
        Private sectorListField() As sector
        
        Public Property [error]() As [error]
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
            End Set
        End Property
        
        Public Property sectorList() As sector()
            Get
                Return Me.sectorListField
            End Get
            Set
                Me.sectorListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same four-field layout as sector, with location-prefixed element names. The two are separate
    ''' types with no shared base, so code handling both must treat each one on its own.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class location
        
        Private locationIDField As Integer
        
        ''' <summary>
        ''' Like sector.parentID, this reads as 0 when absent.
        ''' </summary>
        Private parentIDField As Integer
        
        Private locationNameField As String
        
        Private levelField As Integer
        
        Public Property locationID() As Integer
            Get
                Return Me.locationIDField
            End Get
            Set
                Me.locationIDField = value
            End Set
        End Property
        
        Public Property parentID() As Integer
            Get
                Return Me.parentIDField
            End Get
            Set
                Me.parentIDField = value
            End Set
        End Property
        
        Public Property locationName() As String
            Get
                Return Me.locationNameField
            End Get
            Set
                Me.locationNameField = value
            End Set
        End Property
        
        Public Property level() As Integer
            Get
                Return Me.levelField
            End Get
            Set
                Me.levelField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply type read through GetLocationsCompletedEventArgs.Result.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class locations
        
        Private errorField As [error]
        
        Private locationListField() As location
        
        Public Property [error]() As [error]
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
            End Set
        End Property
        
        Public Property locationList() As location()
            Get
                Return Me.locationListField
            End Get
            Set
                Me.locationListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Id-and-name record held in durations.durationList.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class duration
        
        Private durationIDField As Integer
        
        Private durationNameField As String
        
        Public Property durationID() As Integer
            Get
                Return Me.durationIDField
            End Get
            Set
                Me.durationIDField = value
            End Set
        End Property
        
        Public Property durationName() As String
            Get
                Return Me.durationNameField
            End Get
            Set
                Me.durationNameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply type read through GetDurationsCompletedEventArgs.Result.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class durations
        
        Private errorField As [error]
        
        Private durationListField() As duration
        
        Public Property [error]() As [error]
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
            End Set
        End Property
        
        Public Property durationList() As duration()
            Get
                Return Me.durationListField
            End Get
            Set
                Me.durationListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' General id-and-name record. GetDisciplinesCompletedEventArgs returns listItems, so
    ''' disciplines arrive as listItem and not as a type of their own.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class listItem
        
        Private listItemIDField As Integer
        
        Private listItemNameField As String
        
        Public Property listItemID() As Integer
            Get
                Return Me.listItemIDField
            End Get
            Set
                Me.listItemIDField = value
            End Set
        End Property
        
        Public Property listItemName() As String
            Get
                Return Me.listItemNameField
            End Get
            Set
                Me.listItemNameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply type read through GetDisciplinesCompletedEventArgs.Result.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class listItems
        
        Private errorField As [error]
        
        Private listItemListField() As listItem
        
        Public Property [error]() As [error]
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
            End Set
        End Property
        
        Public Property listItemList() As listItem()
            Get
                Return Me.listItemListField
            End Get
            Set
                Me.listItemListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Id-and-name record held in currencies.currencyList.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class currency
        
        Private currencyIDField As Integer
        
        Private currencyNameField As String
        
        Public Property currencyID() As Integer
            Get
                Return Me.currencyIDField
            End Get
            Set
                Me.currencyIDField = value
            End Set
        End Property
        
        Public Property currencyName() As String
            Get
                Return Me.currencyNameField
            End Get
            Set
                Me.currencyNameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply type read through GetCurrenciesCompletedEventArgs.Result.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class currencies
        
        Private errorField As [error]
        
        Private currencyListField() As currency
        
        Public Property [error]() As [error]
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
            End Set
        End Property
        
        Public Property currencyList() As currency()
            Get
                Return Me.currencyListField
            End Get
            Set
                Me.currencyListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Id-and-name record held in clientLinks.clientLinkList.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class clientLink
        
        Private clientLinkIDField As Integer
        
        Private clientLinkNameField As String
        
        Public Property clientLinkID() As Integer
            Get
                Return Me.clientLinkIDField
            End Get
            Set
                Me.clientLinkIDField = value
            End Set
        End Property
        
        Public Property clientLinkName() As String
            Get
                Return Me.clientLinkNameField
            End Get
            Set
                Me.clientLinkNameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply type read through GetClientsCompletedEventArgs.Result.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class clientLinks
        
        Private errorField As [error]
        
        Private clientLinkListField() As clientLink
        
        Public Property [error]() As [error]
            Get
                Return Me.errorField
            End Get
            Set
                Me.errorField = value
            End Set
        End Property
        
        Public Property clientLinkList() As clientLink()
            Get
                Return Me.clientLinkListField
            End Get
            Set
                Me.clientLinkListField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Element type of cliContacts.cliContactList, returned through
    ''' GetOfficeContactsCompletedEventArgs.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://jobservice.gallera.example/")>  _
    Public Class cliContact
        
        Private cliContactIDField As Integer
        
        Private cliContactNameField As String
        
        Public Property cliContactID() As Integer
            Get
                Return Me.cliContactIDField
            End Get
            Set
                Me.cliContactIDField = value
            End Set
        End Property
        
        Public Property cliContactName() As String
            Get
                Return Me.cliContactNameField
            End Get
            Set
                Me.cliContactNameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Completion data for the office-contacts call. Its constructor is Friend, so only code in
    ''' this assembly builds it, passing the raw results together with any exception, the cancel
    ''' flag and the caller's userState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetOfficeContactsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply values. Only element zero is ever read, so after a successful call the array
        ''' must hold at least one item.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores exception, cancelled and userState, and
            ' RaiseExceptionIfNecessary reads them later.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As cliContacts
            Get
                ' Runs before the cast. It throws a TargetInvocationException wrapping the stored
                ' exception if there is one, or else an InvalidOperationException if the call was
                ' cancelled, so results is only read after a successful call.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to a class is a reference conversion: a Nothing element gives
                ' Nothing, and an element of another type throws InvalidCastException.
                Return CType(Me.results(0),cliContacts)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern as GetOfficeContactsCompletedEventArgs, with Result cast to clientLinks.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetClientsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As clientLinks
            Get
                Me.RaiseExceptionIfNecessary
                ' A failed or cancelled call throws on the line above, so this cast only sees
                ' results from a successful call.
                Return CType(Me.results(0),clientLinks)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same check-then-cast pattern, typed to currencies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetCurrenciesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As currencies
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),currencies)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, but the reply type is the generic listItems.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDisciplinesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As listItems
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),listItems)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, typed to durations.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDurationsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As durations
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),durations)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, typed to locations, so Result gives the flat location array with its parentID
    ''' and level values.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetLocationsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As locations
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),locations)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, typed to sectors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSectorsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As sectors
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),sectors)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, typed to sites.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSitesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As sites
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),sites)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same pattern, typed to salaryTypes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetSalaryTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As salaryTypes
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),salaryTypes)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Add, update and remove all yield the same result type, so one handler can read error and
    ''' message for any of the three.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AddJobCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As result
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),result)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same as AddJobCompletedEventArgs; only the class name differs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class UpdateJobCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As result
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),result)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same as AddJobCompletedEventArgs; only the class name differs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RemoveJobCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As result
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing is cached: each read of Result repeats the check and the cast and
                ' returns the same stored object.
                Return CType(Me.results(0),result)
            End Get
        End Property
    End Class
End Namespace
