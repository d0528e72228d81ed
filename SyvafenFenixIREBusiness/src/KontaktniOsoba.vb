' Holds one contact person's identifiers, name, title, function, phone, fax and e-mail values as
' an immutable record that code inside this assembly fills through the constructor and that
' callers, COM clients included, can only read.
Option Explicit On
Option Strict On

''' <summary>
''' The attribute exposes the class to COM under the three GUIDs declared below, so COM clients bind
''' to those identifiers rather than to the .NET type name.
''' </summary>
<Microsoft.VisualBasic.ComClass(KontaktniOsoba.ClassId, KontaktniOsoba.InterfaceId, KontaktniOsoba.EventsId)> Public Class KontaktniOsoba

	''' <summary>
	''' These identifiers must stay fixed once clients are registered; changing one means existing
	''' COM registrations and compiled clients no longer find the class or its interface.
	''' </summary>
	Public Const ClassId As String = "1ec195fb-6f98-49b7-b320-fb904ae2eaa0"
	Public Const InterfaceId As String = "b11566ba-faf4-4ea4-96b1-51fd5f49c89f"
	Public Const EventsId As String = "5967a998-372e-437f-a1a4-6d8fc4262b16"

	Private _IdOsoba As Integer = 0
	Private _IdAdresaVazba As Integer = 0
	Private _Jmeno As String = ""
	Private _Prijmeni As String = ""
	Private _Titul As String = ""
	Private _Funkce As String = ""
	Private _TelZam As String = ""
	Private _TelDom As String = ""
	Private _Mobil As String = ""
	Private _Fax As String = ""
	Private _Email As String = ""

	''' <summary>
	''' Being Friend, only code in this assembly can create instances; every argument is stored
	''' exactly as passed, with no trimming or validation, so a Nothing string replaces the
	''' empty-string default.
	''' </summary>
	Friend Sub New(ByVal IdOsoba As Integer, ByVal IdAdresaVazba As Integer, ByVal Jmeno As String, ByVal Prijmeni As String, ByVal Titul As String, ByVal Funkce As String, ByVal TelZam As String, ByVal TelDom As String, ByVal Mobil As String, ByVal Fax As String, ByVal Email As String)
		_IdOsoba = IdOsoba
		_IdAdresaVazba = IdAdresaVazba
		_Jmeno = Jmeno
		_Prijmeni = Prijmeni
		_Titul = Titul
		_Funkce = Funkce
		_TelZam = TelZam
		_TelDom = TelDom
		_Mobil = Mobil
		_Fax = Fax
		_Email = Email
	End Sub

	Public ReadOnly Property IdOsoba() As Integer
		Get
			Return _IdOsoba
		End Get
	End Property

	Public ReadOnly Property IdAdresaVazba() As Integer
		Get
			Return _IdAdresaVazba
		End Get
	End Property

	Public ReadOnly Property Jmeno() As String
		Get
			Return _Jmeno
		End Get
	End Property

	Public ReadOnly Property Prijmeni() As String
		Get
			Return _Prijmeni
		End Get
	End Property

	Public ReadOnly Property Titul() As String
		Get
			Return _Titul
		End Get
	End Property

	Public ReadOnly Property Funkce() As String
		Get
			Return _Funkce
		End Get
	End Property

	Public ReadOnly Property TelZam() As String
		Get
			Return _TelZam
		End Get
	End Property

	Public ReadOnly Property TelDom() As String
		Get
			Return _TelDom
		End Get
	End Property

	Public ReadOnly Property Mobil() As String
		Get
			Return _Mobil
		End Get
	End Property

	Public ReadOnly Property Fax() As String
		Get
			Return _Fax
		End Get
	End Property

	Public ReadOnly Property Email() As String
		Get
			Return _Email
		End Get
	End Property

End Class
