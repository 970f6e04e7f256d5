' Holds one company's identifying, address and contact values as a COM-visible object nested in
' CRViewer, which keeps an instance in its CompanyData property. Each property is a plain
' read-write wrapper over its own backing field, with no validation or shared state.
' CRViewer.populateCompanyData reads these properties by reflection, matching a report formula
' name with "Company" removed against the property name, so the property names here work as part
' of the contract with report files.
Imports System.Runtime.InteropServices

Partial Public Class CRViewer
    ''' <summary>
    ''' ComClass exposes the public properties to COM clients through a generated class interface.
    ''' </summary>
    <Microsoft.VisualBasic.ComClass()> Public Class Company

        ''' <summary>
        ''' String fields start as String.Empty rather than Nothing, so a property that is never set
        ''' still becomes an empty quoted string when copied into a report formula.
        ''' </summary>
        Private _companyname As String = String.Empty
        ''' <summary>
        ''' Held as a Short, so the ID is limited to the range -32768 to 32767.
        ''' </summary>
        Private _companyid As Short
        Private _companydatabasename As String = String.Empty
        Private _companyaddressid As String = String.Empty
        Private _companyaddress1 As String = String.Empty
        Private _companyaddress2 As String = String.Empty
        Private _companyaddress3 As String = String.Empty
        Private _companycity As String = String.Empty
        Private _state As String = String.Empty
        Private _zip As String = String.Empty
        Private _phone1 As String = String.Empty
        Private _phone2 As String = String.Empty
        Private _phone3 As String = String.Empty
        Private _fax As String = String.Empty
        Private _userdef1 As String = String.Empty
        Private _userdef2 As String = String.Empty
        ''' <summary>
        ''' The reflection lookup in populateCompanyData uses the exact property name, so renaming
        ''' this or any other property here stops the formula mapped to it from being filled.
        ''' </summary>
        Public Property UserDefined2() As String
            Get
                Return _userdef2
            End Get
            Set(ByVal value As String)
                _userdef2 = value
            End Set
        End Property

        Public Property UserDefined1() As String
            Get
                Return _userdef1
            End Get
            Set(ByVal value As String)
                _userdef1 = value
            End Set
        End Property

        Public Property Fax() As String
            Get
                Return _fax
            End Get
            Set(ByVal value As String)
                _fax = value
            End Set
        End Property

        Public Property Phone3() As String
            Get
                Return _phone3
            End Get
            Set(ByVal value As String)
                _phone3 = value
            End Set
        End Property

        Public Property Phone2() As String
            Get
                Return _phone2
            End Get
            Set(ByVal value As String)
                _phone2 = value
            End Set
        End Property

        Public Property Phone1() As String
            Get
                Return _phone1
            End Get
            Set(ByVal value As String)
                _phone1 = value
            End Set
        End Property

        Public Property Zip() As String
            Get
                Return _zip
            End Get
            Set(ByVal value As String)
                _zip = value
            End Set
        End Property

        Public Property State() As String
            Get
                Return _state
            End Get
            Set(ByVal value As String)
                _state = value
            End Set
        End Property

        ''' <summary>
        ''' The backing field keeps a _company prefix, but reflection sees only the property name: a
        ''' formula named CompanyCity, if CompanyFields lists it, strips to City and resolves here.
        ''' </summary>
        Public Property City() As String
            Get
                Return _companycity
            End Get
            Set(ByVal value As String)
                _companycity = value
            End Set
        End Property

        Public Property Address3() As String
            Get
                Return _companyaddress3
            End Get
            Set(ByVal value As String)
                _companyaddress3 = value
            End Set
        End Property

        Public Property Address2() As String
            Get
                Return _companyaddress2
            End Get
            Set(ByVal value As String)
                _companyaddress2 = value
            End Set
        End Property

        Public Property Address1() As String
            Get
                Return _companyaddress1
            End Get
            Set(ByVal value As String)
                _companyaddress1 = value
            End Set
        End Property

        Public Property AddressID() As String
            Get
                Return _companyaddressid
            End Get
            Set(ByVal value As String)
                _companyaddressid = value
            End Set
        End Property

        ''' <summary>
        ''' Only stored here; the database used for the report logon comes from CRViewer.GPDatabase,
        ''' not from this value.
        ''' </summary>
        Public Property DatabaseName() As String
            Get
                Return _companydatabasename
            End Get
            Set(ByVal value As String)
                _companydatabasename = value
            End Set
        End Property

        ''' <summary>
        ''' When copied into a formula the number is concatenated into text, so an ID of 12 becomes
        ''' the quoted string "12", not a numeric value.
        ''' </summary>
        Public Property ID() As Short
            Get
                Return _companyid
            End Get
            Set(ByVal value As Short)
                _companyid = value
            End Set
        End Property

        ''' <summary>
        ''' Reached by a formula named CompanyName, if CompanyFields lists it, because removing
        ''' "Company" leaves Name.
        ''' </summary>
        Public Property Name() As String
            Get
                Return _companyname
            End Get
            Set(ByVal value As String)
                _companyname = value
            End Set
        End Property

    End Class
End Class
