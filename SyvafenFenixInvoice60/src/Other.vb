Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Security.Cryptography

<ComClass(OrderReferenceType.ClassId, OrderReferenceType.InterfaceId, OrderReferenceType.EventsId), Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class OrderReferenceType

#Region " COM GUIDs "
        ' These  GUIDs provide the COM identity for this class
        ' and its COM interfaces. If you change them, existing
        ' clients will no longer be able to access the class.
        Public Const ClassId As String = "F8DA4DFA-896A-4544-9232-F3A0AB2AC222"
        Public Const InterfaceId As String = "7F6FF97F-96ED-4F3E-9EC0-C76D450B2977"
        Public Const EventsId As String = "AD30947B-4963-4F66-8A5E-D4E195A8F7BA"
#End Region

#Region " Class "
        Private salesOrderIDField As String

        Private externalOrderIDField As String

        Private issueDateField As Date

        Private issueDateFieldSpecified As Boolean

        Private externalOrderIssueDateField As Date

        Private externalOrderIssueDateFieldSpecified As Boolean

        Private uUIDField As String

        Private iSDS_IDField As String

        Private fileReferenceField As String

        Private referenceNumberField As String

        Private idField As String

        Public Property SalesOrderID() As String
            Get
                Return Me.salesOrderIDField
            End Get
            Set(ByVal value As String)
                Me.salesOrderIDField = value
            End Set
        End Property

        Public Property ExternalOrderID() As String
            Get
                Return Me.externalOrderIDField
            End Get
            Set(ByVal value As String)
                Me.externalOrderIDField = value
            End Set
        End Property

        ''' <summary>
        ''' DataType "date" makes XmlSerializer write only the calendar date as yyyy-MM-dd, dropping
        ''' any time part of the value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
        Public Property IssueDate() As Date
            Get
                Return Me.issueDateField
            End Get
            Set(ByVal value As Date)
                Me.issueDateField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer writes IssueDate only while this is True. Setting IssueDate alone does not
        ''' set it, so the element would be left out.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property IssueDateSpecified() As Boolean
            Get
                Return Me.issueDateFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.issueDateFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
        Public Property ExternalOrderIssueDate() As Date
            Get
                Return Me.externalOrderIssueDateField
            End Get
            Set(ByVal value As Date)
                Me.externalOrderIssueDateField = value
            End Set
        End Property

        ''' <summary>
        ''' ExternalOrderIssueDate is written only while this is True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property ExternalOrderIssueDateSpecified() As Boolean
            Get
                Return Me.externalOrderIssueDateFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.externalOrderIssueDateFieldSpecified = value
            End Set
        End Property

        Public Property UUID() As String
            Get
                Return Me.uUIDField
            End Get
            Set(ByVal value As String)
                Me.uUIDField = value
            End Set
        End Property

        Public Property ISDS_ID() As String
            Get
                Return Me.iSDS_IDField
            End Get
            Set(ByVal value As String)
                Me.iSDS_IDField = value
            End Set
        End Property

        Public Property FileReference() As String
            Get
                Return Me.fileReferenceField
            End Get
            Set(ByVal value As String)
                Me.fileReferenceField = value
            End Set
        End Property

        Public Property ReferenceNumber() As String
            Get
                Return Me.referenceNumberField
            End Get
            Set(ByVal value As String)
                Me.referenceNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Written as the id attribute, while the other values become child elements.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property id() As String
            Get
                Return Me.idField
            End Get
            Set(ByVal value As String)
                Me.idField = value
            End Set
        End Property
#End Region

    End Class

    ''' <summary>
    ''' Computes a SHA-256 checksum of a file's whole content in two forms. SoucetSha2 is Base64
    ''' from SHA256Managed, and SoucetSha2CSP is lowercase hex from SHA256CryptoServiceProvider.
    ''' </summary>
    <ComClass(KontrolniSoucetSha2.ClassId, KontrolniSoucetSha2.InterfaceId, KontrolniSoucetSha2.EventsId)> _
    Public Class KontrolniSoucetSha2

#Region " COM GUIDs "
        ''' <summary>
        ''' These GUIDs fix the COM identity; changing them stops existing COM clients from creating
        ''' this class.
        ''' </summary>
        Public Const ClassId As String = "0F2BD1D3-FF37-4F79-9CF5-1E4AF03FF0B5"
        Public Const InterfaceId As String = "F8F66891-3510-46F6-950E-0A3685580D52"
        Public Const EventsId As String = "9F538897-E7C5-44D2-AE17-634E7D4ADBF0"
#End Region

#Region " Class "
        Private _Path As String = ""
        Private _FileName As String = ""
        Private _PathFileName As String = ""
        Private _SoucetSha2 As String = ""
        Private _SoucetSha2CSP As String = ""
        ''' <summary>
        ''' Each hash object keeps the digest of its last computation in Hash, and the DejPoleBytes
        ''' methods read it from there.
        ''' </summary>
        Private _SHA2Manager As SHA256Managed = New SHA256Managed()
        Private _Sha2ServiceProvider As SHA256CryptoServiceProvider = New SHA256CryptoServiceProvider()

        '<summary>
        '   Cesta ke kontrolovanému souboru. Pokud je konstruktor třídy volán bez 
        '   vstupu této hodnoty, je tato hodnota prázdná.
        '</summary>
        Public ReadOnly Property Path() As String
            Get
                Return Me._Path
            End Get
        End Property

        '<summary>
        '   Jméno souboru, jehož kontrolní součet SHA-2 bude vytvářen.
        '</summary>
        Public ReadOnly Property FileName() As String
            Get
                Return Me._FileName
            End Get
        End Property

        '<summary>
        '   Cesta plus jméno souboru, jehož kontrolní součet SHA-2 bude vytvářen.
        '</summary>
        Public ReadOnly Property PathFileName() As String
            Get
                Return Me._PathFileName
            End Get
        End Property

        '<summary>
        '   Kontrolní součet SHA-2 obsahu souboru ve formátu Base64.
        '</summary>
        Public ReadOnly Property SoucetSha2() As String
            Get
                Return Me._SoucetSha2
            End Get
        End Property

        '<summary>
        '   Kontrolní součet SHA-2 obsahu souboru vytvořený pomocí třídy
        '   System.Security.Cryptography.SHA256CryptoServiceProvider v šestnáctkovém zápisu.
        '</summary>
        Public ReadOnly Property SoucetSha2CSP() As String
            Get
                Return Me._SoucetSha2CSP
            End Get
        End Property

        '<summary>
        '   Prázdný konstruktor; kontrolní součet se vytvoří voláním metod třídy.
        '</summary>
        Public Sub New()
        End Sub

        '<summary>
        '   Konstruktor se dvěma vstupními parametry. První je vstupní parametr cesty.
        '   Druhý je vstupní parametr jména kontrolovaného souboru.
        '</summary>
        Public Sub New(
                  ByVal aPath As String,
                  ByVal aFileName As String)

            Me._Path = aPath
            Me._FileName = aFileName
            Me._PathFileName = System.IO.Path.Combine(aPath, aFileName)
            ' The checksum is computed during construction. A missing file does not throw;
            ' SoucetSha2 then holds "FileNotFoundException". Other read errors propagate out of
            ' the constructor.
            Me._SoucetSha2 = Me.VytvorSoucetSha2(Me._PathFileName)
        End Sub

        '<summary>
        '   Konstruktor s jedním vstupním parametrem jména souboru. Cestu k vytvoření
        '   kontrolního součtu SHA-2 třída vezme z tohoto parametru. Tento jeden 
        '   parametr obsahuje jméno plus cestu ke vstupnímu souboru.
        '</summary>
        Public Sub New(
                  ByVal aPathFileName As String)

            ' With this constructor only PathFileName is set; Path and FileName stay empty.
            Me._PathFileName = aPathFileName
            Me._SoucetSha2 = Me.VytvorSoucetSha2(aPathFileName)
        End Sub

#Region " Method to Create the Hash Code "

        '<summary>
        '   Vytvoření SHA-2 hash kódu obsahu daného souboru pomocí třídy
        '   System.Security.Cryptography.SHA256Managed. Výsledek je ve formátu Base64;
        '   neexistuje-li soubor, vrací se text "FileNotFoundException".
        '<summary>
        Public Function VytvorSoucetSha2(ByVal aPathFileName As String) As String
            Try
                ' The whole file is read into memory. The return value of ComputeHash is not used;
                ' the digest is read back through Hash on the next line.
                Me._SHA2Manager.ComputeHash(System.IO.File.ReadAllBytes(aPathFileName))
                ' 32 SHA-256 bytes give 44 Base64 characters: 11 groups of 3 bytes with the last
                ' one byte short, so the text ends with one "=".
                Me._SoucetSha2 = Convert.ToBase64String(Me._SHA2Manager.Hash)
                ' PathFileName follows the file whose checksum was just computed.
                Me._PathFileName = aPathFileName
            Catch ex As System.IO.FileNotFoundException
                ' This text replaces any earlier checksum, so callers must check SoucetSha2 and
                ' the return value for it before using them as a checksum.
                Me._SoucetSha2 = "FileNotFoundException"
            Catch ex As Exception
                Throw ex
            End Try
            Return Me._SoucetSha2
        End Function

#End Region

        '<summary>
        '   Porovnání zadaného kontrolního součtu s vytvořeným součtem SHA-2.
        '   Vrací 0, jsou-li oba součty shodné.
        '</summary>
        Public Function CompareToSha2(ByVal aSoucetSha2 As String) As Integer
            Try
                ' Returns 0 only for a match; other values give the sort order. The comparison is
                ' case-sensitive, as Base64 needs. A hex checksum from VytvorSoucetSha2String is
                ' never equal, being 64 characters against 44.
                Return String.Compare(aSoucetSha2, Me._SoucetSha2)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

#Region " Methods to Create the Hash Code using a Crypto Service Provider "
        '<summary>
        '   Vytvoření SHA-2 hash kódu obsahu daného souboru pomocí třídy
        '   System.Security.Cryptography.SHA256CryptoServiceProvider.
        '   Výsledek je v šestnáctkovém zápisu.
        '<summary>
        Public Function VytvorSoucetSha2String(ByVal aPathFileName As String) As String
            Try
                Dim b As Byte() = File.ReadAllBytes(aPathFileName)
                b = Me._Sha2ServiceProvider.ComputeHash(b)
                ' Cleared first so a repeated call does not append to the previous checksum.
                Me._SoucetSha2CSP = String.Empty
                For Each aByte As Byte In b
                    ' "x2" gives two lowercase hex digits per byte, so 32 bytes give 64
                    ' characters.
                    _SoucetSha2CSP += aByte.ToString("x2")
                Next
            Catch ex As Exception
                Throw ex
            End Try
            Return Me._SoucetSha2CSP
        End Function

        Public Function DejPoleBytesServiceProvider(ByVal aPathFileName As String) As Byte()
            Try
                ' The given file is hashed on every call, so the digest belongs to aPathFileName.
                Me.VytvorSoucetSha2String(aPathFileName)
                Return Me._Sha2ServiceProvider.Hash()
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Public Function DejPoleBytesManager(ByVal aPathFileName As String) As Byte()
            Try
                ' The given file is hashed on every call; a missing file is reported as an
                ' exception rather than returning an earlier digest.
                If Me.VytvorSoucetSha2(aPathFileName) = "FileNotFoundException" Then
                    Throw New FileNotFoundException(Nothing, aPathFileName)
                End If
                Return Me._SHA2Manager.Hash()
            Catch ex As Exception
                Throw ex
            End Try
        End Function

#End Region

#End Region

    End Class

    ''' <summary>
    ''' The SHA-1 counterpart of KontrolniSoucetSha2 with the same rules. SoucetSha1 is Base64 and
    ''' SoucetSha1CSP lowercase hex, so the two never match each other.
    ''' </summary>
    <ComClass(KontrolniSoucetSha1.ClassId, KontrolniSoucetSha1.InterfaceId, KontrolniSoucetSha1.EventsId)> _
    Public Class KontrolniSoucetSha1

#Region " COM GUIDs "
        ''' <summary>
        ''' These GUIDs fix the COM identity; changing them stops existing COM clients from creating
        ''' this class.
        ''' </summary>
        Public Const ClassId As String = "7426FC60-BDB1-4206-BAB7-76E0101B6F60"
        Public Const InterfaceId As String = "884883AB-C4BB-4B29-BF6D-77698CD8BDC9"
        Public Const EventsId As String = "679C38F9-3C84-45A8-9B70-FC664E9E8D2C"
#End Region

#Region " Class "
        Private _Path As String = ""
        Private _FileName As String = ""
        Private _PathFileName As String = ""
        Private _SoucetSha1 As String = ""
        Private _SoucetSha1CSP As String = ""
        Private _SHA1Manager As SHA1Managed = New SHA1Managed()
        Private _Sha1ServiceProvider As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider()

        '<summary>
        '   Cesta ke kontrolovanému souboru. Pokud je konstruktor třídy volán bez 
        '   vstupu této hodnoty, je tato hodnota prázdná.
        '</summary>
        Public ReadOnly Property Path() As String
            Get
                Return Me._Path
            End Get
        End Property

        '<summary>
        '   Jméno souboru, jehož kontrolní součet SHA-1 bude vytvářen.
        '</summary>
        Public ReadOnly Property FileName() As String
            Get
                Return Me._FileName
            End Get
        End Property

        '<summary>
        '   Cesta plus jméno souboru, jehož kontrolní součet SHA-1 bude vytvářen.
        '</summary>
        Public ReadOnly Property PathFileName() As String
            Get
                Return Me._PathFileName
            End Get
        End Property

        '<summary>
        '   Kontrolní součet SHA-1 obsahu souboru ve formátu Base64.
        '</summary>
        Public ReadOnly Property SoucetSha1() As String
            Get
                Return Me._SoucetSha1
            End Get
        End Property

        '<summary>
        '   Kontrolní součet SHA-1 obsahu souboru vytvořený pomocí třídy
        '   System.Security.Cryptography.SHA1CryptoServiceProvider v šestnáctkovém zápisu.
        '</summary>
        Public ReadOnly Property SoucetSha1CSP() As String
            Get
                Return Me._SoucetSha1CSP
            End Get
        End Property

        '<summary>
        '   Prázdný konstruktor; kontrolní součet se vytvoří voláním metod třídy.
        '</summary>
        Public Sub New()
        End Sub

        '<summary>
        '   Konstruktor se dvěma vstupními parametry. První je vstupní parametr cesty.
        '   Druhý je vstupní parametr jména kontrolovaného souboru.
        '</summary>
        Public Sub New(
                  ByVal aPath As String,
                  ByVal aFileName As String)

            Me._Path = aPath
            Me._FileName = aFileName
            Me._PathFileName = System.IO.Path.Combine(aPath, aFileName)
            Me._SoucetSha1 = Me.VytvorSoucetSha1(Me._PathFileName)
        End Sub

        '<summary>
        '   Konstruktor s jedním vstupním parametrem jména souboru. Cestu k vytvoření
        '   kontrolního součtu SHA-1 třída vezme z tohoto parametru. Tento jeden 
        '   parametr obsahuje jméno plus cestu ke vstupnímu souboru.
        '</summary>
        Public Sub New(
                  ByVal aPathFileName As String)

            Me._PathFileName = aPathFileName
            Me._SoucetSha1 = Me.VytvorSoucetSha1(aPathFileName)
        End Sub

#Region " Method to Create the Hash Code "

        '<summary>
        '   Vytvoření SHA-1 hash kódu obsahu daného souboru pomocí třídy
        '   System.Security.Cryptography.SHA1Managed. Výsledek je ve formátu Base64;
        '   neexistuje-li soubor, vrací se text "FileNotFoundException".
        '<summary>
        Public Function VytvorSoucetSha1(ByVal aPathFileName As String) As String
            Try
                Me._SHA1Manager.ComputeHash(System.IO.File.ReadAllBytes(aPathFileName))
                ' 20 SHA-1 bytes give 28 Base64 characters: 7 groups with the last one byte short,
                ' ending with one "=".
                Me._SoucetSha1 = Convert.ToBase64String(Me._SHA1Manager.Hash)
                ' Follows the file whose checksum was just computed.
                Me._PathFileName = aPathFileName
            Catch ex As System.IO.FileNotFoundException
                ' Replaces any earlier checksum, so check for this text before treating SoucetSha1
                ' as a checksum.
                Me._SoucetSha1 = "FileNotFoundException"
            Catch ex As Exception
                Throw ex
            End Try
            Return Me._SoucetSha1
        End Function

#End Region

        '<summary>
        '   Porovnání zadaného kontrolního součtu s vytvořeným součtem SHA-1.
        '   Vrací 0, jsou-li oba součty shodné.
        '</summary>
        Public Function CompareToSha1(ByVal aSoucetSha1 As String) As Integer
            Try
                Return String.Compare(aSoucetSha1, Me._SoucetSha1)
            Catch ex As Exception
                Throw ex
            End Try
        End Function

#Region " Methods to Create the Hash Code using a Crypto Service Provider "
        '<summary>
        '   Vytvoření SHA-1 hash kódu obsahu daného souboru pomocí třídy
        '   System.Security.Cryptography.SHA1CryptoServiceProvider.
        '   Výsledek je v šestnáctkovém zápisu.
        '<summary>
        Public Function VytvorSoucetSha1String(ByVal aPathFileName As String) As String
            Try
                Dim b As Byte() = File.ReadAllBytes(aPathFileName)
                b = Me._Sha1ServiceProvider.ComputeHash(b)
                Me._SoucetSha1CSP = String.Empty
                For Each aByte As Byte In b
                    ' Two lowercase hex digits per byte, so 20 bytes give 40 characters.
                    _SoucetSha1CSP += aByte.ToString("x2")
                Next
            Catch ex As Exception
                Throw ex
            End Try
            Return Me._SoucetSha1CSP
        End Function

        Public Function DejPoleBytesServiceProvider(ByVal aPathFileName As String) As Byte()
            Try
                ' Hashes the given file on every call.
                Me.VytvorSoucetSha1String(aPathFileName)
                Return Me._Sha1ServiceProvider.Hash()
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Public Function DejPoleBytesManager(ByVal aPathFileName As String) As Byte()
            Try
                ' Hashes the given file on every call; a missing file is reported as an exception.
                If Me.VytvorSoucetSha1(aPathFileName) = "FileNotFoundException" Then
                    Throw New FileNotFoundException(Nothing, aPathFileName)
                End If
                Return Me._SHA1Manager.Hash()
            Catch ex As Exception
                Throw ex
            End Try
        End Function

#End Region

#End Region

    End Class
