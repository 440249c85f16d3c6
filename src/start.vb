''' <summary>
''' Main window: most action buttons check their input fields, pass the values to the one
''' Class_PrinterInstall instance and, when it returns True, reload the printer lists and show the
''' outcome in Status. field_missing and ip_invalid report only the first problem found, in
''' Status_Fehler, and make the handler stop before anything is changed. Installing is the one path
''' that first copies the fields into shared variables and then calls Install without arguments.
''' Silent mode runs that same path from the load event and then closes the form. The port and
''' driver choosers bind their combos to dt_combo_Port and dt_combo_Driver just before they open.
''' </summary>
Public Class start

    ''' <summary>
    ''' Every handler that acts on printers, ports, connections or the spooler goes through this one
    ''' instance, and so does its status output.
    ''' </summary>
    Private cl_PI As New Class_PrinterInstall

    Private Sub start_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The grid makes its columns only now, after read_printers in start_10 styled none.
        cl_PI.GridView_Style()

        ' Silent mode (-silent, -s): start_01 has filled the fields from the INI; install and end.
        If vsilent Then
            ' printer_install may stop early on a missing field or a bad IP, but Close still
            ' follows, so a silent run ends either way.
            printer_install()
            Close()
        End If
    End Sub

    ''' <summary>
    ''' read_printers clears the status lines; the job's outcome is shown again and hides later.
    ''' </summary>
    Private Sub read_printers_status(xtext As String)
        cl_PI.read_printers()
        ' Callers pass Status.Text as xtext; VB evaluates it at the call, before read_printers
        ' clears the status lines, so the message that the job wrote comes back.
        cl_PI.status_show(xtext, False)
        cl_PI.status_ausblenden(5)
    End Sub

    ''' <summary>
    ''' Whitespace-only text counts as missing: Printer_name "  " gives "Der Druckername fehlt.".
    ''' The True result lets callers chain checks with OrElse, so only the first gap is reported.
    ''' </summary>
    Private Function field_missing(xtext As String, xwhat As String) As Boolean
        If Trim(xtext) <> "" Then Return False
        cl_PI.status_fehler_show(xwhat & " fehlt.", True)
        Return True
    End Function

    ''' <summary>
    ''' The decision is is_ip's; the tests show "10.3.9", with only two dots, being refused here
    ''' with "Die IP-Adresse '10.3.9' ist ungültig.".
    ''' </summary>
    Private Function ip_invalid(xip As String) As Boolean
        If cl_PI.is_ip(xip) Then Return False
        cl_PI.status_fehler_show("Die IP-Adresse '" & xip & "' ist ungültig.", True)
        Return True
    End Function

    '-----Drucker installieren--------
    Private Sub printer_install()
        ' Order of the checks: printer name, then port name, then driver name. Location and the
        ' INF path may stay empty.
        If field_missing(Printer_name.Text, "Der Druckername") OrElse field_missing(Portname.Text, "Der Portname") OrElse field_missing(Driver_name.Text, "Der Treibername") Then Exit Sub
        If ip_invalid(PortIP.Text) Then Exit Sub

        ' These shared variables are set only after every check above has passed, so a refused
        ' input leaves the values of the last good run in them.
        vPortName = Portname.Text
        vPortIP = PortIP.Text
        vPrinter_name = Printer_name.Text
        vPrinter_location = Printer_location.Text
        vDriver_inf = Driver_inf.Text
        vDriver_name = Driver_name.Text

        If cl_PI.Install() Then read_printers_status(Status.Text)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        printer_install()
    End Sub

    Private Sub driver_install_CheckedChanged(sender As Object, e As EventArgs) Handles driver_install.CheckedChanged
        cl_PI.driver_install_view()
    End Sub

    Private Sub Driver_inf_btn_Click(sender As Object, e As EventArgs) Handles Driver_inf_btn.Click
        Using dlg As New OpenFileDialog
            dlg.Title = "Druckertreiber installieren (*.inf)"
            dlg.Filter = "Treiber (*.inf)|*.inf"
            If dlg.ShowDialog(Me) = DialogResult.OK Then Driver_inf.Text = dlg.FileName
        End Using
    End Sub

    Private Sub Port_choose_btn_Click(sender As Object, e As EventArgs) Handles Port_choose_btn.Click
        ' SelectedIndex -1 leaves nothing preselected. The value is the Port column and the text
        ' shown is bez.
        With f_port_choose.Port_cbo
            .DataSource = dt_combo_Port
            .ValueMember = "Port"
            .DisplayMember = "bez"
            .SelectedIndex = -1
        End With
        f_port_choose.ShowDialog(Me)
    End Sub

    Private Sub Driver_choose_btn_Click(sender As Object, e As EventArgs) Handles Driver_choose_btn.Click
        With f_driver_choose.Driver_cbo
            .DataSource = dt_combo_Driver
            .ValueMember = "Drivername"
            .DisplayMember = "bez"
            .SelectedIndex = -1
        End With
        f_driver_choose.ShowDialog(Me)
    End Sub

    Private Sub Button_ini_Click(sender As Object, e As EventArgs) Handles Button_ini.Click
        cl_PI.ini_write()
    End Sub

    Private Sub Timer_status_ausblenden_Tick(sender As Object, e As EventArgs) Handles Timer_status_ausblenden.Tick
        Status.Text = ""
        Timer_status_ausblenden.Enabled = False
    End Sub

    '-----Kopieren, Connections, Spooler, Computer--------
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' CStr of a SelectedValue that is Nothing gives "", so a combo without a selection is
        ' reported as missing, just like an empty text box.
        If field_missing(CStr(Printer_cbo.SelectedValue), "Der Drucker") OrElse field_missing(Printer_copy_name.Text, "Der Name der Kopie") Then Exit Sub
        If cl_PI.copy(Printer_cbo.SelectedValue, Printer_copy_name.Text, Printer_copy_location.Text, Printer_copy_default.Checked) Then read_printers_status(Status.Text)
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If field_missing(connection_share.Text, "Die Freigabe") Then Exit Sub
        ' A new connection gets only a status line; unlike the other actions, the printer lists
        ' are not read again.
        If cl_PI.connection(connection_share.Text) Then cl_PI.status_show("Connection '" & connection_share.Text & "' wurde hinzugefügt.", False)
    End Sub

    Private Sub connection_delete_btn_Click(sender As Object, e As EventArgs) Handles connection_delete_btn.Click
        If field_missing(connection_share.Text, "Die Freigabe") Then Exit Sub
        If cl_PI.connection_delete(connection_share.Text) Then cl_PI.status_show("Connection '" & connection_share.Text & "' wurde entfernt.", False)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If cl_PI.Service_Spooler_Restart() Then cl_PI.status_show("Service 'Spooler' wurde neu gestartet.", False)
    End Sub

    Private Sub RadioButton2_Click(sender As Object, e As EventArgs) Handles RadioButton2.Click
        f_remote_computer.ShowDialog(Me)
    End Sub

    Private Sub RadioButton1_Click(sender As Object, e As EventArgs) Handles RadioButton1.Click
        ' "." stands for this computer, the same form that the WMI path takes; the lists are then
        ' read from it.
        vComputer = "."
        cl_PI.read_printers()
    End Sub

    Private Sub UAC_btn_Click(sender As Object, e As EventArgs) Handles UAC_btn.Click
        Try
            ' Each argument is quoted again so that arguments with spaces survive the restart. The
            ' runas verb needs UseShellExecute. If the user cancels the elevation prompt,
            ' Process.Start throws and the catch reports it, and this window stays open.
            Dim psi As New ProcessStartInfo(Application.ExecutablePath, String.Join(" ", My.Application.CommandLineArgs.Select(Function(x) """" & x & """")))
            psi.UseShellExecute = True
            psi.Verb = "runas"
            Process.Start(psi)
            Close()
        Catch ex As Exception
            cl_PI.status_fehler_show("Das Programm konnte nicht als Administrator gestartet werden (" & Err.Description & ").", True)
        End Try
    End Sub

    '-----Ports und Drucker--------
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        cl_PI.read_printers()
    End Sub

    Private Sub Port_cbo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles Port_cbo.SelectionChangeCommitted
        cl_PI.Port_IP_change_view()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        ' The new IP is checked only when a port is chosen, because OrElse stops at the first
        ' failure.
        If field_missing(CStr(Port_cbo.SelectedValue), "Das Port") OrElse ip_invalid(Port_IP_new.Text) Then Exit Sub
        If cl_PI.set_IP(Port_cbo.SelectedValue, Port_IP_new.Text) Then read_printers_status("Die IP-Adresse des Ports '" & Port_cbo.SelectedValue & "' ist jetzt '" & Port_IP_new.Text & "'.")
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If field_missing(Port_add_name.Text, "Der Portname") OrElse ip_invalid(Port_add_IP.Text) Then Exit Sub
        If cl_PI.port_add(Port_add_name.Text, Port_add_IP.Text) Then read_printers_status(Status.Text)
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If field_missing(CStr(Port_delete_cbo.SelectedValue), "Das Port") Then Exit Sub
        If cl_PI.port_delete(Port_delete_cbo.SelectedValue) Then read_printers_status(Status.Text)
    End Sub

    Private Sub printer_port_change_cbo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles printer_port_change_cbo.SelectionChangeCommitted
        cl_PI.printer_port_change_view()
    End Sub

    Private Sub Printer_port_change_btn_Click(sender As Object, e As EventArgs) Handles Printer_port_change_btn.Click
        ' Both combos must have a value; if the printer is missing, that is the only error
        ' reported.
        If field_missing(CStr(printer_port_change_cbo.SelectedValue), "Der Drucker") OrElse field_missing(CStr(Printer_Port_new_cbo.SelectedValue), "Das neue Port") Then Exit Sub
        If cl_PI.set_port(printer_port_change_cbo.SelectedValue, Printer_Port_new_cbo.SelectedValue) Then read_printers_status("Der Drucker '" & printer_port_change_cbo.SelectedValue & "' druckt jetzt auf das Port '" & Printer_Port_new_cbo.SelectedValue & "'.")
    End Sub

    Private Sub printers_rename_cbo_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles printers_rename_cbo.SelectionChangeCommitted
        cl_PI.printer_rename_view()
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        If field_missing(CStr(printers_rename_cbo.SelectedValue), "Der Drucker") OrElse field_missing(printer_rename_tb.Text, "Der neue Name") Then Exit Sub
        If cl_PI.printer_rename(printers_rename_cbo.SelectedValue, printer_rename_tb.Text) Then read_printers_status(Status.Text)
    End Sub

    Private Sub Printer_delete_btn_Click(sender As Object, e As EventArgs) Handles Printer_delete_btn.Click
        If field_missing(CStr(Printers_cbo.SelectedValue), "Der Drucker") Then Exit Sub
        If cl_PI.printer_delete(Printers_cbo.SelectedValue) Then read_printers_status(Status.Text)
    End Sub

End Class
