' Holds the address and contact details of the company whose database the connection points at;
' Populate reads them from the system database's company table. ConnCls must be set, with Database
' naming the company database, before Populate is called. Populate opens its own context from a
' clone of that connection and copies each column, trimmed, into the matching property. Until
' Populate succeeds, the text properties hold empty strings.
Imports EvtaNex

''' <summary>
''' ComClass exposes the class and its public members to COM callers.
''' </summary>
<ComClass()>
Public Class CompanyCls
    ''' <summary>
    ''' Text fields start as empty strings so reads before Populate never return Nothing. _userid
    ''' has no initializer and stays Nothing until Populate sets it.
    ''' </summary>
    Private _companyname As String = String.Empty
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
    ''' Populate reads Database, SysDatabase, User and the secured connection string from this
    ''' object, so it must be replaced or configured before that call.
    ''' </summary>
    Private _connclass As New Connection
    Private _userid As String

    Public Property UserID() As String
        Get
            Return _userid
        End Get
        Set(ByVal value As String)
            _userid = value
        End Set
    End Property

    Public Property ConnCls() As Connection
        Get
            Return Me._connclass
        End Get
        Set(ByVal value As Connection)
            Me._connclass = value
        End Set
    End Property
    Public Property UserDefined2() As String
        Get
            Return Me._userdef2
        End Get
        Set(ByVal value As String)
            Me._userdef2 = value
        End Set
    End Property
    Public Property UserDefined1() As String
        Get
            Return Me._userdef1
        End Get
        Set(ByVal value As String)
            Me._userdef1 = value
        End Set
    End Property
    Public Property Fax() As String
        Get
            Return Me._fax
        End Get
        Set(ByVal value As String)
            Me._fax = value
        End Set
    End Property
    Public Property Phone3() As String
        Get
            Return Me._phone3
        End Get
        Set(ByVal value As String)
            Me._phone3 = value
        End Set
    End Property
    Public Property Phone2() As String
        Get
            Return Me._phone2
        End Get
        Set(ByVal value As String)
            Me._phone2 = value
        End Set
    End Property
    Public Property Phone1() As String
        Get
            Return Me._phone1
        End Get
        Set(ByVal value As String)
            Me._phone1 = value
        End Set
    End Property
    Public Property Zip() As String
        Get
            Return Me._zip
        End Get
        Set(ByVal value As String)
            Me._zip = value
        End Set
    End Property
    Public Property State() As String
        Get
            Return Me._state
        End Get
        Set(ByVal value As String)
            Me._state = value
        End Set
    End Property
    Public Property City() As String
        Get
            Return Me._companycity
        End Get
        Set(ByVal value As String)
            Me._companycity = value
        End Set
    End Property
    Public Property Address3() As String
        Get
            Return Me._companyaddress3
        End Get
        Set(ByVal value As String)
            Me._companyaddress3 = value
        End Set
    End Property
    Public Property Address2() As String
        Get
            Return Me._companyaddress2
        End Get
        Set(ByVal value As String)
            Me._companyaddress2 = value
        End Set
    End Property
    Public Property Address1() As String
        Get
            Return Me._companyaddress1
        End Get
        Set(ByVal value As String)
            Me._companyaddress1 = value
        End Set
    End Property
    Public Property AddressID() As String
        Get
            Return Me._companyaddressid
        End Get
        Set(ByVal value As String)
            Me._companyaddressid = value
        End Set
    End Property
    Public Property DatabaseName() As String
        Get
            Return Me._companydatabasename
        End Get
        Set(ByVal value As String)
            Me._companydatabasename = value
        End Set
    End Property
    Public Property ID() As Short
        Get
            Return Me._companyid
        End Get
        Set(ByVal value As Short)
            Me._companyid = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return Me._companyname
        End Get
        Set(ByVal value As String)
            Me._companyname = value
        End Set
    End Property


    Public Sub Populate()
        Try
            Using nConn As Connection = Me.ConnCls.Clone
                ' The context is built from the unsecured form of the clone's connection string.
                ' The Using blocks dispose both the context and the clone on every exit path,
                ' including the throw below.
                Using _dxContext As New DynamicsDataContext(Authentication.Security.ConvertToUnsecureString(nConn.SecuredConnectionString))
                    nConn.dbConnect(_dxContext)
                    ' Company records are looked up in the system database, so the context is
                    ' switched there. ConnCls.Database is then used only as the key naming the
                    ' company.
                    _dxContext.Connection.ChangeDatabase(Me.ConnCls.SysDatabase)
                    If _dxContext.existCompanyID(Me.ConnCls.Database.Trim) Then
                        ' The trimmed database name is first mapped to a company id, and that id
                        ' fetches the single company row.
                        Dim ncmp As SY01500 = _dxContext.getCompany(_dxContext.getCompanyID(Me.ConnCls.Database.Trim)).SingleOrDefault
                        ID = ncmp.CMPANYID
                        Address1 = ncmp.ADDRESS1.Trim
                        Address2 = ncmp.ADDRESS2.Trim
                        Address3 = ncmp.ADDRESS3.Trim
                        AddressID = ncmp.LOCATNID.Trim
                        City = ncmp.CITY.Trim
                        DatabaseName = ncmp.INTERID.Trim
                        Fax = ncmp.FAXNUMBR.Trim
                        Name = ncmp.CMPNYNAM.Trim
                        Phone1 = ncmp.PHONE1.Trim
                        Phone2 = ncmp.PHONE2.Trim
                        Phone3 = ncmp.PHONE3.Trim
                        State = ncmp.STATE.Trim
                        Zip = ncmp.ZIPCODE.Trim
                        UserDefined1 = ncmp.UDCOSTR1.Trim
                        UserDefined2 = ncmp.UDCOSTR2.Trim
                        ' UserID comes from the connection's login, not from the company row.
                        UserID = nConn.User.Trim
                    Else
                        ' A database name with no company record raises an error instead of
                        ' leaving the properties empty, and the catch below passes it on to the
                        ' caller.
                        Throw New ApplicationException("The Company data record could not be accessed")
                    End If
                    ' The connection is closed before the Using block disposes the context.
                    _dxContext.Connection.Close()
                    _dxContext.Connection.Dispose()
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
