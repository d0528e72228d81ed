''' <summary>
''' Uživatel Fenix z tabulky uzivatel, načtený podle loginu nebo ID. Nenalezený uživatel má ID 0.
''' Prázdný připojovací řetězec znamená ConnectionKeeper.ConnString.
''' </summary>
Public Class UzivatelFenix
    ''' <summary>
    ''' Remains 0 when no row matches. Pripojit and DejPripojeni use ID &gt; 0 as the test that the
    ''' user exists.
    ''' </summary>
    Private _ID As Integer = 0
    Private _Login As String = ""
    Private _JeAdmin As Boolean = False

    ''' <summary>
    ''' Looks up by login. The value goes in as a VarChar parameter, not into the SQL text.
    ''' </summary>
    Public Sub New(ByVal login As String, ByVal connStr As String)
        Nacti("login_uziv = ?", OleDbType.VarChar, login, connStr)
    End Sub

    ''' <summary>
    ''' Looks up by id_uziv with an Integer parameter. Overload resolution picks this version for
    ''' Integer arguments.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal connStr As String)
        Nacti("id_uziv = ?", OleDbType.Integer, id, connStr)
    End Sub

    Private Sub Nacti(ByVal podminka As String, ByVal typ As OleDbType, ByVal hodnota As Object, ByVal connStr As String)
        If String.IsNullOrEmpty(connStr) Then connStr = ConnectionKeeper.ConnString
        Using cn As New OleDbConnection(connStr)
            cn.Open()
            Using cmd As New OleDbCommand("SELECT id_uziv, login_uziv, admin_uziv FROM uzivatel WHERE " & podminka, cn)
                cmd.Parameters.Add(New OleDbParameter("hodnota", typ)).Value = hodnota
                Using rdr As OleDbDataReader = cmd.ExecuteReader()
                    ' Only the first row is read. With several rows for one login, which one comes
                    ' first is not fixed by the query.
                    If rdr.Read() Then
                        _ID = DbVal.ToInt(rdr(0))
                        _Login = DbVal.ToStr(rdr(1)).Trim()
                        ' Any non-zero admin_uziv value counts as administrator.
                        _JeAdmin = DbVal.ToInt(rdr(2)) <> 0
                    End If
                End Using
            End Using
        End Using
    End Sub

    Public ReadOnly Property ID As Integer
        Get
            Return _ID
        End Get
    End Property

    Public ReadOnly Property Login As String
        Get
            Return _Login
        End Get
    End Property

    Public ReadOnly Property JeAdmin As Boolean
        Get
            Return _JeAdmin
        End Get
    End Property
End Class
