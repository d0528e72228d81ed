' Stand-in for COM activation: there is no COM here. CreateObject("Prog.Id") makes the class whose
' ProgId attribute or full name fits the given ProgId, looked up in the loaded assemblies and in the
' .dll files beside the entry assembly. The module stands in the global namespace, so that VB
' CreateObject calls bind to it before Microsoft.VisualBasic.Interaction.CreateObject.
Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices

Public Module ComActivator

    Public Function CreateObject(progId As String, Optional serverName As String = "") As Object
        Dim t = FindType(progId)
        If t Is Nothing Then Throw New Exception("Cannot create ActiveX component. (" & progId & ")")
        Return Activator.CreateInstance(t)
    End Function

    Private Function FindType(progId As String) As Type
        For Each a In AppDomain.CurrentDomain.GetAssemblies()
            Dim t = FindIn(a, progId)
            If t IsNot Nothing Then Return t
        Next
        ' beside the entry assembly; a test host runs from elsewhere: the application base and the
        ' (not shadow-copied) folder of this module's own assembly too
        Dim entry = Assembly.GetEntryAssembly()
        Dim dirs As New List(Of String)
        If entry IsNot Nothing Then dirs.Add(Path.GetDirectoryName(entry.Location))
        dirs.Add(AppDomain.CurrentDomain.BaseDirectory)
        dirs.Add(Path.GetDirectoryName(New Uri(GetType(ComActivator).Assembly.CodeBase).LocalPath))
        Dim files As New List(Of String)
        For Each d In dirs
            For Each f In Directory.GetFiles(d, "*.dll")
                If Not files.Exists(Function(x) String.Equals(Path.GetFileName(x), Path.GetFileName(f), StringComparison.OrdinalIgnoreCase)) Then files.Add(f)
            Next
        Next
        For Each f In files
            Dim a As Assembly
            Try
                a = Assembly.LoadFrom(f)
            Catch
                Continue For
            End Try
            Dim t = FindIn(a, progId)
            If t IsNot Nothing Then Return t
        Next
        Return Nothing
    End Function

    Private Function FindIn(a As Assembly, progId As String) As Type
        If a.IsDynamic Then Return Nothing
        Dim types As Type()
        Try
            types = a.GetExportedTypes()
        Catch
            Return Nothing
        End Try
        For Each t In types
            If Not t.IsClass OrElse t.IsAbstract Then Continue For
            Dim p = t.GetCustomAttribute(Of ProgIdAttribute)()
            If p IsNot Nothing AndAlso String.Equals(p.Value, progId, StringComparison.OrdinalIgnoreCase) Then Return t
            If String.Equals(t.FullName, progId, StringComparison.OrdinalIgnoreCase) Then Return t
        Next
        Return Nothing
    End Function

End Module
