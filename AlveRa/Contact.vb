' Holds one contact record as private fields exposed through properties, and tells data-binding
' listeners when some of them change. Setters that call NotifyPropertyChanged store the new value
' first and then raise PropertyChanged with the property's name, so a handler that reads the
' property sees the new value. Setters without that call, and all auto-implemented properties,
' change without raising anything. No setter validates its input or compares it with the old
' value, so assigning the same value again still raises the event on the notifying properties.
Imports System.ComponentModel


''' <summary>
''' Implementing INotifyPropertyChanged lets binding frameworks subscribe to PropertyChanged and
''' refresh only the named property. Which properties take part depends on each setter.
''' </summary>
Public Class Contact
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Each backing field carries its property's name plus a suffix such as 1 or x. String fields
    ''' without an initializer start as Nothing, so callers that read those properties on a new
    ''' instance must handle Nothing.
    ''' </summary>
    Private contactId1 As String
    ''' <summary>
    ''' Backs the Type property. Its name does not follow the suffix pattern, so search for it by
    ''' Type when changing that property.
    ''' </summary>
    Private contactType As String
    Private displayName1 As String
    Private firstName1 As String
    Private lastName1 As String
    Private jobTitle1 As String
    Private company1 As String
    Private companyId1 As String
    Private directTel1 As String
    Private workTel1 As String
    Private mobileTel1 As String
    Private homeTel1 As String
    Private department1 As String
    Private email1x As String
    Private email2x As String
    Private userName1 As String
    ''' <summary>
    ''' These fields start as String.Empty, so ContactStatus, Location, SubLocation and Postcode
    ''' read as empty strings on a new instance, unlike most other string properties, which read as
    ''' Nothing.
    ''' </summary>
    Private contactStatus1 As String = String.Empty
    Private discipline1 As String
    Private location1 As String = String.Empty
    Private subLocation1 As String = String.Empty
    Private contactSource1 As String
    Private homeCity1 As String
    ''' <summary>
    ''' The explicit False matches the Boolean default. A new contact is therefore unrestricted, not
    ''' embargoed, and opted out of terms, email and newsletter until a setter runs.
    ''' </summary>
    Private restricted1 As Boolean = False
    Private agreedTerms1 As Boolean = False
    Private embargoed1 As Boolean = False
    Private agreedToEmail1 As Boolean = False
    Private newsletter1 As Boolean = False
    Private sector1 As String
    ''' <summary>
    ''' Integer and Date are value types, so these fields can never be Nothing. Unset numbers read
    ''' as 0 and unset dates as Date's default value, and code that needs "not set" must test
    ''' against those values.
    ''' </summary>
    Private currentSalary1 As Integer
    Private dateCVAdded1 As Date
    Private candidateRef1 As Integer
    Private altContact1 As String
    Private altContactId1 As String
    Private title1 As String
    Private descriptor1 As Integer
    Private addressP1 As String
    Private addressP2 As String
    Private addressP3 As String
    Private city1 As String
    Private county1 As String
    Private country1 As String
    Private postCode1 As String = String.Empty
    Private VoIPReference1 As String
    Private dateLastCalled1 As Date
    ''' <summary>
    ''' RaiseEvent on an event with no subscribers does nothing, so setters work the same whether or
    ''' not anything is bound.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Changes to ContactId are not announced, so a bound view will not refresh when the identifier
    ''' is reassigned.
    ''' </summary>
    Public Property ContactId As String
        Get
            Return contactId1
        End Get
        Set(value As String)
            contactId1 = value
        End Set
    End Property
    ''' <summary>
    ''' The template properties and the auto-implemented properties that follow keep hidden backing
    ''' fields. None of them raise PropertyChanged.
    ''' </summary>
    Public Property TelTemplate As String

    Public Property MobileTelTemplate As String

    Public Property HomeTelTemplate As String
    Public Property GDPRStatus As String

    Public Property DateStatusChanged As Date
    Public Property Comments As String
    Public Property StarRating As Integer
    Public Property StartYear As Integer
    Public Property RegDate As Date
    Public Property LastUpdate As Date
    ''' <summary>
    ''' Starts as "N/A" rather than Nothing. It is separate storage from Username, which uses
    ''' userName1, so setting one does not change the other.
    ''' </summary>
    Public Property Username2 As String = "N/A"
    ''' <summary>
    ''' Both grid values start at 0 explicitly, which matches the Integer default.
    ''' </summary>
    Public Property GridEast As Integer = 0
    Public Property GridNorth As Integer = 0
    Public Property ChartParent As String
    ''' <summary>
    ''' Descriptor, DisplayName, FirstName and LastName below set their fields without notification,
    ''' so bound displays of the name fields will not update on their own.
    ''' </summary>
    Public Property Descriptor As Integer
        Get
            Return descriptor1
        End Get
        Set(value As Integer)
            descriptor1 = value
        End Set
    End Property
    Public Property DisplayName As String
        Get
            Return displayName1
        End Get
        Set(value As String)
            displayName1 = value
        End Set
    End Property

    Public Property FirstName As String
        Get
            Return firstName1
        End Get
        Set(value As String)
            firstName1 = value
        End Set
    End Property


    Public Property LastName As String
        Get
            Return lastName1
        End Get
        Set(value As String)
            lastName1 = value
        End Set
    End Property

    Public Property JobTitle As String
        Get
            Return jobTitle1
        End Get
        Set(value As String)
            jobTitle1 = value
            ' The string must match the property name exactly. If JobTitle were renamed but this
            ' literal stayed as "JobTitle", listeners would receive a name that no longer exists,
            ' and bound controls would not refresh, with no error raised.
            NotifyPropertyChanged("JobTitle")
        End Set
    End Property


    Public Property Company As String
        Get
            Return company1
        End Get
        Set(value As String)
            company1 = value
            NotifyPropertyChanged("Company")
        End Set
    End Property


    ''' <summary>
    ''' CompanyId is set without notification, unlike Company above. A listener that watches both
    ''' sees only the Company change.
    ''' </summary>
    Public Property CompanyId As String
        Get
            Return companyId1
        End Get
        Set(value As String)
            companyId1 = value
        End Set
    End Property

    ''' <summary>
    ''' DirectTel, WorkTel, HomeTel and MobileTel each announce their own name, so a view showing
    ''' one number refreshes independently of the others.
    ''' </summary>
    Public Property DirectTel As String
        Get
            Return directTel1
        End Get
        Set(value As String)
            directTel1 = value
            NotifyPropertyChanged("DirectTel")
        End Set
    End Property

    Public Property WorkTel As String
        Get
            Return workTel1
        End Get
        Set(value As String)
            workTel1 = value
            NotifyPropertyChanged("WorkTel")
        End Set
    End Property

    Public Property HomeTel As String
        Get
            Return homeTel1
        End Get
        Set(value As String)
            homeTel1 = value
            NotifyPropertyChanged("HomeTel")
        End Set
    End Property

    Public Property MobileTel As String
        Get
            Return mobileTel1
        End Get
        Set(value As String)
            mobileTel1 = value
            NotifyPropertyChanged("MobileTel")
        End Set
    End Property

    ''' <summary>
    ''' Reports the change as "Type", the public name, even though the stored field is contactType.
    ''' </summary>
    Public Property Type As String
        Get
            Return contactType
        End Get
        Set(value As String)
            contactType = value
            NotifyPropertyChanged("Type")
        End Set
    End Property

    Public Property Department As String
        Get
            Return department1
        End Get
        Set(value As String)
            department1 = value
            NotifyPropertyChanged("Department")
        End Set
    End Property

    ''' <summary>
    ''' Email stores into email1x and Email2 into email2x. The notifications use the public names,
    ''' not the field names.
    ''' </summary>
    Public Property Email As String
        Get
            Return email1x
        End Get
        Set(value As String)
            email1x = value
            NotifyPropertyChanged("Email")
        End Set
    End Property

    Public Property Email2 As String
        Get
            Return email2x
        End Get
        Set(value As String)
            email2x = value
            NotifyPropertyChanged("Email2")
        End Set
    End Property


    ''' <summary>
    ''' ContactStatus through HomeCity all notify, so filters or displays bound to status,
    ''' discipline, location or source stay current.
    ''' </summary>
    Public Property ContactStatus As String
        Get
            Return contactStatus1
        End Get
        Set(value As String)
            contactStatus1 = value
            NotifyPropertyChanged("ContactStatus")
        End Set
    End Property

    Public Property Discipline As String
        Get
            Return discipline1
        End Get
        Set(value As String)
            discipline1 = value
            NotifyPropertyChanged("Discipline")
        End Set
    End Property

    Public Property Location As String
        Get
            Return location1
        End Get
        Set(value As String)
            location1 = value
            NotifyPropertyChanged("Location")
        End Set
    End Property

    Public Property SubLocation As String
        Get
            Return subLocation1
        End Get
        Set(value As String)
            subLocation1 = value
            NotifyPropertyChanged("SubLocation")
        End Set
    End Property

    Public Property ContactSource As String
        Get
            Return contactSource1
        End Get
        Set(value As String)
            contactSource1 = value
            NotifyPropertyChanged("ContactSource")
        End Set
    End Property


    Public Property HomeCity As String
        Get
            Return homeCity1
        End Get
        Set(value As String)
            homeCity1 = value
            NotifyPropertyChanged("HomeCity")
        End Set
    End Property

    ''' <summary>
    ''' The Boolean flags below notify on every assignment, including assigning False when the value
    ''' is already False.
    ''' </summary>
    Public Property Restricted As Boolean
        Get
            Return restricted1
        End Get
        Set(value As Boolean)
            restricted1 = value
            NotifyPropertyChanged("Restricted")
        End Set
    End Property

    Public Property AgreedTerms As Boolean
        Get
            Return agreedTerms1
        End Get
        Set(value As Boolean)
            agreedTerms1 = value
            NotifyPropertyChanged("AgreedTerms")
        End Set
    End Property

    Public Property Embargoed As Boolean
        Get
            Return embargoed1
        End Get
        Set(value As Boolean)
            embargoed1 = value
            NotifyPropertyChanged("Embargoed")
        End Set
    End Property

    Public Property AgreedToEmail As Boolean
        Get
            Return agreedToEmail1
        End Get
        Set(value As Boolean)
            agreedToEmail1 = value
            NotifyPropertyChanged("AgreedToEmail")
        End Set
    End Property


    Public Property Newsletter As Boolean
        Get
            Return newsletter1
        End Get
        Set(value As Boolean)
            newsletter1 = value
            NotifyPropertyChanged("Newsletter")
        End Set
    End Property

    ''' <summary>
    ''' Sector and Username are set without notification.
    ''' </summary>
    Public Property Sector As String
        Get
            Return sector1
        End Get
        Set(value As String)
            sector1 = value
        End Set
    End Property

    Public Property Username As String
        Get
            Return userName1
        End Get
        Set(value As String)
            userName1 = value
        End Set
    End Property

    ''' <summary>
    ''' The salary is held as a whole-number Integer.
    ''' </summary>
    Public Property CurrentSalary As Integer
        Get
            Return currentSalary1
        End Get
        Set(value As Integer)
            currentSalary1 = value
            NotifyPropertyChanged("CurrentSalary")
        End Set
    End Property

    ''' <summary>
    ''' DateCVAdded notifies on change, whereas DateLastCalled further down does not.
    ''' </summary>
    Public Property DateCVAdded As Date
        Get
            Return dateCVAdded1
        End Get
        Set(value As Date)
            dateCVAdded1 = value
            NotifyPropertyChanged("DateCVAdded")
        End Set
    End Property
    Public Property CandidateRef As Integer
        Get
            Return candidateRef1
        End Get
        Set(value As Integer)
            candidateRef1 = value
            NotifyPropertyChanged("CandidateRef")
        End Set
    End Property


    ''' <summary>
    ''' AltContact, AltContactId and Title change without raising PropertyChanged.
    ''' </summary>
    Public Property AltContact As String
        Get
            Return altContact1
        End Get
        Set(value As String)
            altContact1 = value
        End Set
    End Property

    Public Property AltContactId As String
        Get
            Return altContactId1
        End Get
        Set(value As String)
            altContactId1 = value
        End Set
    End Property
    Public Property Title As String
        Get
            Return title1
        End Get
        Set(value As String)
            title1 = value
        End Set
    End Property

    ''' <summary>
    ''' The three address lines, City, County, Country and Postcode each notify separately. Filling
    ''' a full address therefore raises seven events, one per assignment, in the order the caller
    ''' sets them.
    ''' </summary>
    Public Property Address1 As String
        Get
            Return addressP1
        End Get
        Set(value As String)
            addressP1 = value
            NotifyPropertyChanged("Address1")
        End Set
    End Property

    Public Property Address2 As String
        Get
            Return addressP2
        End Get
        Set(value As String)
            addressP2 = value
            NotifyPropertyChanged("Address2")
        End Set
    End Property

    Public Property Address3 As String
        Get
            Return addressP3
        End Get
        Set(value As String)
            addressP3 = value
            NotifyPropertyChanged("Address3")
        End Set
    End Property


    Public Property City As String
        Get
            Return city1
        End Get
        Set(value As String)
            city1 = value
            NotifyPropertyChanged("City")
        End Set
    End Property

    Public Property County As String
        Get
            Return county1
        End Get
        Set(value As String)
            county1 = value
            NotifyPropertyChanged("County")
        End Set
    End Property

    Public Property Country As String
        Get
            Return country1
        End Get
        Set(value As String)
            country1 = value
            NotifyPropertyChanged("Country")
        End Set
    End Property

    Public Property Postcode As String
        Get
            Return postCode1
        End Get
        Set(value As String)
            postCode1 = value
            NotifyPropertyChanged("Postcode")
        End Set
    End Property

    ''' <summary>
    ''' Notifies as "VoIPReference", matching the property name rather than the field's capitalised
    ''' spelling.
    ''' </summary>
    Public Property VoIPReference As String
        Get
            Return VoIPReference1
        End Get
        Set(value As String)
            VoIPReference1 = value
            NotifyPropertyChanged("VoIPReference")
        End Set
    End Property

    ''' <summary>
    ''' Unlike most date and contact-detail properties, this one stores the value without announcing
    ''' it.
    ''' </summary>
    Public Property DateLastCalled As Date
        Get
            Return dateLastCalled1
        End Get
        Set(value As Date)
            dateLastCalled1 = value
        End Set
    End Property

    ''' <summary>
    ''' Shared by the notifying setters. It builds a fresh PropertyChangedEventArgs on each call
    ''' with this instance as sender, and it must be called after the field is assigned so handlers
    ''' read the updated value.
    ''' </summary>
    Private Sub NotifyPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
    ''' <summary>
    ''' Decimal auto-property starting at 0. It keeps fractional years and does not raise
    ''' PropertyChanged.
    ''' </summary>
    Public Property ExperienceInYears As Decimal = 0


End Class
