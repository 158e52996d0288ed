''' <summary>
''' Holds one contact's financial and billing details as plain string properties: reference numbers,
''' invoicing choices, tax number, accounts contact details, notes and a postal address. Each
''' property only reads or writes its own private backing field, with no validation, trimming or
''' change notification. The constructor sets every field except the contact id to an empty string.
''' So a new instance returns "" for those properties, while ContactId stays Nothing until a caller
''' assigns it.
''' </summary>
Public Class BSFinancial
    ''' <summary>
    ''' Backing fields carry a "1" or "0" suffix because Visual Basic names are case-insensitive, so
    ''' a field named contactId would clash with the ContactId property.
    ''' </summary>
    Private contactId1 As String
    Private backOfficeRef1 As String
    Private vatNo1 As String
    Private notes1 As String
    Private invoiceType1 As String
    Private invoiceMethod1 As String
    Private invoiceEmailAddress1 As String
    Private accountsTelNo1 As String
    ''' <summary>
    ''' These six fields back Address1, Address2, Address3, City, County and Postcode, in that
    ''' order.
    ''' </summary>
    Private address01, address02, address03, city1, county1, postCode1 As String

    ''' <summary>
    ''' This is the only property the constructor leaves unset, so callers must handle Nothing here.
    ''' </summary>
    Public Property ContactId As String
        Get
            Return contactId1
        End Get
        Set(ByVal value As String)
            contactId1 = value
        End Set
    End Property
    Public Property BackOfficeRef As String
        Get
            Return backOfficeRef1
        End Get
        Set(ByVal value As String)
            backOfficeRef1 = value
        End Set
    End Property
    Public Property InvoiceType As String
        Get
            Return invoiceType1
        End Get
        Set(ByVal value As String)
            invoiceType1 = value
        End Set
    End Property
    Public Property InvoiceMethod As String
        Get
            Return invoiceMethod1
        End Get
        Set(ByVal value As String)
            invoiceMethod1 = value
        End Set
    End Property
    Public Property VATNo As String
        Get
            Return vatNo1
        End Get
        Set(ByVal value As String)
            vatNo1 = value
        End Set
    End Property
    ''' <summary>
    ''' Any string is accepted; no e-mail format check happens in this class.
    ''' </summary>
    Public Property InvoiceEmailAddress As String 'JIRA_RECRUIT-339 Financial Section - Accounts Email Address
        Get
            Return invoiceEmailAddress1
        End Get
        Set(ByVal value As String)
            invoiceEmailAddress1 = value
        End Set
    End Property
    Public Property AccountsTelNo As String
        Get
            Return accountsTelNo1
        End Get
        Set(ByVal value As String)
            accountsTelNo1 = value
        End Set
    End Property
    Public Property Notes As String
        Get
            Return notes1
        End Get
        Set(ByVal value As String)
            notes1 = value
        End Set
    End Property
    Public Property Address1 As String
        Get
            Return address01
        End Get
        Set(ByVal value As String)
            address01 = value
        End Set
    End Property
    Public Property Address2 As String
        Get
            Return address02
        End Get
        Set(ByVal value As String)
            address02 = value
        End Set
    End Property
    Public Property Address3 As String
        Get
            Return address03
        End Get
        Set(ByVal value As String)
            address03 = value
        End Set
    End Property
    Public Property City As String
        Get
            Return city1
        End Get
        Set(ByVal value As String)
            city1 = value
        End Set
    End Property
    Public Property County As String
        Get
            Return county1
        End Get
        Set(ByVal value As String)
            county1 = value
        End Set
    End Property
    Public Property Postcode As String
        Get
            Return postCode1
        End Get
        Set(ByVal value As String)
            postCode1 = value
        End Set
    End Property
    ''' <summary>
    ''' Starting fields at "" rather than Nothing lets callers concatenate or compare them straight
    ''' after construction.
    ''' </summary>
    Public Sub New()
        notes1 = ""
        vatNo1 = ""
        backOfficeRef1 = ""
        invoiceType1 = ""
        invoiceMethod1 = ""
        invoiceEmailAddress1 = "" 'JIRA_RECRUIT-339 Financial Section - Accounts Email Address
        accountsTelNo1 = ""
        address01 = ""
        address02 = ""
        address03 = ""
        city1 = ""
        county1 = ""
        postCode1 = ""
    End Sub

End Class
