' Holds one row of ire_stav_konkursu as a read-only id, state code and description. The Friend
' constructor takes values already read elsewhere, while the public one fills itself through
' DtmStavKonkursu; a private loader can query the table by state code instead. DejBarvuPozadiStavu
' maps ids to background colours and BarvaPozadi applies it to this instance's Id. The nested
' enums name the same numeric ids, with one variant holding integer colour values.
Imports System.Data.OleDb
Imports System.Drawing
Imports Syvafen.Fenix.SpolecneKlient

Public Class StavKonkursu

#Region " Konstrukce "

    ''' <summary>
    ''' Used by StavKonkursuList and StavKonkursuCache to build instances from values they already
    ''' hold, with no database call.
    ''' </summary>
    Friend Sub New(vId As Integer, vStav As String, vPopis As String)
        _Id = vId
        _Stav = vStav
        _Popis = vPopis
    End Sub

    Public Sub New(vId As Integer)
        NaplnSeDleId(vId)
    End Sub
#End Region

#Region " Vlastnosti "

    Private _Id As Integer
    Public ReadOnly Property Id() As Integer
        Get
            Return _Id
        End Get
    End Property

    Private _Stav As String
    Public ReadOnly Property Stav() As String
        Get
            Return _Stav
        End Get
    End Property

    Private _Popis As String
    Public ReadOnly Property Popis() As String
        Get
            Return _Popis
        End Get
    End Property
    Public ReadOnly Property BarvaPozadi As Color
        Get
            Return DejBarvuPozadiStavu(Id)
        End Get
    End Property

#End Region

#Region " Metody "

    ''' <summary>
    ''' Stav and Popis are copied from the instance returned for stavId, but _Id is set from the
    ''' argument itself, not from that instance.
    ''' </summary>
    Private Sub NaplnSeDleId(stavId As Integer)
        ' tato metoda nikam nezapisuje
        Dim vrch As StavKonkursu = DtmStavKonkursu.NactiStavKonkursuDleId(stavId)
        _Id = stavId
        _Stav = vrch.Stav
        _Popis = vrch.Popis
    End Sub


    Private Sub NaplnSeDleStavu(vStav As String)
        ' tato metoda nikam nezapisuje
        ' vrací prázdný stav, pokud neexistuje požádaný stav
        If vStav = "" Then
            ' EStavIsir.NEZJIŠTĚNO.ToString yields the member name, so an empty request is looked
            ' up as the state code NEZJIŠTĚNO.
            vStav = EStavIsir.NEZJIŠTĚNO.ToString
        End If

        Const CMD_TEXT As String = "SELECT id_stav_konkursu, popis_stavu FROM ire_stav_konkursu WHERE stav_konkursu = ?"

        Using spojeni As New OleDbConnection(SpolecneKlient.ConnectionKeeper.ConnString)
            spojeni.Open()
            Using prikaz As New OleDbCommand(CMD_TEXT, spojeni)
                prikaz.Parameters.Add(New OleDbParameter("stav_konkursu", OleDbType.VarChar)).Value = vStav
                Using dr As OleDbDataReader = prikaz.ExecuteReader()
                    With dr
                        ' If no row matches, all three fields stay untouched; if several rows
                        ' match, the last one read wins.
                        While .Read()
                            _Stav = vStav
                            _Id = DbVal.ToInt(dr(0))
                            _Popis = DbVal.ToStr(dr(1))
                        End While
                    End With
                End Using
            End Using
            spojeni.Close()
        End Using
    End Sub
    ''' <summary>
    ''' Case values are the EStavIsir ids, so a new state needs both an enum member and a Case here
    ''' to get a colour.
    ''' </summary>
    Public Shared Function DejBarvuPozadiStavu(stavId As Integer) As System.Drawing.Color
        Select Case stavId
            Case -1 : Return Color.WhiteSmoke
            Case 0 : Return Color.White
            Case 1 : Return Color.LightGreen
            Case 2 : Return Color.LightBlue
            Case 3 : Return Color.Lavender
            Case 4 : Return Color.LightCyan
            Case 5 : Return Color.LightGray
            Case 6 : Return Color.LightPink
            Case 7 : Return Color.LightCoral
            Case 8 : Return Color.LightSalmon
            Case 9 : Return Color.LightSeaGreen
            Case 10 : Return Color.Salmon
            Case 11 : Return Color.LightSteelBlue
            Case 12 : Return Color.LightYellow
            Case 13 : Return Color.LavenderBlush
            Case 14 : Return Color.LightSlateGray
            Case 101 : Return Color.Wheat
        End Select
        ' Any other id, including -2 from the enums, falls through to Nothing, which for the Color
        ' structure is Color.Empty.
        Return Nothing
    End Function
#End Region

#Region "Seznam"
    ''' <summary>
    ''' Unnumbered members continue from NEMÁ_ZÁPIS = 0, so MYLNÝ_ZÁP is 1, ÚPADEK is 10 and
    ''' NEVYR_POST is 14.
    ''' </summary>
    Public Enum EStavIsir As Integer
        __ = -2
        NEZJIŠTĚNO = -1
        NEMÁ_ZÁPIS = 0
        MYLNÝ_ZÁP
        NEVYRIZENA
        OBZIVLA
        ODSKRTNUTA
        VYRIZENA
        PRAVOMOCNA
        KONKURS
        ZRUŠENO_VS
        KPO_ZRUŠ
        ÚPADEK
        REORGANIZACE
        ODDLUŽENÍ
        MORATORIUM
        NEVYR_POST
        Nejednoznačné = 101
    End Enum
    ''' <summary>
    ''' Matches EStavIsir id for id except for the name of the -2 member, so values convert between
    ''' them by integer cast.
    ''' </summary>
    Public Enum EStavIsirFiltr As Integer
        _Všichni_ = -2
        NEZJIŠTĚNO = -1
        NEMÁ_ZÁPIS = 0
        MYLNÝ_ZÁP
        NEVYRIZENA
        OBZIVLA
        ODSKRTNUTA
        VYRIZENA
        PRAVOMOCNA
        KONKURS
        ZRUŠENO_VS
        KPO_ZRUŠ
        ÚPADEK
        REORGANIZACE
        ODDLUŽENÍ
        MORATORIUM
        NEVYR_POST
        Nejednoznačné = 101
    End Enum

    ''' <summary>
    ''' These are colour values, not ids; NEZJIŠTĚNO and NEMÁ_ZÁPIS share one value, so that value
    ''' cannot be mapped back to a single member.
    ''' </summary>
    Public Enum EStavIsirBarva As Integer
        NEZJIŠTĚNO = 16777215
        NEMÁ_ZÁPIS = 16777215
        MYLNÝ_ZÁP = 16774143
        NEVYRIZENA = 13098465
        OBZIVLA = 12506593
        ODSKRTNUTA = 11067832
        VYRIZENA = 16187336
        PRAVOMOCNA = 16768228
        KONKURS = 13489919
        ZRUŠENO_VS = 16766970
        KPO_ZRUŠ = 12511487
        ÚPADEK = 12503295
        REORGANIZACE = 16760538
        ODDLUŽENÍ = 13500414
        MORATORIUM = 9880319
        NEVYR_POST = 11206648
    End Enum

#End Region

End Class
