' Reads the printers and Standard TCP/IP ports of the computer in vComputer into dt_PrinterPort
' and dt_PrinterPort_Ports, then builds from them the combo tables and the grid. Locally it reads
' the registry through Microsoft.Win32; for another computer it uses WMI's StdRegProv. The *_view
' subs copy a combo selection into edit fields, and the action methods (set_IP, set_port,
' port_add, port_delete, printer_rename, printer_delete, Install, copy, connection,
' connection_delete) act on vComputer through WMI. Progress and errors go to two labels through
' status_show and status_fehler_show. set_IP, set_port, Install and copy check names against the
' tables from the last read_printers call, so those checks only know what that read found.
Imports Microsoft.Win32

Public Class Class_PrinterInstall

    ''' <summary>
    ''' Returns True only when everything inside the outer Try completes. The combo and grid rebuild
    ''' after it runs even when the read failed, and then binds whatever rows were read before the
    ''' exception. The Exit Function on a WMI connect failure returns before that rebuild, leaving
    ''' the two source tables cleared while the combo tables keep their old rows.
    ''' </summary>
    Public Function read_printers() As Boolean
        read_printers = False

        status_show("", False)
        status_fehler_show("", True)

        ' An empty name or "." means the local machine. The name is normalised to "." so every
        ' later branch only tests for ".", and the local option button is checked while the remote
        ' field is greyed out.
        If vComputer = "" Or vComputer = "." Then
            f.RadioButton1.Checked = True
            f.Remote_Computer.ForeColor = Color.DarkGray
            vComputer = "."
        End If

        Try

            If vComputer <> "." Then
                status_show("Drucker einlesen (Computer '" & vComputer & "') ...", False)
            Else
                status_show("Drucker einlesen ...", False)
            End If

            ' Both tables are emptied before any source is contacted, so a read that fails midway
            ' leaves only the rows gathered up to that point.
            dt_PrinterPort.Clear()
            dt_PrinterPort_Ports.Clear()

            'Printers ----------------------------------

            Dim vKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Print\Printers"
            Dim item As String

            Dim dr As System.Data.DataRow
            Dim drv As System.Data.DataRow

            Dim regkeys As RegistryKey
            Dim i As Integer
            Dim oReg As Object
            Dim aValues As Object
            Dim response As Object

            ' Each subkey name under Print\Printers is one printer queue name, and its Port and
            ' Printer Driver values supply the other two columns.
            If vComputer = "." Then

                'Local
                regkeys = Registry.LocalMachine.OpenSubKey(vKey)

                If Not regkeys Is Nothing Then

                    For Each item In regkeys.GetSubKeyNames()

                        ' Filtered names are blanked rather than skipped, and the item <> "" test
                        ' below then drops them. Three tests blank a name: four fixed names, names
                        ' starting with a fixed prefix, and names containing "umgeleitet". The
                        ' remote loop repeats the same three tests so both sources yield the same
                        ' set.
                        If item = "Adobe PDF" OrElse
                            item = "Microsoft XPS Document Writer" OrElse
                            item = "Fax" OrElse
                            item = "ZDesigner GX430t" Then
                            item = ""
                        End If

                        Dim vPrefix As String
                        vPrefix = "An OneNote "
                        ' Left returns the whole string when it is shorter than the prefix, so a
                        ' short name never equals the prefix and is kept.
                        If Left(item, Len(vPrefix)) = vPrefix Then
                            item = ""
                        End If

                        If InStr(item, "umgeleitet") > 0 Then item = ""


                        If item <> "" Then


                            dr = dt_PrinterPort.NewRow
                            dr("Printername") = item
                            ' Registry.GetValue takes the hive-qualified path and returns the ""
                            ' default when the value is missing under an existing key.
                            dr("Port") = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & vKey & "\" & item, "Port", "")
                            dr("Drivername") = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & vKey & "\" & item, "Printer Driver", "")
                            dt_PrinterPort.Rows.Add(dr)
                        End If
                    Next
                    regkeys.Close()
                End If

            End If

            If vComputer <> "." Then

                'Remote

                'WMI
                Try
                    ' StdRegProv in root\default exposes the target's registry through EnumKey,
                    ' GetStringValue and SetStringValue, which return data in out-parameters. Late
                    ' binding through Object lets these calls compile without a type library.
                    oReg = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & vComputer & "\root\default:StdRegProv")
                Catch ex As Exception
                    status_fehler_show("Auf den Computer '" & vComputer & "' kann nicht zugegriffen werden (WMI).", True)
                    Exit Function
                End Try

                Try
                    ' RegistryHive.LocalMachine (-2147483646) is StdRegProv's HKEY_LOCAL_MACHINE, the same hive
                    ' the local branch opens. If the key cannot be enumerated, the loop fails and
                    ' the empty catch leaves the printer list empty or partial.
                    oReg.EnumKey(RegistryHive.LocalMachine, vKey, response)

                    ' EnumKey fills response with an array of subkey names. The loop variable item
                    ' is then overwritten by the same filter as the local branch.
                    For Each item In response

                        If item = "Adobe PDF" OrElse
                            item = "Microsoft XPS Document Writer" OrElse
                            item = "Fax" OrElse
                            item = "ZDesigner GX430t" Then
                            item = ""
                        End If

                        Dim vPrefix As String
                        vPrefix = "An OneNote "
                        If Left(item, Len(vPrefix)) = vPrefix Then
                            item = ""
                        End If

                        If InStr(item, "umgeleitet") > 0 Then item = ""

                        If item <> "" Then


                            dr = dt_PrinterPort.NewRow
                            dr("Printername") = item
                            ' aValues is a shared out-parameter that first receives Port and then
                            ' the driver name, so each value is copied into the row before the
                            ' next call reuses it.
                            oReg.GetStringValue(RegistryHive.LocalMachine, vKey & "\" & item, "Port", aValues)
                            dr("Port") = aValues
                            oReg.GetStringValue(RegistryHive.LocalMachine, vKey & "\" & item, "Printer Driver", aValues)
                            dr("Drivername") = aValues
                            dt_PrinterPort.Rows.Add(dr)
                        End If

                    Next
                Catch ex As Exception

                End Try

            End If

            'Port
            vKey = "SYSTEM\CurrentControlSet\Control\Print\Monitors\Standard TCP/IP Port\Ports"
            ' vKey now points at the Standard TCP/IP monitor's Ports key. Each subkey is one port
            ' name, and its HostName value becomes the IP column.
            Dim itemP As String
            itemP = ""


            If vComputer = "." Then

                'Local
                regkeys = Registry.LocalMachine.OpenSubKey(vKey)

                If Not regkeys Is Nothing Then

                    For Each itemP In regkeys.GetSubKeyNames()

                        If itemP <> "" Then

                            drv = dt_PrinterPort_Ports.NewRow
                            drv("Port") = itemP
                            ' Whatever HostName holds goes into IP unchecked, so for a port set up
                            ' with a host name this column holds that name rather than a numeric
                            ' address.
                            drv("IP") = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & vKey & "\" & itemP, "HostName", "")
                            dt_PrinterPort_Ports.Rows.Add(drv)

                        End If
                    Next
                    regkeys.Close()

                End If


            End If

            If vComputer <> "." Then

                'Remote

                'WMI
                Try
                    ' A second StdRegProv connection is opened for the port read. Failing here
                    ' also skips the IP join and the combo rebuild below.
                    oReg = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & vComputer & "\root\default:StdRegProv")
                Catch ex As Exception
                    status_fehler_show("Auf den Computer '" & vComputer & "' kann nicht zugegriffen werden (WMI).", True)
                    Exit Function
                End Try

                Try
                    oReg.EnumKey(RegistryHive.LocalMachine, vKey, response)

                    For Each item In response
                        ' The array element is copied into the String itemP so the same empty-name
                        ' test as the local branch applies.
                        itemP = item

                        If Not itemP = "" Then

                            drv = dt_PrinterPort_Ports.NewRow
                            drv("Port") = itemP
                            oReg.GetStringValue(RegistryHive.LocalMachine, vKey & "\" & itemP, "HostName", aValues)
                            drv("IP") = aValues
                            dt_PrinterPort_Ports.Rows.Add(drv)

                        End If

                    Next
                Catch ex As Exception

                End Try

            End If


            For i = 0 To dt_PrinterPort.Rows.Count - 1

                If Not IsDBNull(dt_PrinterPort.Rows(i).Item("Port")) Then

                    Dim dataview As DataView
                    dataview = New DataView
                    dataview.Table = dt_PrinterPort_Ports

                    ' Port names come from registry subkey names, so at most one row can match and
                    ' only the first is used.
                    dataview.RowFilter = "Port='" & dt_PrinterPort.Rows(i).Item("Port") & "'"

                    If dataview.Count > 0 Then

                        If Not IsDBNull(dataview.Item(0)("IP")) Then

                            dt_PrinterPort.Rows(i).Item("IP") = dataview.Item(0)("IP")

                        End If

                    End If

                End If

            Next


            '----------------------------------

            read_printers = True

        Catch ex As Exception

        End Try

        'Combo

        Dim dr_c As System.Data.DataRow

        'Combo Dt_combo_Printer 
        dt_combo_Printer.Clear()
        ' dt_combo_Printer keeps only printers with a resolved IP. Printer_cbo and the rename and
        ' port-change combos therefore never offer printers on other ports.
        For i As Integer = 0 To dt_PrinterPort.Rows.Count - 1
            If Not IsDBNull(dt_PrinterPort.Rows(i).Item("IP")) Then
                dr_c = dt_combo_Printer.NewRow
                dr_c("Printername") = dt_PrinterPort.Rows(i).Item("Printername")
                dr_c("bez") = dt_PrinterPort.Rows(i).Item("Printername") & " (IP " & dt_PrinterPort.Rows(i).Item("IP") & ")"
                dt_combo_Printer.Rows.Add(dr_c)
            End If

        Next
        ' Binding a DataSource selects the first row by default. Setting SelectedIndex to -1
        ' afterwards leaves the combo empty until the user picks or types a name.
        With f.Printer_cbo
            .DataSource = dt_combo_Printer
            .ValueMember = "Printername"
            .DisplayMember = "bez"

            .SelectedIndex = -1
            .DropDownStyle = ComboBoxStyle.DropDown
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
        End With


        ' Each further combo gets its own Copy of the table. Combos sharing one DataSource share
        ' one CurrencyManager through the form's BindingContext, so a selection in one would move
        ' the others.
        Dim dt_printer_rename_cbo As DataTable = dt_combo_Printer.Copy
        With f.printers_rename_cbo
            .DataSource = dt_printer_rename_cbo
            .ValueMember = "Printername"
            .DisplayMember = "bez"

            .SelectedIndex = -1
            .DropDownStyle = ComboBoxStyle.DropDown
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
        End With


        Dim dt_printer_port_change_cbo As DataTable = dt_combo_Printer.Copy
        With f.printer_port_change_cbo
            .DataSource = dt_printer_port_change_cbo
            .ValueMember = "Printername"
            .DisplayMember = "bez"

            .SelectedIndex = -1
            .DropDownStyle = ComboBoxStyle.DropDown
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
        End With

        'Combo Dt_combo_Printers_all 
        dt_combo_Printers_all.Clear()
        ' Lists every printer, with or without an address. bez shows "(IP: x)" when the join found
        ' one and otherwise the raw port in parentheses; for example "Office" on port "LPT1:"
        ' shows as "Office (LPT1:)".
        For i As Integer = 0 To dt_PrinterPort.Rows.Count - 1

            dr_c = dt_combo_Printers_all.NewRow
            dr_c("Printername") = dt_PrinterPort.Rows(i).Item("Printername")
            ' A DBNull Port concatenates as an empty string, giving "name ()" for such a row.
            If IsDBNull(dt_PrinterPort.Rows(i).Item("IP")) Then
                dr_c("bez") = dt_PrinterPort.Rows(i).Item("Printername") & " (" & dt_PrinterPort.Rows(i).Item("Port") & ")"
            Else
                dr_c("bez") = dt_PrinterPort.Rows(i).Item("Printername") & " (IP: " & dt_PrinterPort.Rows(i).Item("IP") & ")"
            End If
            dt_combo_Printers_all.Rows.Add(dr_c)
        Next
        With f.Printers_cbo
            .DataSource = dt_combo_Printers_all
            .ValueMember = "Printername"
            .DisplayMember = "bez"

            .SelectedIndex = -1
            .DropDownStyle = ComboBoxStyle.DropDown
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
        End With


        'Combo dt_combo_Port 
        dt_combo_Port.Clear()
        ' One entry per TCP/IP port, shown as "port (IP: host)". The table is bound by value Port
        ' to Port_delete_cbo and, as copies, to two more combos.
        For i As Integer = 0 To dt_PrinterPort_Ports.Rows.Count - 1
            dr_c = dt_combo_Port.NewRow
            dr_c("Port") = dt_PrinterPort_Ports.Rows(i).Item("Port")
            dr_c("bez") = dt_PrinterPort_Ports.Rows(i).Item("Port") & " (IP: " & dt_PrinterPort_Ports.Rows(i).Item("IP") & ")"
            dt_combo_Port.Rows.Add(dr_c)
        Next
        With f.Port_delete_cbo
            .DataSource = dt_combo_Port
            .ValueMember = "Port"
            .DisplayMember = "bez"

            .SelectedIndex = -1
            .DropDownStyle = ComboBoxStyle.DropDown
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
        End With


        Dim dt_port_new_cbo As DataTable = dt_combo_Port.Copy
        With f.Printer_Port_new_cbo
            .DataSource = dt_port_new_cbo
            .ValueMember = "Port"
            .DisplayMember = "bez"

            .SelectedIndex = -1
            .DropDownStyle = ComboBoxStyle.DropDown
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
        End With

        Dim dt_port_cbo As DataTable = dt_combo_Port.Copy
        With f.Port_cbo
            .DataSource = dt_port_cbo
            .ValueMember = "Port"
            .DisplayMember = "bez"

            .SelectedIndex = -1
            .DropDownStyle = ComboBoxStyle.DropDown
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            .AutoCompleteSource = AutoCompleteSource.ListItems
        End With


        'Combo dt_combo_Driver 
        dt_combo_Driver.Clear()
        ' Builds a distinct driver list: a driver name is added only when a filter on
        ' dt_combo_Driver finds it missing. Ten printers on two drivers therefore yield two rows.
        ' This method binds no control to the table.
        For i As Integer = 0 To dt_PrinterPort.Rows.Count - 1

            Dim dataview As DataView
            dataview = New DataView
            dataview.Table = dt_combo_Driver
            dataview.RowFilter = "Drivername = '" & dt_PrinterPort.Rows(i).Item("Drivername") & "'"
            If dataview.Count = 0 Then

                dr_c = dt_combo_Driver.NewRow
                dr_c("Drivername") = dt_PrinterPort.Rows(i).Item("Drivername")
                dr_c("bez") = dt_PrinterPort.Rows(i).Item("Drivername")
                dt_combo_Driver.Rows.Add(dr_c)

            End If
        Next

        'Grid
        f.DataGridView1.DataSource = dt_PrinterPort
        ' GridView_Style runs after the DataSource is set because it looks up, by name, the
        ' columns that binding creates.
        GridView_Style()
        ' Both labels are blanked at the end, so any error text shown during the read is cleared
        ' here. Only the WMI-connect exits return earlier and leave their message standing.
        status_show("", True)
        status_fehler_show("", False)

    End Function

    ''' <summary>
    ''' Fills the old-port field for the printer chosen in printer_port_change_cbo and preselects
    ''' that same port in the new-port combo. The printer is looked up in dt_PrinterPort.
    ''' </summary>
    Public Sub printer_port_change_view()
        Try

            status_show("", True)
            status_fehler_show("", True)

            Dim xprinter As String
            xprinter = f.printer_port_change_cbo.SelectedValue

            Dim dataview As DataView
            dataview = New DataView
            dataview.Table = dt_PrinterPort
            ' Apostrophes are doubled so a name such as "Lab's printer" stays one string literal
            ' in the filter expression.
            dataview.RowFilter = "Printername ='" & Replace(xprinter, "'", "''") & "'"

            ' Only a single exact match updates the fields; with no match they keep their previous
            ' values. Any exception, such as a DBNull Port that cannot become Text, blanks both
            ' fields instead.
            If dataview.Count = 1 Then
                f.Printer_port_old.Text = dataview.Item(0)("Port")
                ' Setting SelectedValue on the Port-bound combo selects the row with the current
                ' port, so the user starts from the existing assignment.
                f.Printer_Port_new_cbo.SelectedValue = dataview.Item(0)("Port")
                f.Printer_Port_new_cbo.Focus()
            End If
        Catch ex As Exception
            f.Printer_port_old.Text = ""
            f.Printer_Port_new_cbo.SelectedIndex = -1
        End Try


    End Sub

    ''' <summary>
    ''' Prefills the rename box with the selected printer's name, so only the change has to be
    ''' typed. Any failure clears both the box and the selection.
    ''' </summary>
    Public Sub printer_rename_view()
        Try

            status_show("", True)
            status_fehler_show("", True)

            Dim xprinter As String
            xprinter = f.printers_rename_cbo.SelectedValue

            f.printer_rename_tb.Text = xprinter

        Catch ex As Exception
            f.printer_rename_tb.Text = ""
            f.printers_rename_cbo.SelectedIndex = -1
        End Try
    End Sub

    ''' <summary>
    ''' Applies fixed styling and German headers to DataGridView1. Columns are looked up by the
    ''' names ID, Printername, Port, IP and Drivername in that order. A missing name returns
    ''' Nothing, the next member access throws, and the empty Catch swallows it, so every column
    ''' after it keeps its default style.
    ''' </summary>
    Public Sub GridView_Style()

        Try

            With f.DataGridView1

                'Style
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .ReadOnly = True 'Editierbarkeit global abschalten (genauere Einstellung über Columns)

                .AllowDrop = False
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .RowHeadersVisible = False 'entfernt linken Balken der Datagridview'
                .ColumnHeadersVisible = True
                .AllowUserToResizeRows = False
                .BorderStyle = BorderStyle.None
                .GridColor = Color.LightSteelBlue
                .BackgroundColor = Color.White

                'Zelleninhalt (Schriftart, Schriftgröße)
                .DefaultCellStyle.Font = New Font("Verdana", 10, FontStyle.Regular, GraphicsUnit.Pixel)
                'Spaltennamen (Schriftart, Schriftgröße)
                .ColumnHeadersDefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Pixel)

                ' ID is hidden, so its width and header text have no visible effect while it stays
                ' hidden.
                Dim dataGridViewColumn0 = f.DataGridView1.Columns("ID")
                dataGridViewColumn0.Visible = False
                dataGridViewColumn0.Width = 320
                dataGridViewColumn0.ReadOnly = True
                dataGridViewColumn0.ToolTipText = "Anzahl"
                dataGridViewColumn0.HeaderText = "Anzahl"

                Dim dataGridViewColumnD = f.DataGridView1.Columns("Printername")
                dataGridViewColumnD.Width = 230
                dataGridViewColumnD.ReadOnly = True
                dataGridViewColumnD.ToolTipText = "Drucker"
                dataGridViewColumnD.HeaderText = "Drucker"

                Dim dataGridViewColumnP = f.DataGridView1.Columns("Port")
                dataGridViewColumnP.Width = 100
                dataGridViewColumnP.ReadOnly = True
                dataGridViewColumnP.ToolTipText = "Portname"
                dataGridViewColumnP.HeaderText = "Portname"

                Dim dataGridViewColumnI = f.DataGridView1.Columns("IP")
                dataGridViewColumnI.Width = 80
                dataGridViewColumnI.ReadOnly = True
                dataGridViewColumnI.ToolTipText = "IP (Port)"
                dataGridViewColumnI.HeaderText = "IP (Port)"

                Dim dataGridViewColumnT = f.DataGridView1.Columns("Drivername")
                dataGridViewColumnT.Width = 240
                dataGridViewColumnT.ReadOnly = True
                dataGridViewColumnT.ToolTipText = "Treiber"
                dataGridViewColumnT.HeaderText = "Treiber"



            End With

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The INF path field and its button are enabled only while driver_install is checked. Install
    ''' adds a driver only in that same case.
    ''' </summary>
    Public Sub driver_install_view()
        Try

            If f.driver_install.Checked Then
                f.Driver_inf_btn.Enabled = True
                f.Driver_inf.Enabled = True
            Else
                f.Driver_inf_btn.Enabled = False
                f.Driver_inf.Enabled = False
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows the selected port's current address from dt_PrinterPort_Ports in both the old and new
    ''' fields. set_IP later compares the new value against the registry, not against these fields.
    ''' </summary>
    Public Sub Port_IP_change_view()

        status_show("", True)
        status_fehler_show("", True)

        Try
            Dim xport As String
            xport = f.Port_cbo.SelectedValue

            Dim dataview As DataView
            dataview = New DataView
            dataview.Table = dt_PrinterPort_Ports
            dataview.RowFilter = "Port ='" & xport & "'"

            If dataview.Count = 1 Then
                ' A DBNull IP cannot be assigned to Text; the resulting exception sends control to
                ' the Catch, which blanks both fields.
                f.Port_IP_old.Text = dataview.Item(0)("IP")
                f.Port_IP_new.Text = dataview.Item(0)("IP")
                f.Port_IP_new.Focus()

            End If

        Catch ex As Exception
            f.Port_IP_old.Text = ""
            f.Port_IP_new.Text = ""

        End Try

    End Sub

    ''' <summary>
    ''' Copies a port chosen on a different form into Portname and PortIP, the fields ini_write
    ''' saves and that feed the port values.
    ''' </summary>
    Public Sub port_cbo_view()

        status_show("", True)
        status_fehler_show("", True)

        Try
            Dim xport As String
            ' The selection is read from f_port_choose's Port_cbo, not from the Port_cbo on f.
            xport = f_port_choose.Port_cbo.SelectedValue

            Dim dataview As DataView
            dataview = New DataView
            dataview.Table = dt_PrinterPort_Ports
            dataview.RowFilter = "Port ='" & xport & "'"

            If dataview.Count = 1 Then
                f.PortIP.Text = dataview.Item(0)("IP")
                f.Portname.Text = dataview.Item(0)("Port")
                f.PortIP.Focus()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Takes a driver name from f_driver_choose and turns driver installation off. Install then
    ''' uses the name without adding a driver, and driver_install_view disables the INF controls to
    ''' match.
    ''' </summary>
    Public Sub driver_cbo_view()

        status_show("", True)
        status_fehler_show("", True)

        Try
            Dim xdriver As String
            xdriver = f_driver_choose.Driver_cbo.SelectedValue

            f.Driver_name.Text = xdriver
            f.driver_install.Checked = False

            driver_install_view()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Stops the local Spooler service if it is running, waits vService_Spooler_Restart_Timeout
    ''' seconds, then starts it if it reports Stopped. It always targets the local machine
    ''' (winmgmts:\\.) regardless of vComputer. When a query does not find exactly one service, that
    ''' block is skipped and the method still returns True.
    ''' </summary>
    Public Function Service_Spooler_Restart() As Boolean
        Service_Spooler_Restart = False

        status_show("Service 'Spooler' neustarten ...", False)

        Try

            Dim oWMI As Object, qlServices As Object, oService As Object

            Dim vreturn As Integer

            oWMI = GetObject("winmgmts:\\.")
            Try
                ' Impersonation level 3 is impersonate. Setting it and requesting the privilege
                ' sit in their own Try, so a failure there does not stop the restart.
                oWMI.Security_.impersonationlevel = 3
                oWMI.Security_.Privileges.AddAsString("SeLoadDriverPrivilege")
            Catch ex As Exception

            End Try

            qlServices = oWMI.ExecQuery("Select * from Win32_Service Where Name = 'Spooler'")
            If qlServices.count = 1 Then
                For Each oService In qlServices
                    If oService.State = "Running" Then
                        ' The stop return code only lands in vreturn; the state read by the second
                        ' query decides whether the stop is treated as successful.
                        vreturn = oService.stopservice
                    End If
                Next
            End If

            ' This is a fixed wait, not a poll, and it blocks the UI thread. A value of 5 sleeps
            ' 5000 ms. A service still stopping after that shows a state other than Stopped and is
            ' reported as not stopped.
            Threading.Thread.Sleep(vService_Spooler_Restart_Timeout * 1000)

            qlServices = oWMI.ExecQuery("Select * from Win32_Service Where Name = 'Spooler'")
            If qlServices.count = 1 Then
                For Each oService In qlServices
                    ' A service that was already stopped before the call is simply started here.
                    ' Any other state ends the method with False and the "could not be stopped"
                    ' message.
                    If oService.State = "Stopped" Then
                        vreturn = oService.Startservice
                        If Not vreturn = 0 Then
                            status_fehler_show("Service 'Spooler' konnte nicht wieder gestartet werden.", True)
                            GoTo l_exit
                        End If
                    Else
                        status_fehler_show("Service 'Spooler' konnte nicht gestoppt werden.", True)
                        GoTo l_exit
                    End If
                Next
            End If

            Service_Spooler_Restart = True

        Catch ex As Exception
            Service_Spooler_Restart = False
            status_fehler_show("Restart Service 'Spooler': " & Err.Description, True)

        End Try

l_exit:

    End Function

    ''' <summary>
    ''' Asks first, with No as the default button, then writes six keys from the form's fields into
    ''' vini_datei through Class_h.ini_schreiben. No path assigns the return value, so the Function
    ''' yields its Boolean default False.
    ''' </summary>
    Public Function ini_write() As Boolean
        Dim ini_write_answer As Integer
        Dim ini_write_update As Boolean = False

        ' The question wording and ini_write_update depend on whether the file already exists.
        ' ini_write_update only picks between the two final status texts.
        If class_h_file.exists(vini_datei) Then
            ini_write_answer = MsgBox("Soll die INI-Datei wirklich neu erstellt werden?", vbYesNo + vbQuestion + vbDefaultButton2, vcaption)
            ini_write_update = True
        Else
            ini_write_answer = MsgBox("Soll die INI-Datei erstellt werden?", vbYesNo + vbQuestion + vbDefaultButton2, vcaption)
        End If

        If Not ini_write_answer = vbNo Then

            status_show("INI-Datei neu erstellen ...", False)
            status_fehler_show("Einstellungen prüfen ...", True)

            ' Every key is written even when its field is empty, so a blank field replaces
            ' whatever value the file held before.
            If Len(f.Printer_name.Text) > 0 Then
                Class_h.ini_schreiben(vini_datei, "PrinterName", f.Printer_name.Text)
            Else
                Class_h.ini_schreiben(vini_datei, "PrinterName", "")
            End If

            If Len(f.Printer_location.Text) > 0 Then
                Class_h.ini_schreiben(vini_datei, "PrinterLocation", f.Printer_location.Text)
            Else
                Class_h.ini_schreiben(vini_datei, "PrinterLocation", "")
            End If

            If Len(f.Portname.Text) > 0 Then
                Class_h.ini_schreiben(vini_datei, "PortName", f.Portname.Text)
            Else
                Class_h.ini_schreiben(vini_datei, "PortName", "")
            End If

            If Len(f.PortIP.Text) > 0 Then
                Class_h.ini_schreiben(vini_datei, "PortIP", f.PortIP.Text)
            Else
                Class_h.ini_schreiben(vini_datei, "PortIP", "")
            End If

            If Len(f.Driver_name.Text) > 0 Then
                Class_h.ini_schreiben(vini_datei, "Drivername", f.Driver_name.Text)
            Else
                Class_h.ini_schreiben(vini_datei, "Drivername", "")
            End If

            If Len(f.Driver_inf.Text) > 0 Then
                Class_h.ini_schreiben(vini_datei, "INF", f.Driver_inf.Text)
            Else
                Class_h.ini_schreiben(vini_datei, "INF", "")
            End If

            If ini_write_update Then
                status_show("INI-Datei wurde neu erstellt.", False)
            Else
                status_show("INI-Datei wurde erstellt.", False)
            End If

            status_fehler_show("", True)
            ' Clears the error label and starts the status-hide timer with 2 seconds, which
            ' status_ausblenden sets as a 2000 ms interval.
            status_ausblenden(2)

        End If

    End Function

    ''' <summary>
    ''' Sets the main label's text in red or navy, then calls Application.DoEvents so the text
    ''' paints during the long synchronous registry and WMI calls that follow. DoEvents also lets
    ''' queued UI events run in the middle of those methods.
    ''' </summary>
    Public Sub status_show(xtext As String, xerror As Boolean)
        If xerror = True Then
            f.Status.ForeColor = Color.Red
        Else
            f.Status.ForeColor = Color.Navy
        End If

        f.Status.Text = xtext
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Converts seconds to the timer's milliseconds, so 2 becomes 2000.
    ''' </summary>
    Public Sub status_ausblenden(xsekunden As Integer)
        f.Timer_status_ausblenden.Interval = xsekunden * 1000
        f.Timer_status_ausblenden.Enabled = True
    End Sub

    ''' <summary>
    ''' Same as status_show but for the error label. Most methods call it at start with empty text
    ''' and True, which leaves the label red for later messages.
    ''' </summary>
    Public Sub status_fehler_show(xtext As String, xerror As Boolean)
        If xerror = True Then
            f.Status_Fehler.ForeColor = Color.Red
        Else
            f.Status_Fehler.ForeColor = Color.Navy
        End If

        f.Status_Fehler.Text = xtext
        Application.DoEvents()
    End Sub

    Public Function is_ip(xip As String) As Boolean
        is_ip = False
        Try
            ' The dot-count gate comes before Split, so only inputs for which Class_h.instr_count
            ' reports 3 for "." reach the part checks.
            If Not Class_h.instr_count(xip, ".") = 3 Then GoTo l_exit

            Dim arr_ip() As String
            arr_ip = Split(xip, ".")
            Dim ai As Integer

            For ai = 0 To UBound(arr_ip)
                If Not IsNumeric(arr_ip(ai)) Then GoTo l_exit
                If CInt(arr_ip(ai)) < 0 Or CInt(arr_ip(ai)) > 255 Then GoTo l_exit
            Next

            is_ip = True

        Catch ex As Exception

        End Try
l_exit:
    End Function

    ''' <summary>
    ''' Changes a TCP/IP port's Hostname value through StdRegProv on vComputer. It checks the port
    ''' exists, reads the old value, writes the new one and reads it back. Each failure shows a
    ''' message and jumps to l_exit with False. Declared without As, it returns an Object holding a
    ''' Boolean.
    ''' </summary>
    Public Function set_IP(xport As String, xip_new As String)
        set_IP = False

        Dim errmsg As String = ""

        status_show("IP ändern ...", False)

        Try

            Dim oReg As Object, response As Object

            'WMI
            Try
                ' When vComputer is ".", the moniker addresses the local machine, so one code path
                ' serves both cases.
                oReg = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & vComputer & "\root\default:StdRegProv")
            Catch ex As Exception
                status_fehler_show("Auf den Computer '" & vComputer & "' kann nicht zugegriffen werden (WMI).", True)
                Exit Function
            End Try

            Dim dataview As DataView
            dataview = New DataView
            dataview.Table = dt_PrinterPort_Ports
            dataview.RowFilter = "Port='" & xport & "'"
            ' The existence check uses the last read_printers result, so a port created since then
            ' is rejected until the tables are read again.
            If dataview.Count = 0 Then
                errmsg = "Das Port '" & xport & "' ist nicht vorhanden."
                status_fehler_show(errmsg, True)
                GoTo l_exit
            End If


            Dim vKey As String = "SYSTEM\CurrentControlSet\Control\Print\Monitors\Standard TCP/IP Port\Ports"

            Dim aValueOld As String
            aValueOld = ""

            'Bisherige IP
            Try
                ' The value name is "Hostname" here and "HostName" in read_printers. Registry
                ' value names are case-insensitive, so both address the same value.
                oReg.GetStringValue(RegistryHive.LocalMachine, vKey & "\" & xport, "Hostname", response)
                aValueOld = response
                ' If GetStringValue leaves response as Nothing, aValueOld compares equal to "" in
                ' VB and the method stops. An unchanged address is also rejected, so no write
                ' happens.
                If aValueOld = "" Then
                    errmsg = "Die bisherige IP-Adresse beim Port '" & xport & "' konnte nicht ermittelt werden."
                    status_fehler_show(errmsg, True)
                    GoTo l_exit
                End If
                If aValueOld = xip_new Then
                    errmsg = "Das Port '" & xport & "' hat bereits die IP-Adresse '" & aValueOld & "' zugeordnet."
                    status_fehler_show(errmsg, True)
                    GoTo l_exit
                End If
            Catch ex As Exception
                errmsg = "Die bisherige IP-Adresse beim Port '" & xport & "' konnte nicht ermittelt werden (" & Err.Description & ")."
                status_fehler_show(errmsg, True)
                GoTo l_exit
            End Try

            'Setze IP
            Try
                ' SetStringValue's return code is not read. The read-back below is what detects a
                ' write that did not take effect.
                oReg.SetStringValue(RegistryHive.LocalMachine, vKey & "\" & xport, "Hostname", xip_new)
            Catch ex As Exception
                errmsg = "Die IP-Adresse beim Port '" & xport & "' konnte nicht gesetzt werden (Registry Write: " & Err.Description & ")."
                status_fehler_show(errmsg, True)
                GoTo l_exit
            End Try

            'Check
            Try
                Dim aValueCheck As String
                aValueCheck = ""
                oReg.GetStringValue(RegistryHive.LocalMachine, vKey & "\" & xport, "Hostname", response)
                aValueCheck = response
                ' On a mismatch the message adds an administrator hint when
                ' Class_h_environment.isAdmin() returns False, because writes under HKLM require
                ' elevation.
                If Not aValueCheck = xip_new Then
                    errmsg = "Die IP-Adresse beim Port '" & xport & "' konnte nicht gesetzt werden (Registry Verify: IP=" & aValueCheck & ")."
                    If Class_h_environment.isAdmin() = False Then
                        errmsg = errmsg & vbNewLine & "Administratorrechte (Benutzerkontensteuerung) notwendig."
                    End If
                    status_fehler_show(errmsg, True)
                    GoTo l_exit
                End If
            Catch ex As Exception
                errmsg = "Die IP-Adresse beim Port '" & xport & "' konnte nicht gesetzt werden (Registry Verify: " & Err.Description & ")."
                status_fehler_show(errmsg, True)
                GoTo l_exit
            End Try

            set_IP = True

        Catch ex As Exception
            status_fehler_show(Err.Description, True)

        End Try

l_exit:

    End Function

    ''' <summary>
    ''' Runs the same read, compare, write and verify sequence as set_IP, but on a printer's Port
    ''' value under Print\Printers. The new port must exist in dt_PrinterPort_Ports, so only
    ''' Standard TCP/IP ports from the last read can be assigned.
    ''' </summary>
    Public Function set_port(xprintername As String, xPort_new As String) As Boolean
        set_port = False

        Dim errmsg As String = ""

        status_show("Port ändern ...", False)

        Try

            Dim dataview As DataView
            dataview = New DataView
            dataview.Table = dt_PrinterPort_Ports
            dataview.RowFilter = "Port='" & xPort_new & "'"
            If dataview.Count = 0 Then
                errmsg = "Das Port '" & xPort_new & "' ist nicht vorhanden."
                status_fehler_show(errmsg, True)
                GoTo l_exit
            End If


            Dim vKey As String
            vKey = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Print\Printers"


            Dim oReg As Object, response As Object

            'WMI
            Try
                oReg = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & vComputer & "\root\default:StdRegProv")
            Catch ex As Exception
                status_fehler_show("Auf den Computer '" & vComputer & "' kann nicht zugegriffen werden (WMI).", True)
                Exit Function
            End Try

            Dim aValueOld As String
            aValueOld = ""

            'Bisheriges Port
            Try
                ' xprintername is used as the printer's subkey name, the same value read_printers
                ' stores in Printername.
                oReg.GetStringValue(RegistryHive.LocalMachine, vKey & "\" & xprintername, "Port", response)
                aValueOld = response
                If aValueOld = "" Then
                    errmsg = "Das bisherige Port des Druckers '" & xprintername & "' konnte nicht ermittelt werden."
                    status_fehler_show(errmsg, True)
                    GoTo l_exit
                End If
                If aValueOld = xPort_new Then
                    errmsg = "Dem Drucker '" & xprintername & "' ist bereits das Port '" & xPort_new & "' zugewiesen."
                    status_fehler_show(errmsg, True)
                    GoTo l_exit
                End If
            Catch ex As Exception
                errmsg = "Das bisherige Port des Druckers Port '" & xprintername & "' konnte nicht ermittelt werden (" & Err.Description & ")."
                status_fehler_show(errmsg, True)
                GoTo l_exit
            End Try

            'Setze Port
            Try
                ' Only the registry value changes here. dt_PrinterPort keeps the old port until
                ' read_printers runs again.
                oReg.SetStringValue(RegistryHive.LocalMachine, vKey & "\" & xprintername, "Port", xPort_new)
            Catch ex As Exception
                errmsg = "Das Port '" & xPort_new & "' konnte beim Drucker '" & xprintername & "' nicht gesetzt werden (Registry Write: " & Err.Description & ")."
                status_fehler_show(errmsg, True)
                GoTo l_exit
            End Try

            'Check
            Try
                Dim aValueCheck As String
                aValueCheck = ""
                oReg.GetStringValue(RegistryHive.LocalMachine, vKey & "\" & xprintername, "Port", response)
                aValueCheck = response
                If Not aValueCheck = xPort_new Then
                    errmsg = "Das Port '" & xPort_new & "' konnte beim Drucker '" & xprintername & "' nicht gesetzt werden (Registry Verify: Port=" & aValueCheck & ")."
                    If Class_h_environment.isAdmin() = False Then
                        errmsg = errmsg & vbNewLine & "Administratorrechte (Benutzerkontensteuerung) notwendig."
                    End If
                    status_fehler_show(errmsg, True)
                    GoTo l_exit
                End If
            Catch ex As Exception
                errmsg = "Das Port '" & xPort_new & "' konnte beim Drucker '" & xprintername & "' nicht gesetzt werden (Registry Verify: " & Err.Description & ")."
                status_fehler_show(errmsg, True)
                GoTo l_exit
            End Try

            set_port = True

        Catch ex As Exception
            status_fehler_show(Err.Description, True)

        End Try

l_exit:

    End Function

    ''' <summary>
    ''' Creates a standard TCP/IP port on vComputer as Install does: port number 9100, SNMP off.
    ''' </summary>
    Public Function port_add(xport As String, xip As String) As Boolean
        port_add = False

        status_show("Port hinzufügen ...", False)

        ' wmi_service shows its own error text on failure, so this exit returns False with that
        ' message left in place.
        Dim oWMIservice As Object = wmi_service()
        If oWMIservice Is Nothing Then Exit Function

        Try
            Dim objprinterport As Object
            ' SpawnInstance_ on the class object creates a new unsaved instance. Nothing exists on
            ' the target until Put_ writes it.
            objprinterport = oWMIservice.Get("Win32_TCPIPPrinterPort").SpawnInstance_()
            objprinterport.Name = xport
            objprinterport.HostAddress = xip
            objprinterport.PortNumber = 9100
            objprinterport.SNMPEnabled = False
            objprinterport.SNMPDevIndex = 1
            objprinterport.SNMPCommunity = "public"
            objprinterport.Protocol = 1
            ' Create-only, so an existing port of the same name is not overwritten.
            objprinterport.Put_(2)

            status_show("Das Port '" & xport & "' wurde hinzugefügt.", False)
            port_add = True

        Catch ex As Exception
            status_fehler_show("Das Port '" & xport & "' konnte nicht hinzugefügt werden (" & Err.Description & ").", True)
        End Try

    End Function

    Public Function port_delete(xport As String) As Boolean
        port_delete = False

        status_show("Port löschen ...", False)

        Dim oWMIservice As Object = wmi_service()
        If oWMIservice Is Nothing Then Exit Function

        Try
            ' The object path picks one instance by its Name key, and wql_escape keeps backslashes
            ' and quotes in the name from ending the quoted value. Delete_ raises an error when
            ' the object cannot be found or removed, and the Catch reports it.
            oWMIservice.Get("Win32_TCPIPPrinterPort.Name='" & wql_escape(xport) & "'").Delete_()

            status_show("Das Port '" & xport & "' wurde gelöscht.", False)
            port_delete = True

        Catch ex As Exception
            status_fehler_show("Das Port '" & xport & "' konnte nicht gelöscht werden (" & Err.Description & ").", True)
        End Try

    End Function

    ''' <summary>
    ''' Renames through Win32_Printer.RenamePrinter on vComputer. dt_PrinterPort is not updated, so
    ''' the combos show the old name until read_printers runs again.
    ''' </summary>
    Public Function printer_rename(xprintername As String, xprintername_new As String) As Boolean
        printer_rename = False

        status_show("Drucker umbenennen ...", False)

        Dim oWMIservice As Object = wmi_service()
        If oWMIservice Is Nothing Then Exit Function

        Try
            Dim lngReturn As Integer
            ' RenamePrinter returns 0 on success. Any other code is shown as a bare number and the
            ' method returns False.
            lngReturn = oWMIservice.Get("Win32_Printer.DeviceID='" & wql_escape(xprintername) & "'").RenamePrinter(xprintername_new)
            If Not lngReturn = 0 Then
                status_fehler_show("Der Drucker '" & xprintername & "' konnte nicht umbenannt werden (Result: " & lngReturn & ").", True)
                Exit Function
            End If

            status_show("Der Drucker '" & xprintername & "' heißt jetzt '" & xprintername_new & "'.", False)
            printer_rename = True

        Catch ex As Exception
            status_fehler_show("Der Drucker '" & xprintername & "' konnte nicht umbenannt werden (" & Err.Description & ").", True)
        End Try

    End Function

    Public Function printer_delete(xprintername As String) As Boolean
        printer_delete = False

        status_show("Drucker löschen ...", False)

        Dim oWMIservice As Object = wmi_service()
        If oWMIservice Is Nothing Then Exit Function

        Try
            ' Deletes the Win32_Printer instance whose DeviceID equals the given name. Any error
            ' from Get or Delete_ is reported through the Catch.
            oWMIservice.Get("Win32_Printer.DeviceID='" & wql_escape(xprintername) & "'").Delete_()

            status_show("Der Drucker '" & xprintername & "' wurde gelöscht.", False)
            printer_delete = True

        Catch ex As Exception
            status_fehler_show("Der Drucker '" & xprintername & "' konnte nicht gelöscht werden (" & Err.Description & ").", True)
        End Try

    End Function

    ''' <summary>
    ''' The WMI connection to vComputer for port_add, port_delete, printer_rename and printer_delete;
    ''' Nothing, with the message shown, when the computer cannot be reached.
    ''' </summary>
    Private Function wmi_service() As Object
        Try
            ' Plain moniker with the default impersonation settings, unlike the StdRegProv
            ' connections elsewhere, which request impersonate explicitly.
            Return GetObject("winmgmts:\\" & vComputer)
        Catch ex As Exception
            status_fehler_show("Auf den Computer '" & vComputer & "' kann nicht zugegriffen werden (WMI).", True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Backslashes are escaped first, then quotes, for a value inside '...' in WQL or an object
    ''' path. Doing quotes first would turn ' into \' and then into \\', which ends the string
    ''' early. Example: a\b's becomes a\\b\'s.
    ''' </summary>
    Private Function wql_escape(xtext As String) As String
        Return Replace(Replace(xtext, "\", "\\"), "'", "\'")
    End Function

    ''' <summary>
    ''' Installs vPrinter_name on vComputer in three stages. It creates the TCP/IP port if
    ''' dt_PrinterPort_Ports lacks vPortName, optionally adds the driver from vDriver_inf, then
    ''' replaces any printer of that name and sets its location and default flag. Inputs come from
    ''' module variables plus two check boxes on the form. A failed stage jumps to l_exit with
    ''' False; location and default-printer failures are only reported.
    ''' </summary>
    Public Function Install()
        Install = False

        status_show("", False)
        status_fehler_show("", True)

        Dim errmsg As String

        Dim dataview As DataView
        dataview = New DataView
        dataview.Table = dt_PrinterPort_Ports
        ' Whether the port exists is judged from the last read_printers tables, not from the
        ' target itself.
        dataview.RowFilter = "Port ='" & vPortName & "'"

        Dim oWMIservice As Object
        Dim restempl As Object, objprml As Object
        Dim lngReturn As Integer

        Try
            oWMIservice = GetObject("winmgmts:\\" & vComputer)
        Catch ex As Exception
            If Not vComputer = "." Then
                ' This connect failure goes to the main status line in red, not to the error
                ' label.
                status_show("Auf den Computer '" & vComputer & "' kann nicht zugegriffen werden (WMI).", True)
            Else
                status_show("Auf den Computer kann nicht zugegriffen werden (WMI).", True)
            End If
            Exit Function
        End Try

        Try

            'Port **************************************************************************
            If dataview.Count = 0 Then 'Port existiert nicht

                status_show("Port erstellen ...", False)

                Try

                    Dim objprinterport As Object
                    objprinterport = oWMIservice.Get("Win32_TCPIPPrinterPort").SpawnInstance_()
                    objprinterport.Name = vPortName
                    objprinterport.HostAddress = vPortIP
                    objprinterport.PortNumber = 9100
                    objprinterport.SNMPEnabled = False
                    objprinterport.SNMPDevIndex = 1
                    objprinterport.SNMPCommunity = "public"
                    objprinterport.Protocol = 1
                    ' Put_(0) is create-or-update, unlike port_add's create-only flag. A port that
                    ' exists on the target but is missing from the table is therefore updated to
                    ' vPortIP instead of failing.
                    objprinterport.Put_(0)

                Catch ex As Exception
                    status_fehler_show(Err.Description, True)
                    GoTo l_exit
                End Try

            End If


            'Drive *************************************************************************
            If f.driver_install.Checked Then

                status_show("Treiber installieren ...", False)

                'https://docs.microsoft.com/en-us/windows/win32/printdocs/addprinterdriver

                Dim myCopyDirDest As String
                myCopyDirDest = ""

                Try

                    ' Locally the driver files stay where they are: DriverPath is the INF's own
                    ' directory, passed together with the INF path.
                    If vComputer = "." Then

                        'lokal -------------------------------------------------

                        objprml = oWMIservice.Get("Win32_PrinterDriver")
                        objprml.Name = vDriver_name
                        objprml.DriverPath = class_h_file.directory_get(vDriver_inf)
                        objprml.Infname = vDriver_inf
                        ' AddPrinterDriver is a static method of Win32_PrinterDriver. It is called
                        ' on the class object, with that same object passed as the argument
                        ' carrying Name, DriverPath and Infname.
                        lngReturn = objprml.AddPrinterDriver(objprml) ' Add driver to OS

                    Else

                        'remote -------------------------------------------------

                        'Driver Copy------------------------------------------------------------

                        Dim myCopyDirSource As String
                        Dim myGuid As Guid

                        Dim myGuidString As String
                        myCopyDirSource = class_h_file.directory_get(vDriver_inf)
                        ' Remote driver files go into a new GUID-named folder on the target's c$
                        ' administrative share, so separate installs never share a folder and the
                        ' folder can be removed afterwards. The target then sees that folder as
                        ' c:\<guid>\.
                        myGuid = Guid.NewGuid()
                        myGuidString = myGuid.ToString()
                        myCopyDirDest = "\\" & vComputer & "\c$\" & myGuidString & "\"

                        status_show("Treiber installieren (Dateien kopieren)...", False)
                        Try
                            ' CopyDirectory copies the INF's whole directory with overwrite on. If
                            ' the copy fails, the partial folder is deleted before exiting.
                            My.Computer.FileSystem.CopyDirectory(myCopyDirSource, myCopyDirDest, True)
                        Catch ex As Exception
                            status_fehler_show(Err.Description, True)
                            If Not myCopyDirDest = "" Then
                                class_h_directory.delete(myCopyDirDest, True)
                            End If
                            GoTo l_exit
                        End Try
                        status_show("Treiber installieren ...", False)


                        'WMI for security setting to SeLoadDriverPrivilege ----------

                        Dim wmiservice As Object
                        ' A separate cimv2 connection requests SeLoadDriverPrivilege, which adding
                        ' a driver needs, and sets impersonation level 3 (impersonate).
                        wmiservice = GetObject("winmgmts:{impersonationLevel=impersonate}!//" & vComputer & "\root\cimv2")
                        'Set the user privileges to SeLoadDriverPrivilege
                        wmiservice.Security_.Privileges.AddAsString("SeLoadDriverPrivilege", True)
                        'or look at Registry HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Group Policy\State
                        wmiservice.Security_.impersonationlevel = 3
                        objprml = wmiservice.Get("Win32_PrinterDriver")

                        'Remote
                        With objprml
                            .Name = vDriver_name
                            .Infname = "c:\" & myGuidString & "\" & class_h_file.filename_get(vDriver_inf)

                            ' Platform and version are fixed in the remote branch, while the local
                            ' branch leaves both unset.
                            .SupportedPlatform = "Windows NT x86"
                            .Version = "3"

                        End With

                        lngReturn = objprml.AddPrinterDriver(objprml) ' Add driver to OS


                    End If


                Catch ex As Exception
                    status_fehler_show(Err.Description, True)
                    If Not myCopyDirDest = "" Then
                        class_h_directory.delete(myCopyDirDest, True)
                    End If
                    GoTo l_exit
                End Try


                ' Result 0 jumps to l_ok. Every other code builds a message, removes the copied
                ' folder and ends the method with False. Both paths delete the temporary folder
                ' because it is only needed during AddPrinterDriver.
                Select Case lngReturn
                    Case 0
                        GoTo l_ok
                    Case 5
                        errmsg = "Result: " & lngReturn & " (Access denied)."
                    Case 87
                        errmsg = "Result: " & lngReturn & " (Parameter is incorrect)." & vbNewLine & "Vermutlich ist  der Treibername nicht korrekt geschrieben."
                    Case 1797
                        errmsg = "Result: " & lngReturn & " (The printer driver is unknown)."
                    Case Else
                        errmsg = "Result: " & lngReturn
                End Select

                status_fehler_show(errmsg, True)

                If Not myCopyDirDest = "" Then
                    class_h_directory.delete(myCopyDirDest, True)
                End If

                GoTo l_exit

' The label sits inside the driver block, so success runs the cleanup and then continues to the
' printer stage.
l_ok:
                If Not myCopyDirDest = "" Then
                    class_h_directory.delete(myCopyDirDest, True)
                End If

            End If ' Drive


            'Printer ***********************************************************************

            Dim objnewprinter As Object

            status_show("Drucker löschen ...", False)
            ' Any existing printer with the target name is deleted first, so the create-only Put_
            ' below does not meet a duplicate. A failed delete is only reported; the Put_ then
            ' fails and the method ends with False.
            restempl = oWMIservice.ExecQuery("Select * from Win32_Printer where DeviceID = '" & wql_escape(vPrinter_name) & "'")
            If restempl.count = 1 Then
                For Each objprml In restempl
                    Try
                        'Printer löschen
                        objprml.Delete_()
                    Catch ex As Exception
                        status_fehler_show(Err.Description, True)
                    End Try
                Next
            End If

            'Printer hinzufügen
            status_show("Drucker hinzufügen ...", False)
            Try
                objnewprinter = oWMIservice.Get("Win32_Printer").SpawnInstance_()
                With objnewprinter
                    .DriverName = vDriver_name
                    .PortName = vPortName 'TCP port 
                    .DeviceID = vPrinter_name
                    ' Put_(2) is create-only, so this call never overwrites an existing printer.
                    .Put_(2)
                End With
            Catch ex As Exception
                status_fehler_show(Err.Description, True)
                GoTo l_exit
            End Try

            'Location
            If Not vPrinter_location = "" Then
                status_show("Standort hinzufügen ...", False)
                ' The saved printer is fetched by its key path and written with Put_(1),
                ' update-only, so only the location changes on the existing object.
                objnewprinter = oWMIservice.Get("Win32_Printer='" & wql_escape(vPrinter_name) & "'")
                Try
                    objnewprinter.Location = vPrinter_location
                    objnewprinter.Put_(1)
                Catch ex As Exception
                    status_fehler_show(Err.Description, True)
                End Try
            End If

            'Standard
            If f.Printer_default.Checked Then
                status_show("Standarddrucker ...", False)
                ' The printer is queried again after creation, and SetDefaultPrinter runs only
                ' when exactly one instance matches.
                restempl = oWMIservice.ExecQuery("Select * from Win32_Printer where DeviceID = '" & wql_escape(vPrinter_name) & "'")
                If restempl.count = 1 Then
                    For Each objprml In restempl

                        Try
                            objprml.SetDefaultPrinter()
                        Catch ex As Exception
                            status_fehler_show(Err.Description, True)
                        End Try

                    Next
                End If
            End If

            status_show("Drucker '" & vPrinter_name & "' wurde installiert.", False)

            Install = True

        Catch ex As Exception
            status_fehler_show(Err.Description, True)
        End Try

l_exit:

    End Function

    ''' <summary>
    ''' Creates a second queue, xprintername_copy, with the same driver and port as an existing
    ''' printer found in dt_PrinterPort. It then applies location and default flag as Install does.
    ''' It does not remove an existing queue of the new name, so the create-only Put_ fails when
    ''' that name is taken. It returns an Object holding a Boolean.
    ''' </summary>
    Public Function copy(xprintername As String, xprintername_copy As String, xPrinter_location_copy As String, xset_default As Boolean)
        copy = False

        status_show("", False)
        status_fehler_show("", True)

        Dim xdrivername As String
        Dim xportname As String

        Dim dataview As New DataView
        Try
            dataview.Table = dt_PrinterPort
            ' The source printer must appear in the last read_printers result; a printer added
            ' since then is reported as not found.
            dataview.RowFilter = "Printername ='" & Replace(xprintername, "'", "''") & "'"

            If dataview.Count = 0 Then
                status_fehler_show("Drucker '" & xprintername & "' nicht gefunden.", True)
                GoTo l_exit
            End If

            ' A DBNull Drivername or Port cannot be assigned to String. The Catch reports that and
            ' exits with False.
            xdrivername = dataview.Item(0)("Drivername")
            xportname = dataview.Item(0)("Port")

        Catch ex As Exception
            status_fehler_show(Err.Description, True)
            GoTo l_exit
        End Try

        Dim oWMIservice As Object
        Dim restempl As Object, objprml As Object

        Try
            oWMIservice = GetObject("winmgmts:\\" & vComputer)
        Catch ex As Exception
            If Not vComputer = "." Then
                status_show("Auf den Computer '" & vComputer & "' kann nicht zugegriffen werden (WMI).", True)
            Else
                status_show("Auf den Computer kann nicht zugegriffen werden (WMI).", True)
            End If
            Exit Function
        End Try

        Try

            'Printer kopieren ***********************************************************************

            Dim objnewprinter As Object

            status_show("Drucker kopieren ...", False)
            Try
                objnewprinter = oWMIservice.Get("Win32_Printer").SpawnInstance_()
                With objnewprinter
                    .DriverName = xdrivername
                    .PortName = xportname 'TCP port 
                    .DeviceID = xprintername_copy
                    ' If the new name is already in use, the create-only save raises an error and
                    ' the method exits with False.
                    .Put_(2)
                End With
            Catch ex As Exception
                status_fehler_show(Err.Description, True)
                GoTo l_exit
            End Try

            'Location
            If Not xPrinter_location_copy = "" Then
                status_show("Standort hinzufügen ...", False)
                objnewprinter = oWMIservice.Get("Win32_Printer='" & wql_escape(xprintername_copy) & "'")
                Try
                    objnewprinter.Location = xPrinter_location_copy
                    objnewprinter.Put_(1)
                Catch ex As Exception
                    status_fehler_show(Err.Description, True)
                End Try
            End If

            'Standard
            If xset_default Then
                status_show("Standarddrucker ...", False)
                restempl = oWMIservice.ExecQuery("Select * from Win32_Printer where DeviceID = '" & wql_escape(xprintername_copy) & "'")
                If restempl.count = 1 Then
                    For Each objprml In restempl

                        Try
                            objprml.SetDefaultPrinter()
                        Catch ex As Exception
                            status_fehler_show(Err.Description, True)
                        End Try

                    Next
                End If
            End If


            status_show("Drucker '" & xprintername_copy & "' wurde installiert.", False)
            copy = True

        Catch ex As Exception
            status_fehler_show(Err.Description, True)
        End Try


l_exit:

    End Function

    ''' <summary>
    ''' Adds a connection to the shared printer xshare through the static
    ''' Win32_Printer.AddPrinterConnection on vComputer. Result 0 sets True. Results 5, 1801 and
    ''' 1930 show a message. Any other code exits with False and no message.
    ''' </summary>
    Public Function connection(xshare As String)
        connection = False

        Dim lngReturn As Integer

        status_show("", False)
        status_fehler_show("", True)

        Try

            Dim oWMIservice As Object
            Dim objprml As Object

            Try
                oWMIservice = GetObject("winmgmts:\\" & vComputer)
            Catch ex As Exception
                If Not vComputer = "." Then
                    status_show("Auf den Computer '" & vComputer & "' kann nicht zugegriffen werden (WMI).", True)
                Else
                    status_show("Auf den Computer kann nicht zugegriffen werden (WMI).", True)
                End If
                Exit Function
            End Try

            Try

                status_show("Connection hinzufügen ...", False)

                'https://docs.microsoft.com/en-us/windows/win32/cimwin32prov/win32-printer-methods?redirectedfrom=MSDN

                objprml = oWMIservice.Get("Win32_Printer")
                lngReturn = objprml.AddPrinterConnection(xshare)

                ' After a reported code the Select falls through to l_exit, so those results also
                ' return False.
                Select Case lngReturn
                    Case 0
                        connection = True
                        GoTo l_exit
                    Case 5
                        status_fehler_show("Result " & lngReturn & " (Access denied).", True)
                    Case 1801
                        status_fehler_show("Result " & lngReturn & " (Invalid printer name).", True)
                    Case 1930
                        status_fehler_show("Result " & lngReturn, True)
                    Case Else
                        GoTo l_exit
                End Select


            Catch ex As Exception
                status_fehler_show(Err.Description, True)
                GoTo l_exit
            End Try

        Catch ex As Exception
            status_fehler_show(Err.Description, True)
        End Try

l_exit:

    End Function

    ''' <summary>
    ''' Removes the printer whose DeviceID equals xshare on vComputer, with the same message texts
    ''' as connection. Success is judged by Delete_ not raising; errors surface through the inner
    ''' Catch with False.
    ''' </summary>
    Public Function connection_delete(xshare As String)
        connection_delete = False

        Dim lngReturn As Integer

        status_show("", False)
        status_fehler_show("", True)

        Try

            Dim oWMIservice As Object
            Dim objprml As Object

            Try
                oWMIservice = GetObject("winmgmts:\\" & vComputer)
            Catch ex As Exception
                If Not vComputer = "." Then
                    status_show("Auf den Computer '" & vComputer & "' kann nicht zugegriffen werden (WMI).", True)
                Else
                    status_show("Auf den Computer kann nicht zugegriffen werden (WMI).", True)
                End If
                Exit Function
            End Try

            Try

                status_show("Connection entfernen ...", False)

                ' Delete the specified printer connection.

                objprml = oWMIservice.Get("Win32_Printer.DeviceID='" & wql_escape(xshare) & "'")
                ' When Delete_ returns normally, the Select over lngReturn, which still holds 0,
                ' takes Case 0 and sets True.
                objprml.Delete_()
                Select Case lngReturn
                    Case 0
                        connection_delete = True
                        GoTo l_exit
                    Case 5
                        status_fehler_show("Result " & lngReturn & " (Access denied).", True)
                    Case 1801
                        status_fehler_show("Result " & lngReturn & " (Invalid printer name).", True)
                    Case 1930
                        status_fehler_show("Result " & lngReturn, True)
                    Case Else
                        GoTo l_exit
                End Select


            Catch ex As Exception
                status_fehler_show(Err.Description, True)
                GoTo l_exit
            End Try

        Catch ex As Exception
            status_fehler_show(Err.Description, True)
        End Try

l_exit:


    End Function


End Class
