Imports TELTANORSystem.ConstantsAndStructures

''' <summary>
''' Serialization writes every private field, SSN and DOB included, so any serialized copy carries
''' those values.
''' </summary>
<Serializable()> _
Public Class Person
    ''' <summary>
    ''' Every property below stores and returns its field as given, with no validation, trimming or
    ''' null check, so Nothing and empty strings pass straight through.
    ''' </summary>
    Private _title As String
    Private _firstName As String
    Private _middleName As String
    Private _middleInitial As String
    Private _lastName As String
    ''' <summary>
    ''' Until it is set, the enum holds its zero value, whichever member that is.
    ''' </summary>
    Private _gender As TELTANOREnumerations.GENDERINFO
    ''' <summary>
    ''' Mail and residential addresses are separate fields, and setting one never fills in the
    ''' other.
    ''' </summary>
    Private _mailAddress As TELTANORDataStructures.CONTACTINFO
    Private _residentialAddress As TELTANORDataStructures.CONTACTINFO
    Private _homePhone As TELTANORDataStructures.PHONEINFO
    Private _workPhone As TELTANORDataStructures.PHONEINFO
    ''' <summary>
    ''' Held as a plain string in whatever format the caller supplies.
    ''' </summary>
    Private _SSN As String
    ''' <summary>
    ''' Until it is set, DOB is Date.MinValue (1/1/0001), not Nothing. Test for that before treating
    ''' it as a real date.
    ''' </summary>
    Private _DOB As Date

    ''' <summary>
    ''' Protected Friend limits access to this assembly and to derived classes.
    ''' </summary>
    Protected Friend Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal Value As String)
            _title = Value
        End Set
    End Property
    ''' <summary>
    ''' The only Public property, so code outside the assembly can read and replace the home phone
    ''' but nothing else here.
    ''' </summary>
    Public Property HomePhone() As TELTANORDataStructures.PHONEINFO
        Get
            Return _homePhone
        End Get
        Set(ByVal Value As TELTANORDataStructures.PHONEINFO)
            _homePhone = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored address field as it is, so callers get whatever was last assigned.
    ''' </summary>
    Protected Friend Property ResidentialAddress() As TELTANORDataStructures.CONTACTINFO
        Get
            Return _residentialAddress
        End Get
        Set(ByVal Value As TELTANORDataStructures.CONTACTINFO)
            _residentialAddress = Value
        End Set
    End Property
    Protected Friend Property MailAddress() As TELTANORDataStructures.CONTACTINFO
        Get
            Return _mailAddress
        End Get
        Set(ByVal Value As TELTANORDataStructures.CONTACTINFO)
            _mailAddress = Value
        End Set
    End Property
    Protected Friend Property FirstName() As String
        Get
            Return _firstName
        End Get
        Set(ByVal Value As String)
            _firstName = Value
        End Set
    End Property
    Protected Friend Property MiddleName() As String
        Get
            Return _middleName
        End Get
        Set(ByVal Value As String)
            _middleName = Value
        End Set
    End Property
    Protected Friend Property LastName() As String
        Get
            Return _lastName
        End Get
        Set(ByVal Value As String)
            _lastName = Value
        End Set
    End Property
    ''' <summary>
    ''' Any enum value is accepted, including integers cast to the enum that match no named member.
    ''' </summary>
    Protected Friend Property Gender() As TELTANOREnumerations.GENDERINFO
        Get
            Return _gender
        End Get
        Set(ByVal Value As TELTANOREnumerations.GENDERINFO)
            _gender = Value
        End Set
    End Property
    Protected Friend Property SSN() As String
        Get
            ' Returns the raw stored value unmasked, so every caller with access sees the full
            ' string.
            Return _SSN
        End Get
        Set(ByVal Value As String)
            _SSN = Value
        End Set
    End Property
    ''' <summary>
    ''' Any Date is accepted, including future dates, and no age is derived from it.
    ''' </summary>
    Protected Friend Property DOB() As Date
        Get
            Return _DOB
        End Get
        Set(ByVal Value As Date)
            _DOB = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored apart from MiddleName; setting one never updates the other.
    ''' </summary>
    Protected Friend Property MiddleInitial() As String
        Get
            Return _middleInitial
        End Get
        Set(ByVal Value As String)
            _middleInitial = Value
        End Set
    End Property
End Class
