' Stores a form's size in the registry under the assembly name, passing the form name along, and
' for the MDI container also its maximized state. Only the MDI container reads its size back on
' start; other forms are just centred on the primary screen.
Imports System.Drawing
Imports System.Windows.Forms

Public Class FormStateSaver

    Public Shared Sub Ulozit(ByVal frm As Form)
        With frm
            ' Size is stored only in Normal state, so maximized or minimized bounds are not
            ' saved. The MDI container always saves its normal (restore) size.
            If (.WindowState = FormWindowState.Normal) Then
                Fenix.SpolecneKlient.Registr.PisReg(My.Application.Info.AssemblyName, "Width", .Width.ToString(), Microsoft.Win32.RegistryValueKind.String, .Name)
                Fenix.SpolecneKlient.Registr.PisReg(My.Application.Info.AssemblyName, "Height", .Height.ToString(), Microsoft.Win32.RegistryValueKind.String, .Name)
            ElseIf frm.IsMdiContainer Then
                Fenix.SpolecneKlient.Registr.PisReg(My.Application.Info.AssemblyName, "Width", .RestoreBounds.Width.ToString(), Microsoft.Win32.RegistryValueKind.String, .Name)
                Fenix.SpolecneKlient.Registr.PisReg(My.Application.Info.AssemblyName, "Height", .RestoreBounds.Height.ToString(), Microsoft.Win32.RegistryValueKind.String, .Name)
            End If

            ' Written as "1" or "0"; Obnovit maximizes only on "1".
            If frm.IsMdiContainer Then
                'na výchozí hodnotu '0' nastavíme kvůli sítovách konfiguracím a Termserverech 
                Fenix.SpolecneKlient.Registr.PisReg(My.Application.Info.AssemblyName, "MdiMax", IIf(.WindowState = FormWindowState.Maximized, "1", "0").ToString(), Microsoft.Win32.RegistryValueKind.String, .Name)
            End If

        End With
    End Sub

    Public Shared Sub Obnovit(ByVal frm As Form)
        With frm
            If frm.IsMdiContainer Then
                ' 800 by 600 apply when nothing has been saved yet.
                .Width = Fenix.SpolecneKlient.Registr.CtiReg(My.Application.Info.AssemblyName, "Width", "800", .Name)
                .Height = Fenix.SpolecneKlient.Registr.CtiReg(My.Application.Info.AssemblyName, "Height", "600", .Name)
            End If
        End With

        If frm.IsMdiContainer Then
            ' Size is set first, so leaving the maximized state later returns to the saved normal
            ' size.
            If Fenix.SpolecneKlient.Registr.CtiReg(My.Application.Info.AssemblyName, "MdiMax", "0", frm.Name) = "1" Then
                frm.WindowState = FormWindowState.Maximized
            End If
        Else
            CenterModal(frm)
        End If

    End Sub

    ''' <summary>
    ''' Centres on the primary screen whatever monitor the form is on; for example, a 1920x1080
    ''' screen and an 800x600 form give the location (560, 240).
    ''' </summary>
    Public Shared Sub CenterModal(ByVal frm As Form)
        frm.Location = New Point((Screen.PrimaryScreen.Bounds.Width - frm.Width) / 2, (Screen.PrimaryScreen.Bounds.Height - frm.Height) / 2)
    End Sub

End Class
