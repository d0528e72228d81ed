' Represents a manifest XML root element with one maindocument child and any extra attributes, and
' moves it to and from a file with XmlSerializer. VytvorManifest sets the main document's file
' name. UlozDoSouboruXML then writes manifest.xml into a given folder, asking the user before
' replacing an existing file. NactiZeSouboruXML reads a file into a new instance rather than
' filling the current one. Extra attributes live in an array that the anyAttr helpers grow by one
' element per add.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Windows.Forms


<Serializable(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://isdoc.cz/namespace/2013/manifest"), _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://isdoc.cz/namespace/2013/manifest", IsNullable:=False), _
     ComClass(manifest.ClassId, manifest.InterfaceId, manifest.EventsId)> _
Public Class manifest

#Region " COM GUIDs "
    Public Const ClassId As String = "201061BD-787D-45E5-A0A2-A31D783C8626"
    Public Const InterfaceId As String = "668B903D-C8B9-40A5-B78C-11656D45B02C"
    Public Const EventsId As String = "7F1511CD-8ECE-4B77-887C-20A2F830DDA9"
#End Region

#Region " Class "
    ''' <summary>
    ''' Stays Nothing until VytvorManifest or the setter runs; XmlSerializer then omits the
    ''' maindocument element from the output.
    ''' </summary>
    Private maindocumentField As manifestMaindocument

    ''' <summary>
    ''' Through XmlAnyAttribute, deserialization gathers the root element's unmatched attributes
    ''' here, and serialization writes them back onto the root.
    ''' </summary>
    Private anyAttrField() As System.Xml.XmlAttribute

    ''' <summary>
    ''' A cached count, recomputed from the array length by the add and get helpers; being private,
    ''' it is never serialized.
    ''' </summary>
    Private countAnyAttrField As Integer
    '<summary>
    '   Název XML souboru, do kterého se vytvoří formátované data dokumentu manifest.
    '</summary>
    Private xmlFileName As String = "manifest.xml"

    Public Property maindocument() As manifestMaindocument
        Get
            Return Me.maindocumentField
        End Get
        Set(ByVal value As manifestMaindocument)
            Me.maindocumentField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlAnyAttributeAttribute()> _
    Public Property AnyAttr() As System.Xml.XmlAttribute()
        Get
            Return Me.anyAttrField
        End Get
        Set(ByVal value() As System.Xml.XmlAttribute)
            Me.anyAttrField = value
        End Set
    End Property

#End Region

#Region " Method to Create the Manifest with a maindocument element "

    '<summary>
    '   Přiřadit název dokumentu ISDOC z aplikace do atributu filename elementu maindocument, 
    '   který je uvnitř hlavního elementu manifest. Při chybě se vrací False a popis chyby
    '   v parametru aZprava.
    '</summary>
    Public Function VytvorManifest(ByVal aISDOCName As String,
                                   ByRef aZprava As String) As Boolean
        Try
            ' A fresh object replaces any earlier maindocument, so repeated calls keep only the
            ' last name.
            Dim maindocument As New manifestMaindocument()
            maindocument.filename = aISDOCName
            Me.maindocumentField = maindocument
            aZprava = String.Empty
            Return True
        Catch ex As Exception
            aZprava = ex.ToString()
            Return False
        End Try
    End Function

#End Region

#Region " Methods to Save the Class data values into the manifest.xml file "

    Public Function UlozDoSouboruXML(ByVal aPath As String,
                                     ByRef aZprava As String) As Boolean
        ' With an empty aPath, Path.Combine yields just "manifest.xml", relative to the current
        ' directory.
        Dim aPathAndName As String = Path.Combine(aPath, Me.xmlFileName)
        Return Me.UlozDoSouboruXMLLokal(aPathAndName, aZprava)
    End Function
    Private Function UlozDoSouboruXMLLokal(ByVal aPathAndName As String,
                                           ByRef aZprava As String) As Boolean
        'Serializer a textový stream (soubor) pro uložení '
        Dim x As New XmlSerializer(GetType(manifest))
        ' When the user declines to overwrite, the result is False and aZprava is left as passed
        ' in, so callers cannot tell this from an error by the message alone.
        If Me.SouborJizExistuje(aPathAndName) Then Return False
        Try
            'Nejprve data (dokument) z objektu XML do souboru'
            Using s As New FileStream(aPathAndName, FileMode.Create)
                Dim xtw As New XmlTextWriter(s, System.Text.Encoding.UTF8)
                x.Serialize(xtw, Me)
                s.Close()
            End Using
            'Pak odstranění nevyužitých deklarací jmenných prostorů z kořenového elementu '
            System.Threading.Thread.Sleep(300)
            Dim fileReader As String
            fileReader = File.ReadAllText(aPathAndName)
            ' Removes the xsi and xsd declarations XmlSerializer adds to the root; only exact text
            ' matches, including the leading space, are removed.
            fileReader = fileReader.Replace(" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""", "")
            fileReader = fileReader.Replace(" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""", "")
            ' StreamWriter rewrites the whole file in UTF-8 without a byte order mark, replacing
            ' what XmlTextWriter wrote.
            Dim writer As New StreamWriter(aPathAndName)
            writer.Write(fileReader)
            writer.Close()
            Return True
        Catch ex As Exception
            aZprava = ex.ToString()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the file exists and the user answers No. On Yes the file is deleted
    ''' and False lets the save continue. On a read-only file the message is shown and False is
    ''' returned, so the later FileMode.Create fails and its error reaches aZprava.
    ''' </summary>
    Private Function SouborJizExistuje(ByVal aPathAndName As String) As Boolean
        Try
            If File.Exists(aPathAndName) Then
                If MessageBox.Show("Soubor " & aPathAndName & " již existuje. Chcete soubor přepsat?",
                                   "Soubor existuje", MessageBoxButtons.YesNo, MessageBoxIcon.Information) =
                                   DialogResult.Yes Then
                    File.Delete(aPathAndName)
                Else
                    Return True
                End If
            End If
        Catch eUnauthorizedAccess As UnauthorizedAccessException
            MessageBox.Show("Soubor " & aPathAndName & " nelze přepsat. Soubor má příznak 'Pouze ke čtení'.",
                            "Soubor nelze přepsat", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw ex
        End Try
        Return False
    End Function

#End Region

#Region " Methods to Load the Class from the manifest.xml file (< deserialize) "

    ''' <summary>
    ''' A missing or malformed file throws to the caller, since nothing here catches it; Me is not
    ''' changed.
    ''' </summary>
    Public Function NactiZeSouboruXML(ByVal aPathAndName As String) As manifest
        'Serializer a textový stream (soubor) pro načtení '
        Dim x As New XmlSerializer(GetType(manifest))
        Using s As New FileStream(aPathAndName, FileMode.Open, FileAccess.Read)
            Dim i As manifest
            i = CType(x.Deserialize(s), manifest)
            s.Close()
            Return i
        End Using
    End Function

#End Region

#Region " Methods for AnyAttr Arrays "
    ''' <summary>
    ''' Example: with no array yet, the length is 0, the count becomes 1 and ReDim creates index 0;
    ''' with three items, the count becomes 4 and the new attribute lands at index 3.
    ''' </summary>
    Public Function anyAttrFieldAdd(ByVal aXmlAttribute As XmlAttribute) As Boolean
        Dim result As Boolean = False
        Me.countAnyAttrField = Me.GetLengthAnyAttrField() + 1
        Try
            ' The count, taken from the array length, gives the new size, and each call copies the
            ' existing elements into a one-longer array.
            ReDim Preserve anyAttrField(countAnyAttrField - 1)
            Me.anyAttrField(countAnyAttrField - 1) = aXmlAttribute
            result = True
        Catch ex As Exception
            Throw ex
        End Try
        Return result
    End Function

    Public Function GetItemAnyAttrField(ByVal aIndex As Integer) As XmlAttribute
        Dim xmlOdrazkaOb As XmlAttribute = Nothing
        Try
            ' A Nothing array throws NullReferenceException here, which is rethrown. A negative
            ' index passes the check and fails on the array access. Example: with length 3 and
            ' index 3, the message reports a maximum index of 2.
            Me.countAnyAttrField = Me.anyAttrField.Length
            If aIndex > countAnyAttrField - 1 Then
                Throw New Exception(
                    "Dotaz na prvek " & CStr(aIndex) &
                    " ze seznamu anyAttrField je mimo rozsah. " &
                    "Maximální index v seznamu anyAttrField je " & CStr(Me.countAnyAttrField - 1) & ".")
            End If
            xmlOdrazkaOb = Me.anyAttrField(aIndex)

        Catch ex As Exception
            Throw ex
        End Try
        Return xmlOdrazkaOb
    End Function

    Public Function GetLengthAnyAttrField() As Integer
        Dim len As Integer = 0
        Try
            len = Me.anyAttrField.Length
        Catch ex As NullReferenceException
            len = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return len
    End Function

#End Region

End Class
