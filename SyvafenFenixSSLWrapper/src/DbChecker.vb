' Brings the database schema up to date. It probes for tables and columns with empty OleDb queries
' and runs the matching DDL only when something is missing, so repeated calls change nothing once
' all objects exist. OveritUpravitStruktury stores the connection string in shared state that the
' probe and script helpers read. ExistujeTabulka and ExistujeSloupecVTabulce therefore need it to
' have run first, or they open a connection with no connection string. Each helper opens and
' closes its own connection per statement.
Imports System.Data.OleDb

Public NotInheritable Class DbChecker

    ''' <summary>
    ''' Shared across all calls; each call to OveritUpravitStruktury overwrites it.
    ''' </summary>
    Private Shared _conStr As String

    ' vytvoření tabulky identifikátoru objektu
    Private Const TBL_SSL_Id As String = "Create Table ssl_gin_id" & vbTab & "(id int NOT NULL ,id_cizi varchar(50) NOT NULL,nazev_objektu varchar(50) NOT NULL)"
    ''' <summary>
    ''' Non-unique clustered index on (nazev_objektu, id_cizi), created right after its table.
    ''' </summary>
    Private Const TBL_SSL_Ix As String = "CREATE CLUSTERED INDEX IX_ssl_gin_id ON ssl_gin_id(nazev_objektu,id_cizi)"

    Private Const TBL_SouborKPisemnosti As String = "CREATE TABLE ssl_soubor_k_pisemnosti (id int NOT NULL, id_uziv int NOT NULL, vytvoreno Datetime NOT NULL, identifikator varchar(255) NOT NULL, id_pisemnost int NOT NULL, cislo_jednaci varchar(255) NOT NULL, id_soubor int NOT NULL)"
    ''' <summary>
    ''' The unique index rejects two rows with the same identifikator and vytvoreno.
    ''' </summary>
    Private Const TBL_SouborKPisemnosti_Ix As String = "CREATE UNIQUE CLUSTERED INDEX UI_ssl_soubor_k_pisemnosti ON ssl_soubor_k_pisemnosti (identifikator,vytvoreno)"

    ' vytvoření tabulky uživatele SSL
    Private Const TBL_UZIVATEL_SSL As String = "CREATE TABLE uzivatel_ssl(id_uziv int NOT NULL,typ_ssl smallint NOT NULL,odbor varchar(10) NULL,uzivatel_ssl varchar(10) NULL)"
    ''' <summary>
    ''' Unique on id_uziv, so each user can have at most one uzivatel_ssl row.
    ''' </summary>
    Private Const TBL_UZIVATEL_SSL_IX As String = "CREATE UNIQUE INDEX IX_uzivatel_ssl ON uzivatel_ssl (id_uziv ASC)"

    Private Const TBL_UZIVATEL_SSL_ALTER_HESLO As String = "Alter Table uzivatel_ssl Add heslo_ssl varchar(100) NULL"
    Private Const TBL_UZIVATEL_SSL_ALTER_IXSEXT As String = "Alter Table uzivatel_ssl Add ginis_ixsext varchar(12) NULL"

    ''' <summary>
    ''' Order matters: uzivatel_ssl is created before the ALTER statements that add heslo_ssl and
    ''' ginis_ixsext to it.
    ''' </summary>
    Public Shared Sub OveritUpravitStruktury(ByVal connStr As String)
        _conStr = connStr

        'uživatel ssl
        If Not ExistujeTabulka("uzivatel_ssl") Then
            VykonejSkript(TBL_UZIVATEL_SSL)
            VykonejSkript(TBL_UZIVATEL_SSL_IX)
        End If

        'aktualizace v 5.1.4. pro SSL
        If Not ExistujeSloupecVTabulce("uzivatel_ssl", "heslo_ssl") Then
            VykonejSkript(TBL_UZIVATEL_SSL_ALTER_HESLO)
        End If
        'aktualizace v 5.2.4.1-05 pro SSL
        If Not ExistujeSloupecVTabulce("uzivatel_ssl", "ginis_ixsext") Then
            VykonejSkript(TBL_UZIVATEL_SSL_ALTER_IXSEXT)
        End If

        'id gin
        If Not ExistujeTabulka("ssl_gin_id") Then
            VykonejSkript(TBL_SSL_Id)
            VykonejSkript(TBL_SSL_Ix)
        End If

        'soubory ssl_soubor_k_pisemnosti
        If Not ExistujeTabulka("ssl_soubor_k_pisemnosti") Then
            VykonejSkript(TBL_SouborKPisemnosti)
            VykonejSkript(TBL_SouborKPisemnosti_Ix)
        End If

    End Sub

    ''' <summary>
    ''' WHERE 0=1 returns no rows, so the query only tests that the table can be selected. Any
    ''' execution error counts as missing, but conn.Open is outside the Try, so connection errors
    ''' propagate.
    ''' </summary>
    Friend Shared Function ExistujeTabulka(ByVal Tabulka As String) As Boolean
        Using conn As New OleDbConnection(_conStr)
            conn.Open()
            Using cmd As New OleDbCommand("SELECT * FROM " & Tabulka & " WHERE 0=1", conn)
                Try
                    cmd.ExecuteReader()
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Same probe for a single column; an unknown column and an unknown table both give False.
    ''' </summary>
    Friend Shared Function ExistujeSloupecVTabulce(ByVal Tabulka As String, ByVal Sloupec As String) As Boolean
        Using conn As New OleDbConnection(_conStr)
            conn.Open()
            Using cmd As New OleDbCommand("SELECT " & Sloupec & " FROM " & Tabulka & " WHERE 0=1", conn)
                Try
                    cmd.ExecuteReader()
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Failures are rethrown as SslWrapperException carrying the full script text.
    ''' </summary>
    Private Shared Sub VykonejSkript(ByVal Skript As String)
        Using conn As New OleDbConnection(_conStr)
            conn.Open()
            Using cmd As New OleDbCommand(Skript, conn)
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    Throw New SslWrapperException("Nastala chyba při vykonávání skriptu:" & vbNewLine & Skript, ex)
                End Try
            End Using
        End Using
    End Sub
End Class
