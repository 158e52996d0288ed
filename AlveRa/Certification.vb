' Holds one certification record for a contact, together with its certificate's details. Keys and
' descriptive text are plain auto-properties that raise nothing. Each backed property stores its
' value in a private field and then calls Changed, which raises PropertyChanged with that
' property's name. HasChanges is a flag that nothing in this class sets.
Imports System.ComponentModel

''' <summary>
''' A contact's certificate (a Certifications row joined to its Certificates row). Only the dates,
''' CertificateReference and Notes raise PropertyChanged, as EditClearance records those by name; the
''' event fires on every set, so a set to the same value still marks a change.
''' </summary>
Public Class Certification
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Listeners get this instance as sender and the changed property's name; with no listeners
    ''' attached, RaiseEvent does nothing.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Both strings start as Nothing until first set.
    ''' </summary>
    Private _certificateReference, _notes As String
    ''' <summary>
    ''' Unset dates hold Date's default value (Date.MinValue), since Date is a value type and cannot
    ''' be Nothing.
    ''' </summary>
    Private _appliedForDate, _validFromDate, _issueDate, _expiryDate, _checkedDate, _reminderDate, _lastupdate As Date

    Public Property CertificationId As String
    Public Property CertificateId As String
    Public Property Certificate As String
    Public Property ContactId As String
    Public Property Description As String
    Public Property Issuer As String
    Public Property IssuerReference As String
    Public Property RegDate As Date
    ''' <summary>
    ''' Setting HasChanges raises no event, and this class never sets it after a backed property
    ''' changes.
    ''' </summary>
    Public Property HasChanges As Boolean

    Public Property CertificateReference As String
        Get
            Return _certificateReference
        End Get
        Set(value As String)
            _certificateReference = value
            ' NameOf keeps the name sent to listeners in step with the property if it is renamed,
            ' which matters because listeners match on that string.
            Changed(NameOf(CertificateReference))
        End Set
    End Property

    Public Property Notes As String
        Get
            Return _notes
        End Get
        Set(value As String)
            _notes = value
            Changed(NameOf(Notes))
        End Set
    End Property

    Public Property AppliedForDate As Date
        Get
            Return _appliedForDate
        End Get
        Set(value As Date)
            _appliedForDate = value
            Changed(NameOf(AppliedForDate))
        End Set
    End Property

    Public Property ValidFromDate As Date
        Get
            Return _validFromDate
        End Get
        Set(value As Date)
            _validFromDate = value
            Changed(NameOf(ValidFromDate))
        End Set
    End Property

    Public Property IssueDate As Date
        Get
            Return _issueDate
        End Get
        Set(value As Date)
            _issueDate = value
            Changed(NameOf(IssueDate))
        End Set
    End Property

    Public Property ExpiryDate As Date
        Get
            Return _expiryDate
        End Get
        Set(value As Date)
            _expiryDate = value
            Changed(NameOf(ExpiryDate))
        End Set
    End Property

    Public Property CheckedDate As Date
        Get
            Return _checkedDate
        End Get
        Set(value As Date)
            _checkedDate = value
            Changed(NameOf(CheckedDate))
        End Set
    End Property

    Public Property ReminderDate As Date
        Get
            Return _reminderDate
        End Get
        Set(value As Date)
            _reminderDate = value
            Changed(NameOf(ReminderDate))
        End Set
    End Property

    Public Property Lastupdate As Date
        Get
            Return _lastupdate
        End Get
        Set(value As Date)
            _lastupdate = value
            Changed(NameOf(Lastupdate))
        End Set
    End Property

    ''' <summary>
    ''' The single place where PropertyChanged is raised, so every backed setter reports its change
    ''' the same way, after its field is already updated.
    ''' </summary>
    Private Sub Changed(name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub
End Class
