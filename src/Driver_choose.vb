' Confirms a driver choice from the combo box: an empty selection is refused with a message,
' otherwise Class_PrinterInstall.driver_cbo_view runs, Button_ini and Label_INI are made visible
' and the form closes.
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports PrinterInstall.Allgemein

Public Class Driver_choose

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' SelectedIndex is -1 when nothing is chosen, so the handler stops before any install step
        ' runs.
        If Driver_cbo.SelectedIndex = -1 Then
            MsgBox("Es wurde kein Triber gewählt.", vbCritical, "Treiber wählen")
            Exit Sub
        End If

        Dim objClass As New Class_PrinterInstall
        objClass.driver_cbo_view()

        f.Button_ini.Visible = True
        f.Label_INI.Visible = True
        Close()
    End Sub

    Private Sub Driver_cbo_DropDown(sender As Object, e As EventArgs) Handles Driver_cbo.DropDown

        'Add best drop down width Combobox
        ComboxWidth(sender, e)
    End Sub
End Class
