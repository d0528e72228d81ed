Imports System.Data.Common
Imports Syvafen.Fenix.VaultClient

Namespace Starter

    ''' <summary>
    ''' Tiché připojení po spuštění z launcheru: argumenty "-px&lt;port&gt;" "&lt;relace&gt;" …  Launcher uloží
    ''' do trezoru relací (001, klient 005) připojovací řetězec OLE DB doplněný o "Fenix User" a
    ''' "Fenix Auth" (způsob ověření uživatele) a předá id relace. Relace se čte jen jednou.
    ''' </summary>
    Public NotInheritable Class QuietConnectionArguments

        ''' <summary>
        ''' Id relace z argumentů (druhý argument za přepínačem "-px"); "" když program spustil někdo jiný.
        ''' </summary>
        Friend Shared Function DejNazevRelace() As String
            Dim args = CommandLine.Arguments
            If args.Count >= 2 AndAlso args(0).StartsWith("-px") Then Return args(1)
            Return ""
        End Function

        Public Shared Function SessionExists() As Boolean
            Return DejNazevRelace() <> ""
        End Function

        Friend Shared Function DejPripojeni() As SpojeniDb.ConnectionInfo
            If Not SessionExists() Then Return Nothing
            Dim ci As New SpojeniDb.ConnectionInfo
            Dim bld As New DbConnectionStringBuilder()
            Try
                bld.ConnectionString = New SessionVaultClientCom().ReadSession(DejNazevRelace(), "")
            Catch ex As Exception
                MsgBox("Relaci spuštění se nepodařilo načíst:" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Chyba")
                Return ci
            End Try
            ci.FxUzivatel = If(bld.ContainsKey("Fenix User"), bld("Fenix User").ToString(), "")
            Dim overeni As String = If(bld.ContainsKey("Fenix Auth"), bld("Fenix Auth").ToString(), "")
            bld.Remove("Fenix User")
            bld.Remove("Fenix Auth")
            ci.ConnString = bld.ConnectionString
            If ci.ConnString.ToLower().Contains("oracle") Then ci.Provider = SpojeniDb.ESupportedProviders.Oracle
            ci.Server = If(bld.ContainsKey("Data Source"), bld("Data Source").ToString(), "")
            ci.Database = If(bld.ContainsKey("Initial Catalog"), bld("Initial Catalog").ToString(), "")
            ci.DbLogin = If(bld.ContainsKey("User ID"), bld("User ID").ToString(), "")
            ci.DbHeslo = If(bld.ContainsKey("Password"), bld("Password").ToString(), "")
            Dim errMsg As String = ""
            ci.JeSpojeniOK = SpojeniDb.VerifyConnString(ci.ConnString, errMsg, True)
            If Not ci.JeSpojeniOK Then Return ci
            Dim uziv As New UzivatelFenix(ci.FxUzivatel, ci.ConnString)
            If uziv.ID > 0 AndAlso [Enum].IsDefined(GetType(SpojeniDb.EUzivatelOveren), overeni) Then
                ci.UzivatelOveren = CType([Enum].Parse(GetType(SpojeniDb.EUzivatelOveren), overeni), SpojeniDb.EUzivatelOveren)
                ci.IdUziv = uziv.ID
                ci.TypUzivatele = If(uziv.JeAdmin, SpojeniDb.ETypUzivatele.Administrator, SpojeniDb.ETypUzivatele.Klasicky)
            End If
            Return ci
        End Function

    End Class

    ''' <summary>
    ''' Relace spuštění z launcheru: OpenSession ji určí jménem, CloseSession ji v trezoru zruší.
    ''' </summary>
    Public Class SessionStartProperties
        Private _Nazev As String = ""

        Public Sub OpenSession(ByVal sessionName As String)
            _Nazev = sessionName
        End Sub

        Public Sub CloseSession()
            If _Nazev = "" Then Return
            Try
                Call New SessionVaultClientCom().DestroySession(_Nazev)
            Catch ex As Exception
                ' relace už v trezoru není (přečtena nebo vypršela)
            End Try
            _Nazev = ""
        End Sub
    End Class

End Namespace
