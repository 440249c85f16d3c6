' Confirms a port choice the same way as the driver form: an empty selection is refused, otherwise
' port_cbo_view runs, the INI controls are shown and the form closes.
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports PrinterInstall.Allgemein

Public Class Port_choose
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If Port_cbo.SelectedIndex = -1 Then
            MsgBox("Es wurde kein Port gewählt.", vbCritical, "Port wählen")
            Exit Sub
        End If

        Dim objClass As New Class_PrinterInstall
        objClass.port_cbo_view()


        f.Button_ini.Visible = True
        f.Label_INI.Visible = True
        Close()
    End Sub
End Class
