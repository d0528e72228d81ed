' Reports facts about the running program and about invoice files to COM callers. Two public entry
' points list the loaded assemblies, either in full detail or as names only, optionally filtered
' by module name, through one shared private formatter. ExistujePodepisovac checks whether a
' signer object can be constructed. DatTypSouboruInvoice takes the format reported by
' EFaktura.GetXSDType; for ISDOCNotVersion it reads the version text with DatVerziSouboruInvoice
' to pick ISDOC5, ISDOC6 or unsupported. No state is kept between calls.
Imports System.Reflection
Imports Syvafen.Fenix.UBL2._1

''' <summary>
''' The three constants supply the COM class, interface and events identifiers, so they must stay
''' fixed for already registered COM clients to keep binding.
''' </summary>
<Microsoft.VisualBasic.ComClass(InfoOProjektu.ClassId, InfoOProjektu.InterfaceId, InfoOProjektu.EventsId)> _
Public Class InfoOProjektu

#Region "Member Variables"
    Public Const ClassId As String = "D8B5FEC9-4398-4C27-8AB5-9ED203118B78"
    Public Const InterfaceId As String = "453E8ED9-42BD-4F6F-BA84-2812B37C4345"
    Public Const EventsId As String = "8742C065-1838-47EF-AC17-F938519E39D8"

    ''' <summary>
    ''' ISDOCNotVersion is also the result for ISDOC versions outside the 5.2 to 6.0 range.
    ''' </summary>
    Public Enum EnXsdInvoiceType As Integer
        NonType                     '// 0
        InvoiceUBL2_1Type           '// 1
        CreditNoteUBL2_1Type        '// 2
        DebitNoteUBL2_1Type         '// 3       
        InvoiceCrossIndustryD16B    '// 4
        ISDOC5                       '// 5
        ISDOC6                       '// 6
        ISDOCNotVersion              '// 7
    End Enum
#End Region

#Region "Inicializace a Destruktor"
    ''' <summary>
    ''' A public parameterless constructor is what lets COM clients create the class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
#End Region
#Region "Public Metody"
    ' vrací
    Public Function DatVerzeSpolupracujicichKnihovenAll(Optional aPouzeNazvy As Boolean = False) As String
        ' An empty filter makes the formatter include every loaded assembly.
        Return DatVerzeSpolupracujicichKnihovenLocal(String.Empty, aPouzeNazvy)
    End Function
    ' vrací
    Public Function DatVerzeSpolupracujicichKnihovenDleNamespace(aNamespace As String, Optional aPouzeNazvy As Boolean = False) As String
        Return DatVerzeSpolupracujicichKnihovenLocal(aNamespace, aPouzeNazvy)
    End Function

    ''' <summary>
    ''' Returns True when the signer object can be created. On any failure, including a missing
    ''' assembly, it clears aZprava and returns False; on success aZprava is left untouched.
    ''' </summary>
    Public Function ExistujePodepisovac(ByRef aZprava As String) As Boolean
        Try
            '' <VB - Projekt>
            ' aktivovat, je-li v projektu použit
            ExustujePodepisovacTest()
            Return True
        Catch ex As System.IO.FileNotFoundException
            '' <VB - Projekt>
            ' ponechat a přizpůsobit návratové hodnoty z metod 
            aZprava = String.Empty
            Return False
        Catch ex2 As System.Exception
            '' <VB - Projekt>
            ' ponechat a přizpůsobit návratové hodnoty z metod 
            aZprava = String.Empty
            Return False
        End Try
    End Function

    ' zobrazit typ připojeného faktury
    Public Function DatTypSouboruInvoice(aPathAndName As String) As EnXsdInvoiceType
        Dim l_retEnum As EnXsdInvoiceType = EnXsdInvoiceType.NonType
        Dim l_ENum As EnXsdInvoiceType = EnXsdInvoiceType.NonType
        Dim l_Delka As Short = 0
        Dim l_Verze As String = String.Empty
        Try
            l_ENum = EFaktura.GetXSDType(aPathAndName)
            ' Only the UBL and Cross Industry types pass through unchanged; any other value,
            ' including ISDOC5 or ISDOC6 if reported directly, leaves the result as NonType.
            Select Case l_ENum
                Case EnXsdInvoiceType.InvoiceUBL2_1Type,
                    EnXsdInvoiceType.CreditNoteUBL2_1Type,
                    EnXsdInvoiceType.DebitNoteUBL2_1Type,
                    EnXsdInvoiceType.InvoiceCrossIndustryD16B
                    l_retEnum = l_ENum
                Case EnXsdInvoiceType.ISDOCNotVersion
                    l_Verze = Me.DatVerziSouboruInvoice(aPathAndName)
                    ' The first three characters are compared as text: "6.0.1" gives "6.0", which
                    ' is neither above "6.0" nor below "5.2", so the leading 6 selects ISDOC6;
                    ' "5.1" falls below "5.2" and "6.1" lies above "6.0", and both give
                    ' ISDOCNotVersion, as does an empty version.
                    If Trim(Left(l_Verze, 3)) > "6.0" Then
                        l_retEnum = EnXsdInvoiceType.ISDOCNotVersion
                    ElseIf Trim(Left(l_Verze, 3)) < "5.2" Then
                        l_retEnum = EnXsdInvoiceType.ISDOCNotVersion
                    ElseIf Val(Left(l_Verze, 1)) = "5" Then
                        l_retEnum = EnXsdInvoiceType.ISDOC5
                    ElseIf Val(Left(l_Verze, 1)) = "6" Then
                        l_retEnum = EnXsdInvoiceType.ISDOC6
                    End If
            End Select

            Return l_retEnum
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ' zobrazit Verzi připojeného faktury
    Public Function DatVerziSouboruInvoice(aPathAndName As String) As String
        Dim l_retVal As String = String.Empty
        Dim l_TextDoc As String = String.Empty
        Dim l_PosUB As Integer = 0
        Dim l_PosVer As Integer = 0
        Dim l_MaxDelka As Short = 10
        Dim l_CountChar As Short = 1
        Try
            If System.IO.File.Exists(aPathAndName) Then
                l_TextDoc = String.Empty
                l_TextDoc = System.IO.File.ReadAllText(aPathAndName)
                l_PosVer = 0
                l_PosUB = 0
                ' Searching for version from the first "Invoice" onward skips the version
                ' attribute of an XML declaration that comes before the root element; a match at
                ' position 0 counts as not found.
                l_PosUB = l_TextDoc.IndexOf("Invoice")
                If l_PosUB > 0 Then
                    l_PosVer = l_TextDoc.IndexOf("version=""", l_PosUB)
                    If l_PosVer > 0 Then
                        ' Adding 8 lands on the opening quote, and the loop below starts reading
                        ' one character after it.
                        l_PosVer = l_PosVer + 8
                    Else
                        ' The fallback for spaces around the equals sign searches from the start
                        ' of the text; adding 10 again points at the quote.
                        l_PosVer = l_TextDoc.IndexOf("version = """)
                        If l_PosVer > 0 Then
                            l_PosVer = l_PosVer + 10
                        End If
                    End If
                    If l_PosVer > 0 Then
                        ' Collects up to 10 digits and dots after the quote and stops at the first
                        ' other character, so version="6.0.1" yields 6.0.1.
                        Do While l_CountChar <= l_MaxDelka
                            Select Case l_TextDoc.Substring(l_PosVer + l_CountChar, 1)
                                Case "0", "1", "2", "3", "4", ".", "5", "6", "7", "8", "9"
                                    l_retVal = l_retVal & l_TextDoc.Substring(l_PosVer + l_CountChar, 1)
                                Case Else
                                    Exit Do
                            End Select
                            l_CountChar = l_CountChar + 1
                        Loop
                    End If
                End If
            End If
            ' Empty when the file does not exist or no version attribute is found.
            Return l_retVal
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function


#End Region
#Region "Privátní Metody"
    ' Vrací
    Private Function DatVerzeSpolupracujicichKnihovenLocal(aFiltr As String, aPouzeNazvy As Boolean) As String
        Dim l_List As String = String.Empty
        Dim l_IfCheck As Boolean
        ' An assembly is included when no filter is given or when its manifest module name
        ' contains the filter, matched case-sensitively.
        For Each aAssembly As Assembly In My.Application.Info.LoadedAssemblies
            l_IfCheck = False
            If aFiltr = String.Empty Then
                l_IfCheck = True
            ElseIf aAssembly.ManifestModule.Name.IndexOf(aFiltr) >= 0 Then
                l_IfCheck = True
            End If
            If l_IfCheck Then
                ' Detailed mode opens with a begin banner, separates later entries with 60 dashes
                ' and closes with an end banner; names-only mode writes one module name per line
                ' without banners.
                If Not aPouzeNazvy Then
                    If l_List.Length > 0 Then
                        l_List = l_List & New String("-"c, 60) & System.Environment.NewLine
                    Else
                        l_List = "--- begin " & New String("-"c, 50) & System.Environment.NewLine
                    End If
                    l_List = l_List & "FullName: " & aAssembly.FullName & System.Environment.NewLine
                    l_List = l_List & "Location: " & aAssembly.Location & System.Environment.NewLine
                    l_List = l_List & "GlobalAssemblyCache: " & aAssembly.GlobalAssemblyCache.ToString & System.Environment.NewLine
                    l_List = l_List & "ImageRuntimeVersion: " & aAssembly.ImageRuntimeVersion & System.Environment.NewLine
                Else
                    l_List = l_List & aAssembly.ManifestModule.Name & System.Environment.NewLine
                End If
                aAssembly = Nothing
            End If
        Next
        ' The end banner is added only when at least one assembly was listed, so no match gives an
        ' empty string.
        If l_List <> String.Empty And Not aPouzeNazvy Then
            l_List = l_List & "--- end --" & New String("-"c, 50) & System.Environment.NewLine
        End If
        Return l_List
    End Function

    '' <VB -Projekt>
    ' aktivovat, je-li v projektu použit 
    Private Sub ExustujePodepisovacTest()
        ' Only the construction matters; any exception it raises, such as a missing assembly,
        ' propagates to ExistujePodepisovac.
        Dim l_Podepisovac As New Syvafen.Fenix.SpolecneKlient.Podepisovac

    End Sub

#End Region

End Class
