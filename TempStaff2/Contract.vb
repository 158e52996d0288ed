' Holds one booking's fields for data binding and tells bound controls about edits through
' INotifyPropertyChanged. Each notifying setter stores the value in its backing field and then
' calls OnPropertyChanged with a literal name, which raises PropertyChanged synchronously.
' NewContract is the only method that does more than get or set a value: it assigns a key, stamps
' the date and login, and blanks most fields. It mixes property writes that notify with direct
' field writes that do not. After NewContract most string fields read as empty strings; before it
' they read Nothing.
Imports System.ComponentModel

''' <summary>
''' Binding object for a booking. Only some setters raise PropertyChanged. ContractId, RegDate,
''' CompanyId, the operative and client fields, UserId, Days, Rates, IsNew, Status, RateId,
''' CustomerOrderNo, ParentContract, PendingContractId, RateComment, PeriodBooking and the
''' auto-properties change without notifying bound controls.
''' </summary>
Public Class Contract
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Listeners match on the name string passed to OnPropertyChanged, not on the property itself.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Each explicit property below reads and writes exactly one of these fields. Until assigned,
    ''' strings are Nothing, Decimal and Integer fields are 0, Booleans are False and DateTimes are
    ''' DateTime.MinValue.
    ''' </summary>
    Private contractId1 As String
    Private regDate1 As DateTime
    Private notes1 As String
    Private companyName1, companyId1 As String
    ''' <summary>
    ''' NewContract resets neither date, so on a fresh instance both stay DateTime.MinValue until a
    ''' caller assigns them.
    ''' </summary>
    Private startDate1, endDate1 As DateTime
    Private operativeId1 As String
    Private operative1 As String
    Private displayName1 As String
    Private clientId1 As String
    Private clientName1 As String
    Private userId1 As String
    Private username1 As String
    Private description1 As String
    Private contractType1 As String
    Private purchaseRef1 As String
    Private clientAccount1 As String
    Private siteReference1 As String
    Private siteName1 As String
    Private location1 As String
    Private payRollNo1 As String
    Private paye1 As String
    Private reportTo1 As String
    Private invoicesTo1 As String
    Private terminationPeriod1 As String
    ''' <summary>
    ''' Seven independent flags. Nothing in this class ties them to Days, StartDate or EndDate, so a
    ''' booking can have working days that fall outside its date range, or no working days at all.
    ''' </summary>
    Private workMon1 As Boolean
    Private workTue1 As Boolean
    Private workWed1 As Boolean
    Private workThu1 As Boolean
    Private workFri1 As Boolean
    Private workSat1 As Boolean
    Private workSun1 As Boolean
    Private payPlan1 As Integer
    Private workHours1 As String
    ''' <summary>
    ''' Days and Rates start as empty collections rather than Nothing, so a Contract built without
    ''' calling NewContract can still be enumerated.
    ''' </summary>
    Private days1 As DaysCollection = New DaysCollection
    Private shiftId1 As String
    ''' <summary>
    ''' Defaults to False; NewContract sets it to True.
    ''' </summary>
    Private textOperative1 As Boolean = False
    Private rates1 As List(Of RateInstance) = New List(Of RateInstance)
    Private IsNew1 As Boolean = False
    Private status1 As String
    Private rateId1 As String
    ''' <summary>
    ''' Both default to 0, and NewContract writes 0 straight to these fields. A reset therefore
    ''' raises no ChargeRate or PayRate event, even though both setters notify.
    ''' </summary>
    Private chargeRate1, payRate1 As Decimal
    Private shift1 As String ' Shift name
    ''' <summary>
    ''' keySkill01 and keySkill02 back KeySkill1 and KeySkill2; the field names carry a leading zero
    ''' the property names lack.
    ''' </summary>
    Private keySkill01, keySkill02 As String
    Private socialSecurityNo1 As String
    Private customerOrderNumber1 As String
    Private shiftHours1 As String
    Private parentContract1 As String
    Private estimatedValue1 As Decimal
    Private pendingContractId1 As String
    Private rateComment1 As String
    ''' <summary>
    ''' NewContract clears the exemption flag but leaves the VAT number, so a reused instance can
    ''' carry a VAT number with VATExempt False.
    ''' </summary>
    Private VATExempt1 As Boolean
    Private VATNo1 As String
    Private periodBooking1 As Boolean
    Private currency1 As String
    ''' <summary>
    ''' These auto-properties raise no change notification.
    ''' </summary>
    Public Property IsLocked As Boolean
    ''' <summary>
    ''' NewContract sets this to String.Empty, so after a reset it reads as an empty string rather
    ''' than Nothing.
    ''' </summary>
    Public Property AvailabilityId As String
    ' The operative's open availability rows this new booking replaces, deleted by its first save.
    <Browsable(False)> Public Property ReplacedAvailabilityIds As New List(Of String)
    Public Property Sector As String
    ''' <summary>
    ''' Resets this instance to a blank booking: a new key, today's date, the current login, and
    ''' IsNew True. StartDate, EndDate, ClientAccount, InvoicesTo, Status, RateId, ShiftId,
    ''' KeySkill1/2, SocialSecurityNo, CustomerOrderNo, ShiftHours, ParentContract, VATNo,
    ''' PeriodBooking, UserId, Days and Rates are not touched and keep any earlier values.
    ''' </summary>
    Public Sub NewContract()
        '***** Creates a blank Contract object *****
        ContractId = RSObjectModel.Application.Factory.GetStringKey
        ' Date.Today has no time part, so RegDate is midnight of the current day.
        RegDate = Date.Today
        ' This goes through the property, so it raises PropertyChanged("Username"). The fields
        ' below are written directly and raise nothing.
        Username = RSObjectModel.Application.LoginName
        IsNew = True
        ' AvailabilityId is an auto-property with no setter logic, so this assignment raises
        ' nothing.
        AvailabilityId = String.Empty
        ' Written to the field directly; TextOperative's setter raises no event anyway, so the
        ' effect is the same as assigning the property.
        textOperative1 = True
        ' Because these writes skip the setters, any control already bound to Shift, ChargeRate,
        ' PayRate, EstimatedValue, Currency or the other blanked fields keeps showing its old
        ' value until it rereads the object.
        shift1 = ""
        chargeRate1 = 0
        payRate1 = 0
        estimatedValue1 = 0
        rateComment1 = ""
        VATExempt1 = False
        terminationPeriod1 = ""
        currency1 = ""
        payPlan1 = 0

        VATExempt1 = False
        notes1 = ""
        companyName1 = ""
        companyId1 = ""
        operative1 = ""
        operativeId1 = ""
        displayName1 = ""
        clientId1 = ""
        clientName1 = ""
        description1 = ""
        contractType1 = ""
        purchaseRef1 = ""
        siteName1 = ""
        siteReference1 = ""
        location1 = ""
        payRollNo1 = ""
        purchaseRef1 = ""
        paye1 = ""
        reportTo1 = ""
        workHours1 = ""
        pendingContractId1 = ""
        ' IsLocked and Sector are auto-properties. These two assignments go through their setters
        ' but still notify no one.
        IsLocked = False
        Sector = String.Empty
        ' The working days are set through their properties, so seven PropertyChanged events fire
        ' here, one per weekday.
        WorkMon = False
        WorkTue = False
        WorkWed = False
        WorkThu = False
        WorkFri = False
        WorkSat = False
        WorkSun = False
    End Sub

    ''' <summary>
    ''' Callers pass literal names, so renaming a property also means updating the string its setter
    ''' sends.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal name As String)
        ' RaiseEvent does nothing when no handler is attached, so setters work on an unbound
        ' instance. Handlers run synchronously inside the calling setter. An exception thrown by a
        ' handler therefore leaves the property assignment after the field has already been
        ' updated.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub


    Public Property ContractId() As String
        Get
            Return contractId1
        End Get
        Set(ByVal Value As String)
            contractId1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Date.Today reads the local clock and time zone, so RegDate is local midnight of the day
    ''' NewContract ran.
    ''' </summary>
    Public Property RegDate() As DateTime
        Get
            Return regDate1
        End Get
        Set(ByVal Value As DateTime)
            regDate1 = Value
        End Set
    End Property
    ''' <summary>
    ''' None of the notifying setters compare old and new values. Assigning the same text again
    ''' still raises PropertyChanged, and bound controls refresh.
    ''' </summary>
    Public Property Notes() As String
        Get
            Return notes1
        End Get
        Set(ByVal Value As String)
            notes1 = Value
            OnPropertyChanged("Notes")
        End Set
    End Property
    Public Property CompanyName() As String
        Get
            Return companyName1
        End Get
        Set(ByVal Value As String)
            companyName1 = Value
            OnPropertyChanged("CompanyName")
        End Set
    End Property
    Public Property CompanyId() As String
        Get
            Return companyId1
        End Get
        Set(ByVal Value As String)
            companyId1 = Value
        End Set
    End Property
    ''' <summary>
    ''' No order is enforced between StartDate and EndDate; an EndDate earlier than StartDate is
    ''' accepted.
    ''' </summary>
    Public Property StartDate() As DateTime
        Get
            Return startDate1
        End Get
        Set(ByVal Value As DateTime)
            ' The field is written before the event is raised, so a handler that reads StartDate
            ' during the notification sees the new value. The same order holds in every notifying
            ' setter.
            startDate1 = Value
            OnPropertyChanged("StartDate")
        End Set
    End Property
    Public Property EndDate() As DateTime
        Get
            Return endDate1
        End Get
        Set(ByVal Value As DateTime)
            endDate1 = Value
            OnPropertyChanged("EndDate")
        End Set
    End Property
    ''' <summary>
    ''' OperativeId, Operative and DisplayName are stored independently. Setting the id neither
    ''' looks up nor refreshes the two name fields, so each has to be assigned on its own to keep
    ''' them consistent.
    ''' </summary>
    Public Property OperativeId() As String
        Get
            Return operativeId1
        End Get
        Set(ByVal Value As String)
            operativeId1 = Value
        End Set
    End Property
    Public Property Operative() As String
        Get
            Return operative1
        End Get
        Set(ByVal Value As String)
            operative1 = Value
        End Set
    End Property

    Public Property DisplayName As String
        Get
            Return displayName1
        End Get
        Set(ByVal Value As String)
            displayName1 = Value
        End Set
    End Property

    ''' <summary>
    ''' ClientId and ClientName follow the same pattern: neither setter touches the other field.
    ''' </summary>
    Public Property ClientId() As String
        Get
            Return clientId1
        End Get
        Set(ByVal Value As String)
            clientId1 = Value
        End Set
    End Property

    Public Property ClientName() As String
        Get
            Return clientName1
        End Get
        Set(ByVal Value As String)
            clientName1 = Value
        End Set
    End Property

    Public Property UserId() As String
        Get
            Return userId1
        End Get
        Set(ByVal Value As String)
            userId1 = Value
        End Set
    End Property
    ''' <summary>
    ''' Apart from the seven weekday flags, this is the only notifying property that NewContract
    ''' assigns through its setter rather than through its field.
    ''' </summary>
    Public Property Username() As String
        Get
            Return username1
        End Get
        Set(ByVal Value As String)
            username1 = Value
            OnPropertyChanged("Username")
        End Set
    End Property
    Public Property Description() As String
        Get
            Return description1
        End Get
        Set(ByVal Value As String)
            description1 = Value
            OnPropertyChanged("Description")
        End Set
    End Property
    Public Property ContractType() As String
        Get
            Return contractType1
        End Get
        Set(ByVal Value As String)
            contractType1 = Value
            OnPropertyChanged("ContractType")
        End Set
    End Property
    Public Property PurchaseRef() As String
        Get
            Return purchaseRef1
        End Get
        Set(ByVal Value As String)
            purchaseRef1 = Value
            OnPropertyChanged("PurchaseRef")
        End Set
    End Property
    ''' <summary>
    ''' NewContract does not reset this field. On a fresh instance it reads Nothing rather than an
    ''' empty string, unlike PurchaseRef or SiteName, which NewContract blanks.
    ''' </summary>
    Public Property ClientAccount() As String
        Get
            Return clientAccount1
        End Get
        Set(ByVal Value As String)
            clientAccount1 = Value
            OnPropertyChanged("ClientAccount")
        End Set
    End Property
    Public Property SiteReference() As String
        Get
            Return siteReference1
        End Get
        Set(ByVal Value As String)
            siteReference1 = Value
            OnPropertyChanged("SiteReference")
        End Set
    End Property
    Public Property SiteName() As String
        Get
            Return siteName1
        End Get
        Set(ByVal Value As String)
            siteName1 = Value
            OnPropertyChanged("SiteName")
        End Set
    End Property
    Public Property Location() As String
        Get
            Return location1
        End Get
        Set(ByVal Value As String)
            location1 = Value
            OnPropertyChanged("Location")
        End Set
    End Property
    Public Property PayRollNo() As String
        Get
            Return payRollNo1
        End Get
        Set(ByVal Value As String)
            payRollNo1 = Value
            OnPropertyChanged("PayRollNo")
        End Set
    End Property
    Public Property PAYE() As String
        Get
            Return paye1
        End Get
        Set(ByVal Value As String)
            paye1 = Value
            OnPropertyChanged("PAYE")
        End Set
    End Property
    Public Property ReportTo() As String
        Get
            Return reportTo1
        End Get
        Set(ByVal Value As String)
            reportTo1 = Value
            OnPropertyChanged("ReportTo")
        End Set
    End Property
    Public Property InvoicesTo() As String
        Get
            Return invoicesTo1
        End Get
        Set(ByVal Value As String)
            invoicesTo1 = Value
            OnPropertyChanged("InvoicesTo")
        End Set
    End Property
    Public Property TerminationPeriod() As String
        Get
            Return terminationPeriod1
        End Get
        Set(ByVal Value As String)
            terminationPeriod1 = Value
            OnPropertyChanged("TerminationPeriod")
        End Set
    End Property
    Public Property WorkMon() As Boolean
        Get
            Return workMon1
        End Get
        Set(ByVal Value As Boolean)
            workMon1 = Value
            OnPropertyChanged("WorkMon")
        End Set
    End Property
    Public Property WorkTue() As Boolean
        Get
            Return workTue1
        End Get
        Set(ByVal Value As Boolean)
            workTue1 = Value
            OnPropertyChanged("WorkTue")
        End Set
    End Property
    Public Property WorkWed() As Boolean
        Get
            Return workWed1
        End Get
        Set(ByVal Value As Boolean)
            workWed1 = Value
            OnPropertyChanged("WorkWed")
        End Set
    End Property
    Public Property WorkThu() As Boolean
        Get
            Return workThu1
        End Get
        Set(ByVal Value As Boolean)
            workThu1 = Value
            OnPropertyChanged("WorkThu")
        End Set
    End Property
    Public Property WorkFri() As Boolean
        Get
            Return workFri1
        End Get
        Set(ByVal Value As Boolean)
            workFri1 = Value
            OnPropertyChanged("WorkFri")
        End Set
    End Property
    Public Property WorkSat() As Boolean
        Get
            Return workSat1
        End Get
        Set(ByVal Value As Boolean)
            workSat1 = Value
            OnPropertyChanged("WorkSat")
        End Set
    End Property
    Public Property WorkSun() As Boolean
        Get
            Return workSun1
        End Get
        Set(ByVal Value As Boolean)
            workSun1 = Value
            OnPropertyChanged("WorkSun")
        End Set
    End Property
    ''' <summary>
    ''' No range check is applied: negative or out-of-range plan numbers are stored as given.
    ''' </summary>
    Public Property Payplan() As Integer
        Get
            Return payPlan1
        End Get
        Set(ByVal Value As Integer)
            payPlan1 = Value
            OnPropertyChanged("PayPlan")
        End Set
    End Property
    ''' <summary>
    ''' A free string with no parsing. Hours in any format are accepted, and nothing relates them to
    ''' Shift, ShiftId or ShiftHours.
    ''' </summary>
    Public Property WorkHours() As String
        Get
            Return workHours1
        End Get
        Set(ByVal Value As String)
            workHours1 = Value
            OnPropertyChanged("WorkHours")
        End Set
    End Property
    ''' <summary>
    ''' The reference is replaced without notification or a null guard; a Nothing assigned here is
    ''' returned as is.
    ''' </summary>
    Public Property Days() As DaysCollection
        Get
            ' The getter returns the stored collection itself. A caller that adds or removes days
            ' changes this booking directly, and no notification is raised.
            Return days1
        End Get
        Set(ByVal Value As DaysCollection)
            days1 = Value
        End Set
    End Property

    ''' <summary>
    ''' ShiftId survives NewContract while the shift name is blanked, so a reused instance can hold
    ''' a shift id alongside an empty Shift.
    ''' </summary>
    Public Property ShiftId() As String
        Get
            Return shiftId1
        End Get
        Set(ByVal Value As String)
            shiftId1 = Value
            OnPropertyChanged("ShiftId")
        End Set
    End Property

    Public Property TextOperative() As Boolean
        Get
            Return textOperative1
        End Get
        Set(ByVal Value As Boolean)
            textOperative1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as Days: the list is swapped by reference, no event is raised, and Nothing is not
    ''' rejected.
    ''' </summary>
    Public Property Rates() As List(Of RateInstance)
        Get
            ' As with Days, the getter hands out the live list, so adding a RateInstance through
            ' it changes this booking without any event.
            Return rates1
        End Get
        Set(ByVal Value As List(Of RateInstance))
            ' After this assignment, this instance and the caller share one list. Later edits
            ' through either reference show in both.
            rates1 = Value
        End Set
    End Property

    ''' <summary>
    ''' In the code shown, only NewContract sets this to True; nothing here sets it back to False.
    ''' </summary>
    Public Property IsNew() As Boolean
        Get
            Return Me.IsNew1
        End Get
        Set(ByVal Value As Boolean)
            IsNew1 = Value
        End Set
    End Property
    Public Property Status() As String
        Get
            Return status1
        End Get
        Set(ByVal Value As String)
            status1 = Value
        End Set
    End Property

    ''' <summary>
    ''' RateId survives NewContract while ChargeRate and PayRate drop to 0, so a reused instance can
    ''' point at a rate whose amounts read 0.
    ''' </summary>
    Public Property RateId() As String
        Get
            Return rateId1
        End Get
        Set(ByVal Value As String)
            rateId1 = Value
            OnPropertyChanged("RateId")
        End Set
    End Property

    ''' <summary>
    ''' ChargeRate and PayRate are stored independently; no margin or sign rule between them is
    ''' enforced here.
    ''' </summary>
    Public Property ChargeRate() As Decimal
        Get
            Return chargeRate1
        End Get
        Set(ByVal Value As Decimal)
            chargeRate1 = Value
            OnPropertyChanged("ChargeRate")
        End Set
    End Property

    Public Property PayRate() As Decimal
        Get
            Return payRate1
        End Get
        Set(ByVal Value As Decimal)
            payRate1 = Value
            OnPropertyChanged("PayRate")
        End Set
    End Property

    Public Property Shift() As String
        Get
            Return shift1
        End Get
        Set(ByVal Value As String)
            shift1 = Value
            OnPropertyChanged("Shift")
        End Set
    End Property

    Public Property KeySkill1() As String
        Get
            Return keySkill01
        End Get
        Set(ByVal Value As String)
            keySkill01 = Value
            OnPropertyChanged("KeySkill1")
        End Set
    End Property
    Public Property KeySkill2() As String
        Get
            Return keySkill02
        End Get
        Set(ByVal Value As String)
            keySkill02 = Value
            OnPropertyChanged("KeySkill2")
        End Set
    End Property
    Public Property SocialSecurityNo() As String
        Get
            Return socialSecurityNo1
        End Get
        Set(ByVal Value As String)
            socialSecurityNo1 = Value
            OnPropertyChanged("SocialSecurityNo")
        End Set
    End Property

    ''' <summary>
    ''' Unlike PurchaseRef, which notifies and is blanked by NewContract, this order number neither
    ''' notifies nor resets.
    ''' </summary>
    Public Property CustomerOrderNo() As String
        Get
            Return customerOrderNumber1
        End Get
        Set(ByVal Value As String)
            customerOrderNumber1 = Value
        End Set

    End Property

    ''' <summary>
    ''' Stored as a plain string with no format check; nothing here derives it from Shift or
    ''' ShiftId.
    ''' </summary>
    Public Property ShiftHours() As String
        Get
            Return shiftHours1
        End Get
        Set(ByVal Value As String)
            shiftHours1 = Value
            OnPropertyChanged("ShiftHours")
        End Set
    End Property
    Public Property ParentContract() As String
        Get
            Return parentContract1
        End Get
        Set(ByVal Value As String)
            parentContract1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; it is not derived here from the rates or the booked days.
    ''' </summary>
    Public Property EstimatedValue() As Decimal
        Get
            Return estimatedValue1
        End Get
        Set(ByVal value As Decimal)
            estimatedValue1 = value
            OnPropertyChanged("EstimatedValue")

        End Set
    End Property
    ''' <summary>
    ''' NewContract blanks this field to an empty string; its setter raises no event either way.
    ''' </summary>
    Public Property PendingContractId() As String
        Get
            Return pendingContractId1
        End Get
        Set(ByVal Value As String)
            pendingContractId1 = Value
        End Set
    End Property
    ''' <summary>
    ''' NewContract resets this comment to an empty string alongside the rates, but unlike
    ''' ChargeRate and PayRate its setter never notifies.
    ''' </summary>
    Public Property RateComment() As String
        Get
            Return rateComment1
        End Get
        Set(ByVal Value As String)
            rateComment1 = Value
        End Set
    End Property
    Public Property VATExempt() As Boolean
        Get
            Return VATExempt1
        End Get
        Set(ByVal value As Boolean)
            VATExempt1 = value
            OnPropertyChanged("VATExempt")
        End Set
    End Property
    Public Property VATNo() As String
        Get
            Return VATNo1
        End Get
        Set(ByVal value As String)
            VATNo1 = value
            OnPropertyChanged("VATNo")
        End Set
    End Property
    ''' <summary>
    ''' Nothing in this class reads this flag. It does not change how Days, StartDate or EndDate are
    ''' stored or returned.
    ''' </summary>
    Public Property PeriodBooking() As Boolean
        Get
            Return periodBooking1
        End Get
        Set(ByVal Value As Boolean)
            periodBooking1 = Value
        End Set
    End Property
    ''' <summary>
    ''' NewContract blanks this field silently, though assigning Currency afterwards does raise
    ''' PropertyChanged.
    ''' </summary>
    Public Property Currency() As String
        Get
            Return currency1
        End Get
        Set(ByVal Value As String)
            currency1 = Value
            OnPropertyChanged("Currency")
        End Set
    End Property

End Class
