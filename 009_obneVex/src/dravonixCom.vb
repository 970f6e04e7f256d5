' Provides COM-registered helpers: thin COM-facing wrappers over generic List and Dictionary
' types, reversible Rijndael text encryption keyed by a caller salt, a one-way salted SHA-256
' registration key, and a large shared utility class. inst.CreateRegKey passes SiteName and
' DravonixKey to Crypto.Encryption. EncryptDecryptClass keeps its pass phrase, vector, iteration
' count and key size in shared fields, and its encrypt and decrypt functions must both read them
' unchanged. DSNtoConnStr reads an ODBC DSN from the registry, builds a SQL Server connection
' string, can test-open it through a late-bound database context, and reports the outcome in a
' connClass. getCompanyList lists databases through such a context and filters them with StrIn,
' and StringEnumeration lets a derived class declare shared string-valued fields that its nested
' Enum helper finds by reflection.
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Collections
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text


''' <summary>
''' The three GUID literals in this attribute repeat ClassId, InterfaceId and EventsId below in the
''' same order, so a change to either side has to be made to both.
''' </summary>
<Microsoft.VisualBasic.ComClass("4ef08dab-f713-4359-a55e-62b47e2478b5", "f2cb4f4b-9b79-46e2-be5b-a4f66b25d6ed", "10ba2070-8edb-4ed6-899b-857b36b8fecf")> _
Public Class dravonixCom
    ' These Guids are used by COM to identify the various items.
    Public Const ClassId As String = "4ef08dab-f713-4359-a55e-62b47e2478b5"
    Public Const InterfaceId As String = "f2cb4f4b-9b79-46e2-be5b-a4f66b25d6ed"
    Public Const EventsId As String = "10ba2070-8edb-4ed6-899b-857b36b8fecf"

    ' A creatable ActiveX/COM object must have a public
    ' parameterless constructor.
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Wraps a List(Of Object) so COM callers get indexed access, counting, lookup and sorting.
    ''' Members after Dispose act on a field that is Nothing and throw NullReferenceException.
    ''' </summary>
    <ComClass()> _
    Public Class ListOf

        Private _objList As Collections.Generic.List(Of Object)

        ''' <summary>
        ''' Indexes are zero-based; an index below 0 or at or above Count throws
        ''' ArgumentOutOfRangeException from the underlying list.
        ''' </summary>
        Public ReadOnly Property Item(ByVal index As Integer) As Object
            Get
                Return _objList.Item(index)
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return _objList.Count
            End Get
        End Property

        Public Sub New()
            _objList = New Collections.Generic.List(Of Object)()
        End Sub

        Public Sub Add(ByVal field As Object)
            _objList.Add(field)
        End Sub

        ''' <summary>
        ''' The lambda compares with VB's late-bound = on Object, so matching is by value (for
        ''' example a boxed 5 matches another boxed 5), not by reference. Element types that =
        ''' cannot compare throw at run time.
        ''' </summary>
        Public Function Exists(ByVal field As Object) As Boolean
            Return _objList.Exists(Function(f As Object) f = field)
        End Function

        ''' <summary>
        ''' Returns the position of the first element that compares equal under the same late-bound
        ''' =, or -1 when none does.
        ''' </summary>
        Public Function FindIndex(ByVal field As Object) As Integer
            Return _objList.FindIndex(Function(f As Object) f = field)
        End Function

        ''' <summary>
        ''' Uses the default comparer, so every element must be comparable with every other; a list
        ''' that mixes, say, strings and integers throws InvalidOperationException.
        ''' </summary>
        Public Sub Sort()
            _objList.Sort()
        End Sub

        ''' <summary>
        ''' Drops the list reference instead of clearing it, so the object cannot be reused
        ''' afterwards.
        ''' </summary>
        Public Sub Dispose()
            _objList = Nothing
        End Sub

    End Class

    ''' <summary>
    ''' Keeps a string-to-string map in its own Dictionary field; the storage inherited from
    ''' DictionaryBase is not touched by any member shown here.
    ''' </summary>
    <ComClass()> _
    Public Class DictionaryOfStrStr
        Inherits DictionaryBase
        Private _objDictionary As Generic.Dictionary(Of String, String)

        ''' <summary>
        ''' Reading a missing key throws KeyNotFoundException, while writing a missing key adds it,
        ''' and writing an existing key replaces its value.
        ''' </summary>
        Public Property Item(ByVal key As String) As String
            Get
                Return _objDictionary.Item(key)

            End Get
            Set(ByVal value As String)
                _objDictionary.Item(key) = value
            End Set
        End Property
        ''' <summary>
        ''' Positions follow the dictionary's enumeration order, which its contract does not define.
        ''' Each call walks from the start, so reading every index from 0 to Count-1 costs time
        ''' quadratic in Count.
        ''' </summary>
        Public ReadOnly Property ElementAt(ByVal index As Integer) As String
            Get
                Return _objDictionary.ElementAt(index).Value
            End Get
        End Property
        Public ReadOnly Property Count() As Integer
            Get
                Return _objDictionary.Count
            End Get
        End Property
        Public Sub New()
            _objDictionary = New Generic.Dictionary(Of String, String)()
        End Sub

        ''' <summary>
        ''' Never throws for a missing key: it returns False and sets data to Nothing.
        ''' </summary>
        Public Function TryGetValue(ByVal key As String, ByRef data As String) As Boolean
            Return _objDictionary.TryGetValue(key, data)
        End Function

        ''' <summary>
        ''' Throws ArgumentException when the key already exists and ArgumentNullException for a
        ''' Nothing key; use Item to overwrite.
        ''' </summary>
        Public Sub Add(ByVal key As String, ByVal field As String)
            _objDictionary.Add(key, field)
        End Sub

        ''' <summary>
        ''' Finds the key at that position, then writes through the indexer. Only the value changes,
        ''' so the key set, Count and the other positions remain as they were.
        ''' </summary>
        Public Sub SetValueAtElement(ByVal index As Integer, ByVal data As String)
            _objDictionary(_objDictionary.ElementAt(index).Key) = data
        End Sub
        ''' <summary>
        ''' Only a True argument releases the map; afterwards every member throws
        ''' NullReferenceException.
        ''' </summary>
        Public Overloads Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _objDictionary = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Same pattern with Integer keys. KeyAt lets a COM caller walk the pairs by position, reading
    ''' KeyAt(i) and ElementAt(i) for i from 0 to Count-1.
    ''' </summary>
    <ComClass()> _
    Public Class DictionaryOfIntStr
        Inherits DictionaryBase
        Private _objDictionary As Generic.Dictionary(Of Integer, String)
        Public Property Item(ByVal key As Integer) As String
            Get
                Return _objDictionary.Item(key)
            End Get
            Set(ByVal value As String)
                _objDictionary.Item(key) = value
            End Set
        End Property
        Public ReadOnly Property ElementAt(ByVal index As Integer) As String
            Get
                Return _objDictionary.ElementAt(index).Value
            End Get
        End Property
        ''' <summary>
        ''' KeyAt(i) and ElementAt(i) describe the same pair only while nothing is added between the
        ''' two calls.
        ''' </summary>
        Public ReadOnly Property KeyAt(ByVal index As Integer) As Integer
            Get
                Return _objDictionary.ElementAt(index).Key
            End Get
        End Property
        Public ReadOnly Property Count() As Integer
            Get
                Return _objDictionary.Count
            End Get
        End Property
        Public Sub New()
            _objDictionary = New Generic.Dictionary(Of Integer, String)()
        End Sub

        ''' <summary>
        ''' For a missing key this returns False and leaves data as Nothing.
        ''' </summary>
        Public Function TryGetValue(ByVal key As Integer, ByRef data As String) As Boolean
            Return _objDictionary.TryGetValue(key, data)
        End Function

        Public Sub Add(ByVal key As Integer, ByVal field As String)
            _objDictionary.Add(key, field)
        End Sub
        Public Sub SetValueAtElement(ByVal index As Integer, ByVal data As String)
            _objDictionary(_objDictionary.ElementAt(index).Key) = data
        End Sub
        Public Overloads Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _objDictionary = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Same wrapper with String keys and Integer values, including KeyAt for walking pairs by
    ''' position.
    ''' </summary>
    <ComClass()> _
    Public Class DictionaryOfStrInt
        Inherits DictionaryBase
        Private _objDictionary As Generic.Dictionary(Of String, Integer)

        Public Property Item(ByVal key As String) As Integer
            Get
                Return _objDictionary.Item(key)
            End Get
            Set(ByVal value As Integer)
                _objDictionary.Item(key) = value
            End Set
        End Property
        Public ReadOnly Property ElementAt(ByVal index As Integer) As Integer
            Get
                Return _objDictionary.ElementAt(index).Value
            End Get
        End Property
        Public ReadOnly Property KeyAt(ByVal index As Integer) As String
            Get
                Return _objDictionary.ElementAt(index).Key
            End Get
        End Property
        Public ReadOnly Property Count() As Integer
            Get
                Return _objDictionary.Count
            End Get
        End Property
        Public Sub New()
            _objDictionary = New Generic.Dictionary(Of String, Integer)()
        End Sub

        ''' <summary>
        ''' For a missing key data becomes 0, so a stored 0 can be told apart from an absent key
        ''' only by the return value.
        ''' </summary>
        Public Function TryGetValue(ByVal key As String, ByRef data As Integer) As Boolean
            Return _objDictionary.TryGetValue(key, data)
        End Function

        Public Sub Add(ByVal key As String, ByVal field As Integer)
            _objDictionary.Add(key, field)
        End Sub
        ''' <summary>
        ''' Replaces the value of the pair at that position and keeps its key; an index outside
        ''' 0..Count-1 throws ArgumentOutOfRangeException.
        ''' </summary>
        Public Sub SetValueAtElement(ByVal index As Integer, ByVal data As Integer)
            _objDictionary(_objDictionary.ElementAt(index).Key) = data
        End Sub
        Public Overloads Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _objDictionary = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Encrypts and decrypts text with a Rijndael key derived from the shared pass phrase and a
    ''' caller-supplied salt. Text encrypted with one salt decrypts only with that same salt.
    ''' </summary>
    <ComClass()> Public Class EncryptDecryptClass

#Region "SQL DB Connection Utility"
        ''' <summary>
        ''' Both functions read these shared fields, so any change to the phrase, iteration count,
        ''' vector or key size leaves text encrypted earlier undecryptable.
        ''' </summary>
        Private Shared m_strPassPhrase As String = "PASS_PHRASE_PLACEHOLDER"        ' can be any string
        Private Shared m_strHashAlgorithm As String = "MD5"        ' can be "MD5" or "SHA1"
        Private Shared m_strPasswordIterations As Integer = 2            ' can be any number
        Private Shared m_strInitVector As String = "@1B2c3D4e5F6g7H8" ' must be 16 bytes
        ''' <summary>
        ''' Divided by 8 to get the number of key bytes to derive: 256 gives 32 bytes, 192 gives 24
        ''' and 128 gives 16, all key lengths Rijndael accepts.
        ''' </summary>
        Private Shared m_intKeySize As Integer = 256        ' can be 192 or 128
        '******************************************************************************
        ' encrypt PASSWORD
        '******************************************************************************
        Friend Shared Function EncryptPasswordMD5(ByVal plainText As String, _
 ByVal p_strSaltValue As String) As String
            ' Overwritten on both paths: Base64 ciphertext on success, Nothing on any failure.
            Dim strReturnValue As String = String.Empty

            Try

                ' ASCII yields one byte per character. Rijndael's default 128-bit block needs
                ' exactly 16 IV bytes, and CreateEncryptor throws for any other length, which the
                ' Catch turns into Nothing.
                Dim baInitVector() As Byte = System.Text.Encoding.ASCII.GetBytes(m_strInitVector)
                Dim baKey() As Byte
                Dim baPlainTextBytes() As Byte


                ' Rfc2898DeriveBytes rejects salts shorter than 8 bytes, so a salt under 8
                ' characters ends in the Catch and returns Nothing. ASCII encoding turns each
                ' non-ASCII character into '?', so salts that differ only in such characters
                ' derive the same key.
                Dim baSaltValueBytes() As Byte = System.Text.Encoding.ASCII.GetBytes _
                            (p_strSaltValue)

                'now convert your text to bytes
                baPlainTextBytes = System.Text.Encoding.UTF8.GetBytes(plainText)

                ' Derives key bytes from the pass phrase, salt and iteration count. The same three
                ' inputs always give the same bytes, which is what lets DecryptPasswordMD5 rebuild
                ' the key.
                Dim passwordPDB2 As New _
                System.Security.Cryptography.Rfc2898DeriveBytes(m_strPassPhrase, _
                       baSaltValueBytes, _
                       m_strPasswordIterations)
                Dim byteNumberToExtract As Integer = 0

                'then use that hash value(we need the byte value so this is where we convert to bytes)
                byteNumberToExtract = CInt(m_intKeySize / 8)
                ' With m_intKeySize at 256 this asks for 32 bytes; the request must match the
                ' decrypting side byte for byte.
                baKey = passwordPDB2.GetBytes(byteNumberToExtract)

                Dim symmetricKey As New System.Security.Cryptography.RijndaelManaged
                ' CBC with the default PKCS7 padding rounds the output up to whole 16-byte blocks
                ' and always adds at least one padding byte.
                symmetricKey.Mode = System.Security.Cryptography.CipherMode.CBC
                Dim encryptor As System.Security.Cryptography.ICryptoTransform = symmetricKey.CreateEncryptor _
                                  (baKey, baInitVector)

                Dim memoryStream As New System.IO.MemoryStream
                Dim cryptoStream As New System.Security.Cryptography.CryptoStream(memoryStream, _
                                  encryptor, _
                                  System.Security.Cryptography.CryptoStreamMode.Write)

                cryptoStream.Write(baPlainTextBytes, 0, baPlainTextBytes.Length)
                ' Writes the last, padded block; without it the stream would hold only complete
                ' blocks and decryption would fail. Example: 5 plaintext bytes give 16 cipher
                ' bytes (24 Base64 characters), and 16 plaintext bytes give 32 (44 characters).
                cryptoStream.FlushFinalBlock()
                Dim baCipherTextBytes() As Byte = memoryStream.ToArray()
                memoryStream.Close()
                cryptoStream.Close()

                ' Note: IF AT ALL POSSIBLE PASS THE BYTE() TO YOUR DATABASE
                Dim strCipherText As String = System.Convert.ToBase64String(baCipherTextBytes)

                strReturnValue = strCipherText

            Catch ex As Exception
                ' All failures, including a short salt or a bad vector, surface only as Nothing,
                ' so callers must test the result rather than catch exceptions.
                strReturnValue = Nothing

            End Try

            Return strReturnValue
        End Function

        '******************************************************************************
        ' Decrypt PASSWORD
        '******************************************************************************
        Friend Shared Function DecryptPasswordMD5(ByVal cipherText As String, _
 ByVal p_strSaltValue As String) As String
            Dim strReturnValue As String = String.Empty

            Try
                ' Uses the same ASCII conversion of the shared vector as encryption; any
                ' difference here changes the first decrypted block.
                Dim baInitVector() As Byte = System.Text.Encoding.ASCII.GetBytes _
                           (m_strInitVector)
                Dim baSaltValue() As Byte = System.Text.Encoding.ASCII.GetBytes _
                             (p_strSaltValue)
                ' Convert the string to its byte representastion
                Dim baCipherTextBytes() As Byte = _
                 System.Convert.FromBase64String(cipherText)

                Dim baKey() As Byte

                Dim passwordPDB2 As New _
                System.Security.Cryptography.Rfc2898DeriveBytes(m_strPassPhrase, _
                       baSaltValue, _
                       m_strPasswordIterations)
                Dim byteNumberToExtract As Integer

                'then use that hash value(we need the byte value so this is where we convert to bytes)
                byteNumberToExtract = CInt(m_intKeySize / 8)
                ' Must produce the same key bytes as encryption, so salt, pass phrase, iteration
                ' count and key size all have to match.
                baKey = passwordPDB2.GetBytes(byteNumberToExtract)

                'Create a symmetric Rijndael encryption object
                Dim symmetricKey As New System.Security.Cryptography.RijndaelManaged
                symmetricKey.Mode = System.Security.Cryptography.CipherMode.CBC

                ' Create a decryptor based on a combination of key bytes and initialization vector
                Dim objdecryptor As System.Security.Cryptography.ICryptoTransform = _
                symmetricKey.CreateDecryptor(baKey, baInitVector)


                ' Wraps the cipher bytes for reading; the CryptoStream in Read mode decrypts as
                ' bytes are pulled through it.
                Dim memoryStream As New System.IO.MemoryStream(baCipherTextBytes)

                'You do not write anything to a deCryptoStream you only define
                'the output stream, the input stream(from memory stream), the key(from
                'the objdecryptor, and mode(read).  Then when you place it in
                'a stream reader, then those properties work as it reads, and 
                'decrypts(hello magic)the input stream.

                Dim cryptoStream As New System.Security.Cryptography.CryptoStream(memoryStream, _
                                               objdecryptor, _
                                               System.Security.Cryptography.CryptoStreamMode.Read)

                ' IMPORTANT: WE ARE ADDING THIS ACTUALLY EXTENDING THIS ARRAY BY 1
                ' WHEN WE DO THIS WE ARE RETURNING A CLEAN PLAIN TEXT 
                ' WE DO NOT NEED TO SPECIFY THE SIZE OF baPlainText, WE ARE DROPPING AN SMALL
                ' ARRAY OF BAD DATA WE DO NOT NEED.  WE MUST ACCOMMODATE THE 1 BYTE
                ' THIS IS THE CORRECT NUMBER FOR BYTE DATA WE ARE NOT INTERESTED IN

                Dim baPlainText(baCipherTextBytes.Length) As Byte

                ' A VB array bound is the upper index, so the buffer has Length + 1 bytes.
                ' Removing the padding makes the plaintext shorter than the ciphertext, so it
                ' always fits, and decryptedCount keeps the unused zero bytes out of the string. A
                ' wrong salt or key usually leaves invalid padding and throws
                ' CryptographicException into the Catch.
                Dim decryptedCount = cryptoStream.Read(baPlainText, 0, baPlainText.Length)
                'close memoryStream and cryptoStream objects
                memoryStream.Close()
                cryptoStream.Close()

                ' UTF-8 matches the encoding used when encrypting; other encodings would garble
                ' non-ASCII text.
                Dim strPlainText As String = _
                  System.Text.Encoding.UTF8.GetString(baPlainText, 0, decryptedCount)
                strReturnValue = strPlainText
            Catch ex As Exception
                strReturnValue = Nothing

            End Try
            ' Return functions actual results
            Return strReturnValue
        End Function
#End Region

    End Class
    ''' <summary>
    ''' Carries the result of DSNtoConnStr. ErrNumber is 0 on success or when no test was run, 1
    ''' when no SQL client driver was found, and otherwise the Err.Number of the caught exception,
    ''' with ErrMessage describing the case.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)> _
  Public Class connClass

        Private _errornumber As Integer

        Private _errormessage As String

        ''' <summary>
        ''' Holds the built connection string; DSNtoConnStr sets it to Nothing on every failure
        ''' path.
        ''' </summary>
        Private _myConnStr As String

        Private _conn_string_sans_password As String

        ''' <summary>
        ''' Set by DSNtoConnStr after a successful test-open, or when no database context was
        ''' supplied.
        ''' </summary>
        Private _database As String
        Private _server As String

        Public Property Server() As String
            Get
                Return _server
            End Get
            Set(ByVal value As String)
                _server = value
            End Set
        End Property
        Public Property ErrMessage() As String
            Get
                Return _errormessage
            End Get
            Set(ByVal value As String)
                _errormessage = value
            End Set
        End Property

        Public Property ErrNumber() As Integer
            Get
                Return _errornumber
            End Get
            Set(ByVal value As Integer)
                _errornumber = value
            End Set
        End Property
        Public Property ConnStr() As String
            Get
                Return _myConnStr
            End Get
            Set(ByVal value As String)
                _myConnStr = value
            End Set
        End Property
        Public Property SecuredConnectionString() As String
            Get
                Return _conn_string_sans_password
            End Get
            Set(ByVal value As String)
                _conn_string_sans_password = value
            End Set
        End Property
        Public Property Database() As String
            Get
                Return _database
            End Get
            Set(ByVal value As String)
                _database = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Holds the salted SHA-256 hash that inst.CreateRegKey uses to build a registration key.
    ''' </summary>
    Public Class Crypto

        Private Shared Function Encrypt(ByVal strText As String, ByVal strEncrKey As String) As String
            Dim byKey() As Byte
            Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
            Dim inputByteArray() As Byte
            Dim cs As CryptoStream
            Dim des As DESCryptoServiceProvider
            Dim ms As MemoryStream
            Try
                byKey = System.Text.UTF8Encoding.UTF8.GetBytes(Left(strEncrKey, 8))
                inputByteArray = Encoding.UTF8.GetBytes(strText)
                des = New DESCryptoServiceProvider
                ms = New MemoryStream()
                cs = New CryptoStream(ms, des.CreateEncryptor(byKey, IV), CryptoStreamMode.Write)
                cs.Write(inputByteArray, 0, inputByteArray.Length)
                cs.FlushFinalBlock()
                Return Convert.ToBase64String(ms.ToArray())
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        Private Shared Function Decrypt(ByVal strText As String, ByVal sDecrKey As String) As String
            Dim byKey() As Byte
            Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
            Dim inputByteArray(strText.Length) As Byte
            Dim cs As CryptoStream
            Dim des As DESCryptoServiceProvider
            Dim ms As MemoryStream
            Dim encoding As System.Text.Encoding
            Try
                byKey = System.Text.UTF8Encoding.UTF8.GetBytes(Left(sDecrKey, 8))

                des = New DESCryptoServiceProvider()
                inputByteArray = Convert.FromBase64String(strText)
                ms = New MemoryStream()
                cs = New CryptoStream(ms, des.CreateDecryptor(byKey, IV), CryptoStreamMode.Write)
                cs.Write(inputByteArray, 0, inputByteArray.Length)
                cs.FlushFinalBlock()
                encoding = System.Text.Encoding.UTF8
                Return encoding.GetString(ms.ToArray())
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function
        ''' <summary>
        ''' Hashes the UTF-8 bytes of nString immediately followed by nSalt, with no separator, so
        ''' ("ab","c") and ("a","bc") give the same result. The 32-byte digest always becomes 44
        ''' Base64 characters ending in '='. VB's &amp; treats Nothing as an empty string.
        ''' </summary>
        Public Shared Function Encryption(ByVal nString As String, ByVal nSalt As String) As String
            Dim myHash As System.Security.Cryptography.SHA256Managed = New System.Security.Cryptography.SHA256Managed()
            Dim encoding As New System.Text.UTF8Encoding()
            Dim myHashByte() As Byte = myHash.ComputeHash(encoding.GetBytes(nString & nSalt))
            Return Convert.ToBase64String(myHashByte)
        End Function
        Public Shared Function Decryption(ByVal nString As String, ByVal nSalt As String) As String
            Return "not implemented yet"
        End Function
    End Class
    ' obneVex.inst is a class that creates a registration key.
    <ComClass()> Public Class inst

        ' Backing fields
        Private _siteName As String
        Private _dravonixKey As String


        ' Constructors
        Public Sub New()
            ' Empty Constructor
        End Sub


        ''' <summary>
        ''' Supplies the salt that CreateRegKey appends to SiteName before hashing.
        ''' </summary>
        Public Property DravonixKey() As String
            Get
                Return _dravonixKey
            End Get
            Set(ByVal value As String)
                _dravonixKey = value
            End Set
        End Property

        Public Property SiteName() As String
            Get
                Return _siteName
            End Get
            Set(ByVal value As String)
                _siteName = value
            End Set
        End Property

        ''' <summary>
        ''' Deterministic: the same SiteName and DravonixKey always give the same 44-character key,
        ''' so a stored key can be checked by computing it again.
        ''' </summary>
        Public Function CreateRegKey() As String
            If String.IsNullOrEmpty(DravonixKey) OrElse String.IsNullOrEmpty(SiteName) Then
                Throw New ArgumentException("Sitename or DravonixKey was passed in empty or null.")
            Else
                ' SiteName is hashed with DravonixKey appended as the salt, so swapping them gives
                ' a different key.
                Return dravonixCom.Crypto.Encryption(SiteName, DravonixKey)
            End If

        End Function

        Public Function DecryptRegKey(ByVal nRegKey As String) As String
            If String.IsNullOrEmpty(DravonixKey) OrElse String.IsNullOrEmpty(nRegKey) Then
                Throw New ArgumentException("RegKey or DravonixKey was passed in empty or null.")
            Else
                Return dravonixCom.Crypto.Decryption(nRegKey, DravonixKey)
            End If
        End Function
    End Class
    ''' <summary>
    ''' Groups shared utility functions for dates, default values, strings, bits, ODBC and SQL
    ''' Server connection strings, along with the StringEnumeration base class.
    ''' </summary>
    <ComClass()> Public Class dravonixShared

        Public Shared Function eom(ByVal ndate As Date) As Date

            Try
                ' Takes the first day of the following month and steps back one day, so a date in
                ' February of a leap year returns the 29th and a December date returns the 31st.
                ' The first day is built from its year and month, so the culture's date order
                ' does not matter.
                eom = DateAdd(DateInterval.Day, -1, New Date(ndate.AddMonths(1).Year, ndate.AddMonths(1).Month, 1))
            Catch ex As Exception
                Throw ex
            End Try

        End Function
        ''' <summary>
        ''' An instance member, unlike its neighbours, so callers need a dravonixShared object. It
        ''' copies the elements in order, and a Nothing array throws NullReferenceException.
        ''' </summary>
        <ComVisible(False)> Public Function CstrArrytoList(ByVal nString() As String) As Collections.Generic.List(Of String)
            Dim list1 As Collections.Generic.List(Of String) = New Collections.Generic.List(Of String)

            Dim i As Integer
            For i = 0 To nString.Length - 1
                list1.Add(nString(i))
            Next

            Return list1

        End Function
        ''' <summary>
        ''' nnDB is late-bound: any object with ObjectTrackingEnabled, Connection and dispose
        ''' members works. Returns the names of the server's databases other than the system ones,
        ''' sorted, and disposes the context on success.
        ''' </summary>
        <ComVisible(False)> Public Shared Function getCompanyList(ByVal nnDB As Object, ByVal nConnStr As String) As Collections.Generic.List(Of String)
            Dim mConnclass As connClass = New connClass
            Dim thisList As Collections.Generic.List(Of String) = New Collections.Generic.List(Of String)
            Dim myReader As SqlDataReader = Nothing
            Dim nDB As Object
            Dim cmd As Object
            Try
                nDB = nnDB
                nDB.ObjectTrackingEnabled = False
                ' The connection string has to be set before Open, and it replaces whatever the
                ' context held.
                nDB.Connection.ConnectionString = nConnStr


                nDB.Connection.Open()
                ' Switching into DYNAMICS first makes the call fail with an exception unless that
                ' database exists and is reachable; only then does it move to master for the
                ' query.
                nDB.Connection.ChangeDatabase("DYNAMICS")
                nDB.Connection.ChangeDatabase("master")

                cmd = nDB.Connection.CreateCommand()
                cmd.CommandText = "Select name from master..sysdatabases"
                ' CloseConnection ties the connection's lifetime to the reader, so closing the
                ' reader in the Catch also closes the connection.
                myReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                While myReader.Read()
                    ' StrIn matches substrings and ignores case here, so besides the five exact
                    ' names any database whose name contains one of them, such as "TestModel" or
                    ' "Dynamics2", is also left out.
                    If Not dravonixShared.StrIn(myReader(0).ToString().Trim, "master,tempdb,model,msdb,DYNAMICS", True) Then
                        thisList.Add(myReader(0).ToString)
                    End If

                End While

                thisList.Sort()
                nDB.Connection.Close()
                nDB.dispose()
            Catch ex As Exception
                ' Closes what was opened, then rethrows; nothing is returned to the caller on
                ' failure.
                If myReader IsNot Nothing Then myReader.Close()
                If nDB IsNot Nothing Then nDB.Connection.Close()
                Throw ex
            End Try
            Return thisList

        End Function
        ''' <summary>
        ''' On a tie the first argument is returned; the other min and max overloads follow the same
        ''' rule.
        ''' </summary>
        Public Shared Function min(ByVal nVar1 As Decimal, ByVal nVar2 As Decimal) As Decimal
            If nVar1 <= nVar2 Then min = nVar1 Else min = nVar2
        End Function
        Public Shared Function min(ByVal nVar1 As Integer, ByVal nVar2 As Integer) As Integer
            If nVar1 <= nVar2 Then min = nVar1 Else min = nVar2
        End Function
        Public Shared Function max(ByVal nVar1 As Decimal, ByVal nVar2 As Decimal) As Decimal
            If nVar1 >= nVar2 Then max = nVar1 Else max = nVar2
        End Function
        Public Shared Function max(ByVal nVar1 As Integer, ByVal nVar2 As Integer) As Integer
            If nVar1 >= nVar2 Then max = nVar1 Else max = nVar2
        End Function
        ''' <summary>
        ''' Treats Date.MinValue and any time on the #1/1/1900# day as empty, because the time part
        ''' is dropped before the comparison.
        ''' </summary>
        Public Shared Function IsNullOrEmpty(ByVal value As Date) As Boolean
            Return (value = Date.MinValue) OrElse (value.Date = #1/1/1900#)
        End Function
        ''' <summary>
        ''' For an Integer, Nothing is 0, so both conditions test for zero. Example: IsNullOrZero(0,
        ''' 5) gives 5, while IsNullOrZero(7, 5) gives 7.
        ''' </summary>
        Public Shared Function IsNullOrZero(ByVal value As Integer, Optional ByVal defValue As Integer = 0) As Integer
            If value = Nothing OrElse value = 0 Then
                Return defValue
            End If
            Return value
        End Function
        ''' <summary>
        ''' True only for 0, since an Integer cannot hold Nothing; the Decimal overload below works
        ''' the same way.
        ''' </summary>
        Public Shared Function IsNullOrIsZero(ByVal value As Integer) As Boolean
            ' Extend functionality to Set a boolean value to true if Integer Value is Nothing or Zero
            ' Note: this is different form public extention like "IsNullOrEmpty"
            Return (value = Nothing OrElse value = 0)
        End Function
        Public Shared Function IsNullOrIsZero(ByVal value As Decimal) As Boolean
            ' Extend functionality to Set a boolean value to true decimal Value is Nothing or Zero
            ' Note: this is different form public extention like "IsNullOrEmpty"
            Return (value = Nothing OrElse value = 0)
        End Function
        ''' <summary>
        ''' Same result as IsNullOrZero: zero maps to defValue and any other value passes through.
        ''' </summary>
        Public Shared Function isnull(ByVal value As Integer, Optional ByVal defValue As Integer = 0) As Integer
            If value = Nothing OrElse value = 0 Then
                Return defValue
            End If
            Return value
        End Function
        ''' <summary>
        ''' The default of Nothing is 0D, so without a second argument a zero simply comes back as
        ''' zero.
        ''' </summary>
        Public Shared Function isnull(ByVal value As Decimal, Optional ByVal defValue As Decimal = Nothing) As Decimal
            If value = Nothing OrElse value = 0 Then Return defValue
            Return value
        End Function
        ''' <summary>
        ''' A nullable with no value or a value of 0 maps to defValue; otherwise the unwrapped
        ''' Decimal is returned.
        ''' </summary>
        Public Shared Function isnull(ByVal value As Decimal?, Optional ByVal defValue As Decimal = Nothing) As Decimal
            If value Is Nothing OrElse value = 0 Then Return defValue
            Return value
        End Function
        ''' <summary>
        ''' Both Nothing and "" map to defValue, which defaults to "".
        ''' </summary>
        Public Shared Function isnull(ByVal value As String, Optional ByVal defValue As String = "") As String
            If String.IsNullOrEmpty(value) Then
                Return defValue
            End If
            Return value
        End Function
        ''' <summary>
        ''' Uses the same empty test as IsNullOrEmpty(Date), so isnull(Date.MinValue) returns
        ''' #1/1/1900# unless another default is passed.
        ''' </summary>
        Public Shared Function isnull(ByVal value As Date, Optional ByVal defValue As Date = #1/1/1900#) As Date
            If (value = Date.MinValue) OrElse (value.Date = #1/1/1900#) Then
                Return defValue
            End If
            Return value
        End Function
        ''' <summary>
        ''' False maps to defValue and True is returned as is, so isnull(False, True) is True.
        ''' </summary>
        Public Shared Function isnull(ByVal value As Boolean, Optional ByVal defValue As Boolean = False) As Boolean
            If Not value Then Return defValue Else Return value
        End Function
        ''' <summary>
        ''' Returns True when nStr contains any comma-separated item of nStrArry as a substring, not
        ''' only as an exact match. Case sensitivity follows the project's Option Compare setting.
        ''' If the loop finds nothing, the function falls through with the default False.
        ''' </summary>
        Public Shared Function StrIn(ByVal nStr As String, ByVal nStrArry As String) As Boolean
            Dim nStrarray() As String = Nothing
            If nStrArry = Nothing OrElse nStrArry = "" Then
                Throw New ArgumentNullException("Arguments cannot be empty or null")
            End If

            If nStrArry = "" OrElse nStrArry = Nothing Then
                Return False
            End If
            ' An empty item, such as from a trailing comma, makes InStr return 1 for any non-empty
            ' nStr, so "a,b," matches every non-empty string.
            nStrarray = Split(nStrArry, ",")
            If nStrarray.Length < 0 Then
                Throw New ArgumentException("Invalid argument 2, not able to split into an array, check the delimiter:should be a comma.")

            End If

            ' InStr returns the 1-based position or 0, and a non-zero result counts as True. A
            ' Nothing or empty nStr yields 0 for every item.
            For i As Integer = 0 To nStrarray.Length - 1
                If InStr(nStr, nStrarray(i)) Then
                    nStrarray = Nothing
                    Return True
                End If
            Next
        End Function
        ''' <summary>
        ''' Same substring test as the two-argument overload, with the comparison mode set
        ''' explicitly by nIgnoreCase.
        ''' </summary>
        Public Shared Function StrIn(ByVal nStr As String, ByVal nStrArry As String, ByVal nIgnoreCase As Boolean) As Boolean
            Dim nStrarray() As String = Nothing
            If nStrArry = Nothing OrElse nStrArry = "" Then
                Throw New ArgumentNullException("Arguments cannot be empty or null")
            End If

            If nStrArry = "" OrElse nStrArry = Nothing Then
                Return False
            End If
            nStrarray = Split(nStrArry, ",")
            If nStrarray.Length < 0 Then
                Throw New ArgumentException("Invalid argument 2, not able to split into an array, check the delimiter:should be a comma.")

            End If

            For i As Integer = 0 To nStrarray.Length - 1
                ' nIgnoreCase selects CompareMethod.Text; otherwise matching is case-sensitive.
                If InStr(nStr, nStrarray(i), If(nIgnoreCase, CompareMethod.Text, CompareMethod.Binary)) Then
                    nStrarray = Nothing
                    Return True
                End If
            Next
        End Function
        ''' <summary>
        ''' Parses the connection string with SqlConnectionStringBuilder, which throws
        ''' ArgumentException on malformed text, and returns its database name.
        ''' </summary>
        Public Shared Function getnDBFromConnStr(ByVal nConnString As String) As String
            Try

                If String.IsNullOrEmpty(nConnString) Then
                    Throw New ArgumentException(nConnString, "Connection string cannot be null or empty")

                End If
                Dim nconn As SqlConnectionStringBuilder = New SqlConnectionStringBuilder()
                nconn.ConnectionString = nConnString
                ' "Database" is a synonym for Initial Catalog, so the builder returns that value,
                ' or an empty string when neither keyword is present.
                Return nconn("Database")

            Catch ex As Exception
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Looks up the DSN's server and driver in the registry, rejects non-SQL Server drivers,
        ''' builds a SQL Server connection string, and, when nDB is given, opens it and switches to
        ''' nDatabase. Failures never throw to the caller; they come back as ErrNumber and
        ''' ErrMessage with ConnStr set to Nothing.
        ''' </summary>
        Public Shared Function DSNtoConnStr(ByVal nDSN As String, ByVal nUserID As String, ByVal nPassword As String, ByVal nDatabase As String, ByVal nDB As Object) As connClass
            Dim mConnClass As connClass = New connClass
            Dim mMsSqlConnString As SqlConnectionStringBuilder
            Dim mOdbcConstr As Microsoft.Win32.RegistryKey = Nothing
            Dim mX32Key As Microsoft.Win32.RegistryKey
            Dim mDriver As String
            Dim mServer As String
            Dim ncmd As Object
            Try

                ' If the Wow6432Node ODBC.INI key can be opened, the DSN is looked up only under
                ' it; otherwise the native ODBC.INI key is used.
                mX32Key = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\ODBC\ODBC.INI\", False)
                If mX32Key Is Nothing Then
                    mOdbcConstr = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBC.INI\" & Trim(nDSN), False)
                Else
                    mOdbcConstr = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\ODBC\ODBC.INI\" & Trim(nDSN), False)
                End If
                If mX32Key IsNot Nothing Then mX32Key.Close()
                ' For an unknown DSN the subkey is Nothing and this line throws
                ' NullReferenceException, which ends in the outer Catch.
                mServer = mOdbcConstr.GetValue("Server")
                mDriver = mOdbcConstr.GetValue("Driver") : ' we need to verify this is eventually a sql server driver.
                mOdbcConstr.Close()
                ' These checks run after the registry reads, so an unknown DSN has already failed
                ' above; either way the result comes from the outer Catch.
                If String.IsNullOrEmpty(nDatabase) Then
                    Throw New ArgumentNullException(nDatabase, "Database cannot be null or empty")
                End If
                If String.IsNullOrEmpty(nDSN) Then
                    Throw New ArgumentNullException(nDatabase, "DSN cannot be null or empty")
                End If

                ' This helps ensure you should have a sql connection installed on the client workstation
                If Not mDriver.Contains("sqlncli.dll") And Not mDriver.Contains("sqlncli10.dll") And Not mDriver.Contains("Sqlsrv32.dll") Then
                    mConnClass.ConnStr = Nothing : ' We need to return null for the connection string
                    mConnClass.ErrNumber = 1
                    mConnClass.ErrMessage = "You must have the sql client driver installed on this machine for this application."
                    Return mConnClass
                End If
                If Not nDB Is Nothing Then
                    ncmd = nDB.Connection.ConnectionString

                End If

                ' Finish adding database and  then add username/password if present
                mMsSqlConnString = New SqlConnectionStringBuilder
                ' Trim throws if the DSN has no Server value, which again ends in the outer Catch.
                mMsSqlConnString("Server") = mServer.Trim
                mMsSqlConnString("Database") = nDatabase.Trim

                ' Credentials are written only when both user id and password are non-empty; a
                ' password without a user id adds neither credentials nor Integrated
                ' Security=False.
                If Not String.IsNullOrEmpty(nPassword) Then
                    If String.IsNullOrEmpty(nUserID) Then

                    Else
                        mMsSqlConnString("Integrated Security") = False
                        mMsSqlConnString.Password = nPassword.Trim
                        mMsSqlConnString.UserID = nUserID.Trim
                    End If
                End If

                mMsSqlConnString("Persist Security Info") = False
                mMsSqlConnString("Application Name") = My.Application.Info.Title
                ' In VB a String compared with = to Nothing is also True for "", so an empty
                ' password too appends Integrated Security=SSPI.
                If nPassword = Nothing Then
                    mConnClass.ConnStr = mMsSqlConnString.ConnectionString
                    mConnClass.ConnStr += ";" & "Integrated Security=SSPI"
                Else
                    mConnClass.ConnStr = mMsSqlConnString.ConnectionString


                End If


                ' The test opens the connection, switches to nDatabase and closes it again, so the
                ' string is checked against the named database and not only the server.
                If Not nDB Is Nothing Then


                    Try
                        nDB.Connection.ConnectionString = mConnClass.ConnStr
                        nDB.Connection.Open()
                        nDB.Connection.ChangeDatabase(nDatabase)

                        mConnClass.Database = nDatabase '***this assignment is valid                   
                        mConnClass.ErrMessage = "Success"
                        mConnClass.ErrNumber = 0
                        nDB.Connection.Close()
                        Return mConnClass
                    Catch ex As Exception
                        ' Removes the password before the string goes into ErrMessage, so the
                        ' message carries server, database and user but not the password.
                        mMsSqlConnString.Remove("Password")
                        mConnClass.ErrMessage = ex.Message & " connStr=: " & mMsSqlConnString.ConnectionString
                        mConnClass.ErrNumber = Err.Number
                        nDB.Connection.Close()
                        mConnClass.ConnStr = Nothing
                        Return mConnClass
                    End Try
                End If
                ' Without a context nothing is opened; the string is returned with ErrNumber 0 and
                ' a message that says it was not tested.
                mConnClass.Database = nDatabase : ' ***this value should only be valid on success
                mConnClass.ErrMessage = "No Database Context was passed in, so connectivity could not be tested"
                mConnClass.ErrNumber = 0
                Return mConnClass
            Catch ex As Exception
                mConnClass.ErrMessage = ex.Message & " connStr=: " & mConnClass.ConnStr
                mConnClass.ErrNumber = Err.Number
                mConnClass.ConnStr = Nothing
                Return mConnClass
            End Try
        End Function
        ''' <summary>
        ''' Steps the trailing number of a code up or down by one, keeps its zero padding, and
        ''' writes the result back through nString. It returns False and leaves nString unchanged
        ''' when the last character is not a digit; an empty string makes Asc throw
        ''' ArgumentException.
        ''' </summary>
        Public Shared Function incrementDecrementStringValue(ByRef nString As String, ByVal nIncrement As Boolean) As Boolean
            Dim nChar As String = String.Empty
            Dim nIndex As Integer = 0
            Dim nNumeric As String = String.Empty
            Dim nNumericI As Integer = 0

            ' Reversing puts the last character first, so the digit test and the scan below read
            ' the code from its end.
            nChar = flip(nString.Trim())
            If (Asc(Mid(nChar, 1, 1))) < 48 OrElse Asc(Mid(nChar, 1, 1)) > 57 Then
                Return False
            End If
            Dim nChar2 As String
            Dim nIndex2 As Integer
            ' Example "INV009": the reversed "900VNI" has its first non-digit at position 4. The
            ' digits "009" become 9, then 10 after incrementing, which the mask "000" formats as
            ' "010", and the prefix "INV" is rebuilt, giving "INV010".
            If containsAlphaChars(nChar) Then
                ' find the tail end of the alpha 
                nIndex2 = 0
                ' Always ends by Exit While, because containsAlphaChars guarantees a non-digit.
                ' Each trailing digit's character code is written to the console on the way.
                While nIndex = 0

                    nIndex2 += 1
                    If (Asc(Mid(nChar, nIndex2, 1))) >= 48 AndAlso Asc(Mid(nChar, nIndex2, 1)) <= 57 Then
                        Console.WriteLine(Asc(Mid(nChar, nIndex2, 1)))
                    Else
                        nIndex = nIndex2
                        Exit While
                    End If
                End While
                ' its possible now that we have and alpha section and a numeric section
                nNumeric = flip(Mid(nChar, 1, nIndex - 1))
                ' Val returns a Double; a digit run beyond the Integer range throws
                ' OverflowException when it is stored in nNumericI.
                nNumericI = Val(nNumeric)
                ' A mask of zeros as long as the digit run keeps leading zeros. A carry adds a
                ' digit ("999" up gives "1000"), and going below zero gives a minus sign ("000"
                ' down gives "-001").
                nChar2 = New String("0", Len(nNumeric.Trim()))
                If nIncrement Then
                    nNumericI = nNumericI + 1
                Else
                    nNumericI = nNumericI - 1
                End If
                ' Reverses the reversed text from the first non-digit onward, recovering the
                ' original prefix up to and including its last non-digit character.
                nString = flip(Mid(flip(nString.Trim()), nIndex, Len(nString.Trim()) - nIndex + 1))
                nString += nNumericI.ToString(nChar2)
                Return True
            End If
            ' All-digit path. Example "0099": Val gives 99, incremented to 100, and formatted with
            ' a mask as long as the trimmed input, giving "0100".
            nNumeric = flip(nChar)
            If nIncrement Then
                nNumericI = Val(nNumeric) + 1
            Else
                nNumericI = Val(nNumeric) - 1
            End If
            nNumeric = nNumericI.ToString
            Dim nChar3 As New String("0", Len(nString.Trim()))
            nString = nNumericI.ToString(nChar3)

            Return True

        End Function
        ''' <summary>
        ''' Returns the value names under HKLM ODBC Data Sources, each the name of a DSN; only the
        ''' native key is read, not Wow6432Node.
        ''' </summary>
        Public Shared Function getDSNList() As Collections.Generic.List(Of String)
            Dim lDBS As Microsoft.Win32.RegistryKey
            Dim myDBSlist As Collections.Generic.List(Of String)
            Dim key As String
            Try
                myDBSlist = New Collections.Generic.List(Of String)()
                lDBS = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBC.INI\ODBC Data Sources", False)
                For Each key In lDBS.GetValueNames
                    myDBSlist.Add(key)
                Next
                lDBS.Close()
                Return myDBSlist

            Catch ex As NullReferenceException
                Throw New ApplicationException("There are no available DSN's setup on this computer")
            End Try
        End Function
        ''' <summary>
        ''' Same logic as getnDBFromConnStr: it returns the Database or Initial Catalog value, or ""
        ''' when neither is present.
        ''' </summary>
        Public Shared Function getDBFromConnStr(ByVal nConnString As String) As String
            Try

                If String.IsNullOrEmpty(nConnString) Then
                    Throw New ArgumentException(nConnString, "Connection string cannot be null or empty")

                End If
                Dim nconn As SqlConnectionStringBuilder = New SqlConnectionStringBuilder()
                nconn.ConnectionString = nConnString
                Return nconn("Database")

            Catch ex As Exception
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Any character outside codes 48 to 57 counts, so spaces, signs and punctuation return
        ''' True just as letters do. An empty or all-blank string returns False, and Nothing throws
        ''' NullReferenceException.
        ''' </summary>
        Public Shared Function containsAlphaChars(ByVal nString As String) As Boolean
            Dim nChar As String = nString.Trim()
            For i As Integer = 1 To Len(nChar)
                If (Asc(Mid(nChar, i, 1))) < 48 OrElse Asc(Mid(nChar, i, 1)) > 57 Then
                    Return True
                End If

            Next
            Return False
        End Function
        ''' <summary>
        ''' Builds the reversed string one character at a time with Mid; Len of Nothing is 0, so
        ''' Nothing returns "".
        ''' </summary>
        Public Shared Function flip(ByVal nString As String) As String
            Dim nReturn As String = String.Empty
            For i = Len(nString) To 1 Step -1
                nReturn += Mid(nString, i, 1)
            Next
            Return nReturn
        End Function
        Public Shared Function fmtPhone(ByVal nPhoneNumber As String) As String
            Try
                nPhoneNumber = nPhoneNumber.Trim()
                If IsNumeric(nPhoneNumber) Then
                    ' Needs at least 10 characters, otherwise Substring throws and the Catch
                    ' rethrows it as ArgumentException. Any characters after the tenth become the
                    ' extension, so "55512345671234" gives "(555)123-4567 Ext:1234". IsNumeric
                    ' also accepts signs and decimal points.
                    fmtPhone = "(" + nPhoneNumber.Substring(0, 3) + ")" + nPhoneNumber.Substring(3, 3) + "-" + nPhoneNumber.Substring(6, 4) + If(nPhoneNumber.Length > 10, " Ext:" + nPhoneNumber.Substring(10), "")
                    Exit Function
                End If
            Catch ex As Exception
                Throw New ArgumentException(ex.Message)
            End Try
            ' Reached only for non-numeric input, such as "555-123-4567", which comes back trimmed
            ' but otherwise unchanged.
            Return nPhoneNumber
        End Function
        Public Shared Function fmtZipCode(ByVal nZipCode As String) As String
            Try
                nZipCode = nZipCode.Trim
                If IsNumeric(nZipCode) Then
                    ' Only numeric values of exactly 9 characters get a hyphen after the fifth,
                    ' so "123456789" gives "12345-6789". Other lengths are returned
                    ' unchanged.
                    If Len(nZipCode) = 9 Then
                        Return nZipCode.Substring(0, 5) + "-" + nZipCode.Substring(5, Len(nZipCode) - 5)
                    End If
                End If
            Catch ex As Exception
                Throw New ArgumentException(ex.Message)
            End Try
            ' Non-numeric or non-9-character codes, such as "12345-6789" or "12345", come back
            ' trimmed but otherwise unchanged.
            Return nZipCode

        End Function
        ''' <summary>
        ''' Bits are numbered from 1, with bit 1 worth 1. The Int16 mask holds 2^(MyBit-1) only for
        ''' bits 1 to 15; bit 16 (32768) overflows. Example: BitClear on 7 with bit 2 gives 5.
        ''' </summary>
        Public Shared Sub BitClear(ByRef MyByte, ByVal MyBit)
            Dim mask As Int16
            mask = 2 ^ (MyBit - 1)
            MyByte = MyByte And (Not mask)
        End Sub
        ''' <summary>
        ''' True when the selected bit is set: BitTest(5, 3) tests mask 4 and returns True, while
        ''' BitTest(5, 2) returns False.
        ''' </summary>
        Public Shared Function BitTest(ByVal MyByte, ByVal MyBit) As Boolean
            Dim mask As Int16
            mask = 2 ^ (MyBit - 1)
            BitTest = (MyByte And mask) > 0
        End Function
        ''' <summary>
        ''' Example: BitSet on 4 with bit 1 gives 5; a bit that is already set stays set.
        ''' </summary>
        Public Shared Sub BitSet(ByRef MyByte, ByVal MyBit)
            Dim mask As Int16
            mask = 2 ^ (MyBit - 1)
            MyByte = MyByte Or mask
        End Sub
        ''' <summary>
        ''' Flips the selected bit, so calling it twice restores the original value.
        ''' </summary>
        Public Shared Sub BitToggle(ByRef MyByte, ByVal MyBit)
            Dim mask As Int16
            mask = 2 ^ (MyBit - 1)
            MyByte = MyByte Xor mask
        End Sub
        Public Shared Function VariableReplace(ByVal value As String, Optional ByVal code As String = "") As String
            ' A doc id for a custom doc can be created from a code like ID<seq#>.
            ' The variables @MM /@DD/@YY//@YYYY within the code are substituted with current date values
            ' at the time of doc id creation, and the doc id is created from there

            If value.ToUpper().Contains("@DATETIME") Then
                ' The first matching token uppercases the whole value, so the result is uppercase
                ' apart from text inserted afterwards. The date comes from the current culture's
                ' ToString with '/', '.', spaces and ':' removed, so its layout and any AM/PM
                ' letters depend on that culture.
                value = value.ToUpper().Replace("@DATETIME", (Now).ToString().Replace("/", "").Replace(".", "").Replace(" ", "").Replace(":", ""))
            End If
            If value.ToUpper().Contains("@DATE") Then
                ' Runs after @DATETIME because @DATE is its prefix; in the other order @DATETIME
                ' would become the date followed by "TIME". Now.Date still formats its midnight
                ' time part.
                value = value.ToUpper().Replace("@DATE", (Now.Date).ToString().Replace("/", "").Replace(".", "").Replace(" ", "").Replace(":", ""))
            End If
            If value.ToUpper().Contains("@MM") Then
                ' Month and day are padded to two digits, so single-digit values gain a leading
                ' zero.
                value = value.ToUpper().Replace("@MM", (Now.Month).ToString().PadLeft(2, "0"))
            End If
            If value.ToUpper().Contains("@DD") Then
                value = value.ToUpper().Replace("@DD", (Now.Day).ToString().PadLeft(2, "0"))
            End If
            If value.ToUpper().Contains("@YYYY") Then
                ' Runs before @YY for the same reason: @YY is a prefix of @YYYY and would
                ' otherwise leave "YY" behind.
                value = value.ToUpper().Replace("@YYYY", (Now.Year).ToString().PadLeft(4, "0"))
            End If
            If value.ToUpper().Contains("@YY") Then
                value = value.ToUpper().Replace("@YY", Microsoft.VisualBasic.Right((Now.Year).ToString().PadLeft(4, "0"), 2))
            End If
            If value.ToUpper().Contains("@ID") Then
                ' The code is trimmed and inserted in its own case; only a later token replacement
                ' would uppercase it.
                value = value.ToUpper().Replace("@ID", code.Trim())
            End If
            If value.ToUpper().Contains("@DOCID") Then
                value = value.ToUpper().Replace("@DOCID", code.Trim())
            End If
            Return value
        End Function
        ''' <summary>
        ''' Returns the binary digits of DeciValue as text, most significant first, padded to a
        ''' multiple of 8 bits. Example: DecToBin(5) gives "00000101".
        ''' </summary>
        Public Shared Function DecToBin(ByVal DeciValue As Long, Optional ByVal NoOfBits As Integer = 8) As String

            ' Widens by whole bytes until the value fits: 300 exceeds 255, so 16 bits are used and
            ' the result is "0000000100101100".
            Do While DeciValue > (2 ^ NoOfBits) - 1
                NoOfBits = NoOfBits + 8
            Loop

            Dim i As Integer
            Dim buffer As String

            buffer = Nothing
            For i = 0 To (NoOfBits - 1) Step 1
                ' Masking with 2^i and dividing by 2^i gives 1 or 0 for bit i, and each new digit
                ' goes in front of the buffer.
                buffer = ((DeciValue And (2 ^ i)) / (2 ^ i)) & (buffer)
            Next
            DecToBin = buffer
        End Function
        ''' <summary>
        ''' Gives the same result as flip but reverses the character array in one call; a Nothing
        ''' value throws NullReferenceException.
        ''' </summary>
        Public Shared Function Reverse(ByVal value As String) As String
            Dim arr As Char() = value.ToCharArray()
            Array.Reverse(arr)
            Return New String(arr)
        End Function
        ''' <summary>
        ''' Writes a tab-separated test file to the temp folder, overwriting any file of that name,
        ''' and returns its full path.
        ''' </summary>
        <ComVisible(False)> Public Shared Function CreateSampleTextData(ByVal FileName As String, ByVal NumberOfRows As Integer, ByVal NumberOfColumns As Integer, ByVal NumberOfFieldChars As Integer) As String
            Dim myFileName = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, FileName)
            Dim mySw As New IO.StreamWriter(myFileName, False)
            Dim myLine As String = Nothing
            Dim myField As String = Nothing

            ' Both loops include their upper bound, so the file has NumberOfRows+1 lines of
            ' NumberOfColumns+1 fields. Each field holds the first NumberOfFieldChars letters from
            ' "A": (1, 2, 3) writes two lines of "ABC", tab, "ABC", tab, "ABC".
            For i = 0 To NumberOfRows
                For j = 0 To NumberOfColumns
                    For k = 65 To 65 + NumberOfFieldChars - 1
                        myField = myField & Chr(k)

                    Next k
                    myLine = myLine & myField & vbTab
                    myField = Nothing
                Next j
                ' Removes the tab left after the last field of each line.
                myLine = Left(myLine, Len(myLine) - 1)
                mySw.WriteLine(myLine)
                myLine = Nothing
            Next i
            mySw.Close()
            Return myFileName
        End Function
        ' Summary:
        '     Checks this XElement to see if all Attributes in xmlAttrLookup exist with the same
        '     values for both.
        '
        ' Parameters:
        '   element:
        '     the XElement to check against
        '
        '   xmlAttrLookup:
        '     the Dictionary of attributes to find
        '
        ' Returns:
        '     bool
        Public Shared Function CheckAttributes(ByVal element As Xml.Linq.XElement, ByVal xmlAttrLookup As Dictionary(Of String, String)) As Boolean
            ' An empty lookup returns True. A key with no matching attribute on the element makes
            ' Attribute return Nothing, and reading Value then throws NullReferenceException.
            For Each keyName As String In xmlAttrLookup.Keys
                If element.Attribute(keyName).Value <> xmlAttrLookup.Item(keyName) Then Return False
            Next
            Return True
        End Function
        ''' <summary>
        ''' Returns a Boolean value indicating if an objects member or method is found 
        ''' </summary>
        ''' <param name="objMemberInfo">an object that contains method info about members of an object</param>
        ''' <param name="objSearch">an object to search for</param>
        ''' <returns>a boolean value</returns>
        ''' <remarks></remarks>
        Public Shared Function DelegateToSearchCriteria(ByVal objMemberInfo As System.Reflection.MemberInfo, _
                            ByVal objSearch As Object) As Boolean
            ' Has the shape of System.Reflection.MemberFilter, so it can be passed to
            ' Type.FindMembers to keep the members whose Name equals objSearch.ToString(). A
            ' Nothing objSearch throws.
            If objMemberInfo.Name.ToString() = objSearch.ToString() Then Return True _
                           Else Return False
        End Function

        ''' <summary>
        ''' Base for string-valued enumerations: a derived class passes itself as TStringEnumeration
        ''' and declares public shared fields of its own type, each built with its string. The
        ''' nested Enum helper reads every public field of that type by reflection, so the type must
        ''' expose no other public fields.
        ''' </summary>
        <ComVisible(False)> Public MustInherit Class StringEnumeration(Of TStringEnumeration As StringEnumeration(Of TStringEnumeration))
            Implements dravonixCom.dravonixShared.IStringEnumeration

            ' To make an enum work with strings just change this 
            ' code by just changing its name.


            Private myString As String

            ''' <summary>
            ''' The string given here is the member's value; ToString, the conversions and every
            ''' comparison use it.
            ''' </summary>
            Public Sub New(ByVal StringConstant As String)
                Me.myString = StringConstant
            End Sub

            ' A method for implicit conversion from myEnumeration to string
            Public Shared Widening Operator CType(ByVal myStringEnumeration As StringEnumeration(Of TStringEnumeration)) As String
                ' Nothing converts to Nothing; any other member converts to its stored string.
                If (myStringEnumeration Is Nothing) Then
                    Return Nothing
                Else
                    Return myStringEnumeration.ToString()
                End If
            End Operator

            ' A method for implicit conversion from String to myEnumeration
            Public Shared Widening Operator CType(ByVal myString As String) As StringEnumeration(Of TStringEnumeration)
                ' Searches the declared members in field order by value and returns the first
                ' whose string equals myString, or Nothing when none does.
                For Each myStringEnumeration As StringEnumeration(Of TStringEnumeration) In StringEnumeration(Of TStringEnumeration).[Enum].GetSharedFields()
                    If myStringEnumeration.ToString() = myString Then Return myStringEnumeration
                Next
                Return Nothing
            End Operator

            ' Implicitly inheritted shadow methods, you should only change these if you need generic functionality in all enums.
            Public Overrides Function ToString() As String Implements IStringEnumeration.ToString
                Return Me.myString
            End Function

            ' This operator overload allows for the concatenation of myEnum with strings 
            ' or other types of enums (of the same StringEnumeration type only). If you want this
            ' behavior with other enums just add this function in your enum.
            Public Shared Operator &(ByVal left As StringEnumeration(Of TStringEnumeration), ByVal right As StringEnumeration(Of TStringEnumeration)) As String
                ' A Nothing side is skipped rather than printed, and two Nothing sides give
                ' Nothing.
                If (left Is Nothing And right Is Nothing) Then Return Nothing
                If left Is Nothing Then Return right.ToString()
                If right Is Nothing Then Return left.ToString()
                Return left.ToString() & right.ToString()
            End Operator

            ' This operator overload allows for the concatenation of myEnum with 
            ' another unspecified type of StringEnumeration. If you want this behavior with 
            ' another specified StringEnumeration type, just add this function to your enum.
            Public Shared Operator &(ByVal left As StringEnumeration(Of TStringEnumeration), ByVal right As IStringEnumeration) As String
                ' Same Nothing handling, but the right side may be any IStringEnumeration, which
                ' lets different enumeration types be concatenated.
                If left Is Nothing And right Is Nothing Then Return Nothing
                If left Is Nothing Then Return right.ToString()
                If right Is Nothing Then Return left.ToString()
                Return left.ToString() & right.ToString()
            End Operator

            ' Implicitly inheritted operator overloads (the ones Visual Basic forces you to overload), 
            ' you should only change these if you need generic functionality in all enums.
            Public Shared Operator =(ByVal left As StringEnumeration(Of TStringEnumeration), ByVal right As StringEnumeration(Of TStringEnumeration)) As Boolean
                ' A Nothing on either side gives False, so Nothing = Nothing is False and <> on
                ' the same pair is True.
                If left Is Nothing Or right Is Nothing Then Return False
                Return left.ToString().Equals(right.ToString())
            End Operator
            ' Overloading that = is not enough I need to overload all this other crap....
            Public Overrides Function Equals(ByVal obj As Object) As Boolean
                ' Equal to another member with the same string or to a plain String with that
                ' text; any other type is not equal.
                If TypeOf obj Is StringEnumeration(Of TStringEnumeration) Then
                    Return DirectCast(obj, StringEnumeration(Of TStringEnumeration)).ToString() = Me.myString
                ElseIf TypeOf obj Is String Then
                    Return CStr(obj) = Me.myString
                Else
                    Return False
                End If
            End Function
            ''' <summary>
            ''' Defined as the negation of =, so it follows the same Nothing rule.
            ''' </summary>
            Public Shared Operator <>(ByVal left As StringEnumeration(Of TStringEnumeration), ByVal right As StringEnumeration(Of TStringEnumeration)) As Boolean
                Return Not (left = right)
            End Operator


            ''' <summary>
            ''' Reflection-based helpers shaped like System.Enum's GetValues and GetNames, working
            ''' on the declared fields of TStringEnumeration.
            ''' </summary>
            Public Class [Enum]

                ' Note, this code is added so you don't have to use "EnumName.Enum.GetValues" 
                ' exactly like the real enum.



                ' Note if you want the same syntax as enum.members you need to
                ' change this code to [EnumName].Enum.GetValues.
                Public Shared Function GetValues() As String()
                    ' Collects each member's stored string through the widening conversion, in
                    ' field order.
                    Dim myList As List(Of String) = New List(Of String)
                    For Each fieldInfo As Reflection.FieldInfo In StringEnumeration(Of TStringEnumeration).[Enum].GetSharedFieldsInfo()
                        Dim myEnumeration As StringEnumeration(Of TStringEnumeration) = DirectCast(fieldInfo.GetValue(Nothing), StringEnumeration(Of TStringEnumeration))
                        myList.Add(myEnumeration)
                    Next
                    Return myList.ToArray()
                End Function

                ''' <summary>
                ''' Returns the declared field names, which can differ from the stored strings that
                ''' GetValues returns.
                ''' </summary>
                Public Shared Function GetNames() As String()
                    Dim myList As List(Of String) = New List(Of String)
                    For Each fieldInfo As Reflection.FieldInfo In StringEnumeration(Of TStringEnumeration).[Enum].GetSharedFieldsInfo()
                        myList.Add(fieldInfo.Name)
                    Next
                    Return myList.ToArray()
                End Function

                ''' <summary>
                ''' Returns the member's stored string, not its field name.
                ''' </summary>
                Public Shared Function GetName(ByVal myName As StringEnumeration(Of TStringEnumeration)) As String
                    Return CType(myName, String)
                End Function ' GetName

                ''' <summary>
                ''' myName is converted to a member by value, so this checks stored strings and not
                ''' field names: for a field Red built with "red", isDefined("red") is True and
                ''' isDefined("Red") is False.
                ''' </summary>
                Public Shared Function isDefined(ByVal myName As String) As Boolean
                    If StringEnumeration(Of TStringEnumeration).[Enum].GetName(myName) Is Nothing Then Return False Else Return True
                End Function ' isDefined

                ''' <summary>
                ''' Always String, because every member carries a string value.
                ''' </summary>
                Public Shared Function GetUnderlyingType() As Type
                    Return GetType(String)

                End Function

                ''' <summary>
                ''' GetFields returns every public field, instance or shared, which is why derived
                ''' types must declare only public shared members of their own type.
                ''' </summary>
                Friend Shared Function GetSharedFieldsInfo() As Reflection.FieldInfo()
                    Return GetType(TStringEnumeration).GetFields()
                End Function

                ''' <summary>
                ''' GetValue(Nothing) reads shared fields, and the DirectCast throws
                ''' InvalidCastException for a public field of any other type.
                ''' </summary>
                Friend Shared Function GetSharedFields() As StringEnumeration(Of TStringEnumeration)()
                    Dim myList As List(Of StringEnumeration(Of TStringEnumeration)) = New List(Of StringEnumeration(Of TStringEnumeration))
                    For Each fieldInfo As Reflection.FieldInfo In StringEnumeration(Of TStringEnumeration).[Enum].GetSharedFieldsInfo()
                        Dim myEnumeration As StringEnumeration(Of TStringEnumeration) = DirectCast(fieldInfo.GetValue(Nothing), StringEnumeration(Of TStringEnumeration))
                        myList.Add(myEnumeration)
                    Next
                    Return myList.ToArray()
                End Function

            End Class ' Enum

        End Class ' StringEnumeration

        ''' <summary>
        ''' Lets the &amp; operator take a member of any other StringEnumeration type by its string
        ''' value.
        ''' </summary>
        Public Interface IStringEnumeration
            Function ToString() As String
        End Interface

    End Class
End Class
