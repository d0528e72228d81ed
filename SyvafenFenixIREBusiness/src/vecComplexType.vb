' Maps one record of the service's XML (namespace on the class) to a proceeding state kind and an
' optional cancellation date, then inserts it into the ire_vec table. XmlSerializer fills the
' properties. UlozSeDoDb then writes one row over OleDb, tying it to a case file mark and an event
' id that the caller supplies.
Imports System.Data.OleDb
Imports Syvafen.Fenix.SpolecneKlient

<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cca.cz/isir/poznamka")> _
Public Class vecComplexType

    Private druhStavRizeniField As String
    Private datumVecZrusenaField As Date
    ''' <summary>
    ''' Date is a value type and cannot be Nothing, so this flag records whether the date element
    ''' was actually present in the XML.
    ''' </summary>
    Private datumVecZrusenaFieldSpecified As Boolean

    Public Sub New()
    End Sub

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property druhStavRizeni() As String
        Get
            Return Me.druhStavRizeniField
        End Get
        Set(value As String)
            Me.druhStavRizeniField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property datumVecZrusena() As Date
        Get
            Return Me.datumVecZrusenaField
        End Get
        Set(value As Date)
            Me.datumVecZrusenaField = value
        End Set
    End Property

    ''' <summary>
    ''' The serializer pairs this flag with datumVecZrusena by its name and does not write the flag
    ''' as an element of its own.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property datumVecZrusenaSpecified() As Boolean
        Get
            Return Me.datumVecZrusenaFieldSpecified
        End Get
        Set(value As Boolean)
            Me.datumVecZrusenaFieldSpecified = value
        End Set
    End Property

    Friend Function UlozSeDoDb(IdUdalost As Long, spisZnacka As String) As Boolean

        UlozSeDoDb = True

        ' OleDb binds the ? placeholders by position, not by name, so the parameters below must be
        ' added in this column order.
        Dim sqlVec As String = "INSERT INTO ire_vec (spisZnacka, druhStavRizeni, datumVecZrusena, Id_Udalost) VALUES (?,?,?,?)"

        Try

            ' Each call opens its own connection from the shared connection string, and Using
            ' disposes it even when an exception is thrown.
            Using dbConn As New OleDbConnection(Syvafen.Fenix.SpolecneKlient.ConnectionKeeper.ConnString)

                dbConn.Open()

                Using dbCmd As New OleDbCommand(sqlVec, dbConn)
                    With dbCmd

                        'parametry
                        With .Parameters
                            .Add(New OleDbParameter("spisZnacka", OleDbType.VarChar)).Value = spisZnacka
                            .Add(New OleDbParameter("druhStavRizeni", OleDbType.VarChar)).Value = Me.druhStavRizeni
                            ' An unspecified date is stored as NULL rather than as Date's default
                            ' value.
                            .Add(New OleDbParameter("datumVecZrusena", OleDbType.Date)).Value = IIf(Me.datumVecZrusenaSpecified, Me.datumVecZrusena, DBNull.Value)
                            .Add(New OleDbParameter("Id_Udalost", OleDbType.Integer)).Value = IdUdalost
                        End With 'parametry

                        .ExecuteNonQuery()

                    End With 'Command
                End Using

                dbConn.Close()

            End Using 'connection

        Catch ex As Exception
            'prerazit chybu
            UlozSeDoDb = False
            ' The original exception is kept as the inner exception, while the message adds
            ' context for the caller.
            Throw New Exception("Nastala chyba při ukládání Věci: " & ex.Message, ex)

        End Try

    End Function

End Class
