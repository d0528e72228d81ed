Imports System.Reflection

''' <summary>
''' Systémové informace pro podporu: program, počítač, uživatel, OS, .NET a načtená sestavení.
''' </summary>
Public Class frmSysInfo
    Inherits Form

    ''' <summary>
    ''' The monospaced, read-only multiline box keeps the tab-separated lines aligned and lets the
    ''' user copy the text.
    ''' </summary>
    Public txtInfo As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill,
                                        .Font = New Font(FontFamily.GenericMonospace, 9)}

    Public Sub New()
        Text = "Systémové informace"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(600, 400)
        Dim asm As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("Program:" & vbTab & asm.GetName().Name & " " & asm.GetName().Version.ToString())
        sb.AppendLine("Uživatel@počítač:" & vbTab & Environment.UserName & "@" & Environment.MachineName)
        ' Reports the bitness of the operating system, not of this process.
        sb.AppendLine("Operační systém:" & vbTab & Environment.OSVersion.VersionString & If(Environment.Is64BitOperatingSystem, " 64bit", " 32bit"))
        sb.AppendLine("Verze CLR:" & vbTab & Environment.Version.ToString())
        sb.AppendLine("Adresář:" & vbTab & AppDomain.CurrentDomain.BaseDirectory)
        ' A line of 80 dashes separates the general data from the assembly list.
        sb.AppendLine(StrDup(80, "-"))
        ' Lists only the assemblies loaded when the form is built, sorted by name. Assemblies
        ' loaded later do not appear.
        For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies().OrderBy(Function(x) x.GetName().Name)
            sb.AppendLine(a.GetName().Name & " " & a.GetName().Version.ToString())
        Next
        txtInfo.Text = sb.ToString()
        Controls.Add(txtInfo)
    End Sub
End Class
