''' <summary>
''' Starts the printer-installation tool and keeps its shared state as module-level globals:
''' printer, port and driver values from the INI file, DataTables for printer, port and combo-box
''' lists, the main form f with its helper forms, and database and logging settings. main calls
''' start_01, start_05 and start_08 in that order and quits the application as soon as one returns
''' False, then start_10 shows the form. start_01 loads the command line and INI values into the
''' globals and form fields, start_05 builds the table schemas and tooltips, start_08 optionally
''' creates Excel, and start_10 completes the port data before Application.Run. Class_Allgemein adds
''' drawing and grid helpers.
''' </summary>
Module Allgemein

    Public dt As New DataTable()
    Public vComputer As String = "."

    Public cl_al As New Class_Allgemein
    Public cl_h As New Class_h

    Public dt_PrinterPort As New DataTable()
    Public dt_PrinterPort_Ports As New DataTable()

    ''' <summary>
    ''' These six values are filled from the INI file in start_01 and copied into the matching
    ''' fields of f; start_10 uses vPortName and vPortIP to decide which of the two port fields to
    ''' complete.
    ''' </summary>
    Public vPortIP As String = ""
    Public vPortName As String = ""
    Public vPrinter_name As String = ""
    Public vPrinter_location As String = ""
    Public vDriver_inf As String = ""
    Public vDriver_name As String = ""

    ''' <summary>
    ''' The combo tables are created empty here and only get their Port/Printername/Drivername and
    ''' Bez columns in start_05, so rows can't be added before that runs.
    ''' </summary>
    Public dt_combo_Port As New DataTable()
    Public dt_combo_Printer As New DataTable()
    Public dt_combo_Printers_all As New DataTable()
    Public dt_combo_Driver As New DataTable()

    Public vcopy As Boolean = False

    ''' <summary>
    ''' The form is built when the module is first used, so start_01 and start_05 can set its
    ''' controls before start_10 passes it to Application.Run.
    ''' </summary>
    Public f As New start

    Public f_port_choose As New Port_choose
    Public f_driver_choose As New Driver_choose
    Public f_remote_computer As New Remote_Computer

    Public v_db As New OleDb.OleDbConnection
    Public v_db_user As String = ""
    Public v_db_pwd As String = ""

    Public vcaption As String
    Public vversion As String = ""
    Public voffset_schatten As Integer
    Public xtext_fehler As String = ""
    Public vlog_eventlog As Boolean
    Public vlog_file As Boolean
    Public vlog_table As Boolean
    Public vlog_file_name As String
    Public dt_log As DataTable
    Public dt_maps As DataTable
    Public vini_datei As String
    Public vverzeichnis_verarbeitet As String
    Public vkill_process_sleep As Integer = 2000
    Public vService_Spooler_Restart_Timeout As Integer = 1
    Public vexcel_use As Boolean
    Public excelworksheet As Object

    Public v_db_server As String
    Public v_db_name As String
    ''' <summary>
    ''' With v_db_typ left at 0 by main, no database branch in start_01 runs and no connection is
    ''' tested.
    ''' </summary>
    Public v_db_typ As Integer 'Datenbanktyp 1=Access; 2=SQL-Server
    ''' <summary>
    ''' Set by start_01 from the command line; in silent mode a missing INI file ends start-up
    ''' instead of offering to create one.
    ''' </summary>
    Public vsilent As Boolean = False

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread, which this attribute gives
    ''' the entry point.
    ''' </summary>
    <STAThread>
    Public Sub main()

        vversion = "0.05"
        vcaption = "PrinterInstall"
        v_db_typ = 0
        vexcel_use = False

        vlog_eventlog = True
        vlog_file = True
        vlog_table = False
        ' The log file sits next to the executable and uses its name with a .log extension in
        ' place of the original one.
        vlog_file_name = Class_h.programm_verzeichnis() & class_h_file.filename_without_extension_get(Class_h.programm_datei()) & ".log"

        ' Visual styles are switched on before any form is shown, so every control drawn
        ' afterwards uses them.
        System.Windows.Forms.Application.EnableVisualStyles()

        If start_01() = False Then
            System.Windows.Forms.Application.Exit()
            Exit Sub
        End If

        If start_05() = False Then
            System.Windows.Forms.Application.Exit()
            Exit Sub
        End If

        If start_08() = False Then
            System.Windows.Forms.Application.Exit()
            Exit Sub
        End If

        start_10()


    End Sub

    Public Function start_01() As Boolean

        start_01 = False

        Dim vpath As String = Class_h.programm_verzeichnis()
        Dim cl_PI As New Class_PrinterInstall

        ' start_01 returns False on every early exit, so main stops start-up; it returns True only
        ' after the INI and database checks pass.
        f.Label_version.Text = vversion

        Dim vsqldatei As String = ""
        Dim i As Integer

        ' Arguments are matched as substrings, so any argument that contains "silent" or "-s"
        ' turns on silent mode, and the loop stops at the first match.
        If My.Application.CommandLineArgs.Count > 0 Then
            For i = 0 To My.Application.CommandLineArgs.Count - 1
                If InStr(My.Application.CommandLineArgs(i).ToString, "silent") > 0 Then
                    vsilent = True
                    Exit For
                End If

                If InStr(My.Application.CommandLineArgs(i).ToString, "-s") > 0 Then
                    vsilent = True
                    Exit For
                End If

            Next
        End If

        ' A count above 1 is taken to mean that a second instance is running, and start-up stops
        ' after the message.
        If Class_h_environment.Process_is_running(Class_h.programm_datei()) > 1 Then
            MsgBox("Das Programm läuft bereits.")
            Exit Function
        End If

        '-----Sind die benötigten Dateien vorhanden ?-------
        Dim vview As String


        vsqldatei = ""
        ' The INI path is the program directory plus the full program file name plus ".ini".
        vini_datei = vpath & Class_h.programm_datei() & ".ini"
        ' Without an INI file only vsqldatei is set, and the form label offers to create the file;
        ' in silent mode start_01 returns False here.
        If Not class_h_file.exists(vini_datei) Then
            vsqldatei = vpath
            If vsilent Then
                Exit Function
            End If
            f.Label_INI.Text = "INI-Datei erstellen"
        Else
            vPortIP = Class_h.ini_einlesen(vini_datei, "PortIP")
            vPortName = Class_h.ini_einlesen(vini_datei, "PortName")

            vPrinter_name = Class_h.ini_einlesen(vini_datei, "PrinterName")
            vPrinter_location = Class_h.ini_einlesen(vini_datei, "PrinterLocation")
            vDriver_inf = Class_h.ini_einlesen(vini_datei, "INF")
            vDriver_name = Class_h.ini_einlesen(vini_datei, "Drivername")
            ' The View key is compared in lower case, so "Copy" or "COPY" also opens the second
            ' tab.
            vview = LCase(Class_h.ini_einlesen(vini_datei, "View"))

            If vview = "copy" Then
                f.TabControl1.SelectedTab = f.TabPage2
            End If
            f.PortIP.Text = vPortIP
            f.Portname.Text = vPortName
            f.Printer_name.Text = vPrinter_name
            f.Printer_location.Text = vPrinter_location
            ' A non-empty INF value ticks driver_install before driver_install_view runs, so the
            ' view matches the box's state.
            If vDriver_inf <> "" Then
                f.driver_install.Checked = True
            End If
            cl_PI.driver_install_view()
            f.Driver_inf.Text = vDriver_inf
            f.Driver_name.Text = vDriver_name
        End If


        '-----Datenbank--------
        Select Case v_db_typ


            Case 1 'Datenbanktyp Access
                v_db_name = Class_h.ini_einlesen(vini_datei, "Datenbank")
                If Not class_h_file.exists(vsqldatei) Then
                    MsgBox("In der Datei '" & class_h_file.filename_get(vini_datei) & "' ist keine Datenbank definiert (Datenbank= ...).", MsgBoxStyle.Critical, Allgemein.vcaption)
                End If
                v_db_name = vsqldatei & "test.mdb"

            Case 2
                v_db_server = Class_h.ini_einlesen(vini_datei, "SQL_Server")
                v_db_name = Class_h.ini_einlesen(vini_datei, "SQL_DB")
                v_db_user = Class_h.ini_einlesen(vini_datei, "SQL_User")
                v_db_pwd = Class_h.ini_einlesen(vini_datei, "SQL_pwd")

                If v_db_server = "" Then
                    MsgBox("In der Datei '" & class_h_file.filename_get(vini_datei) & "' ist kein SQL-Server definiert (SQL_Server= ...).", MsgBoxStyle.Critical, Allgemein.vcaption)
                    Exit Function
                End If

                If v_db_name = "" Then
                    MsgBox("In der Datei '" & class_h_file.filename_get(vini_datei) & "' ist keine SQL-Datenbank definiert (SQL_DB=...).", MsgBoxStyle.Critical, Allgemein.vcaption)
                    Exit Function
                End If
        End Select

        ' The connection is opened once only as a check and closed straight away; a failure shows
        ' the error and stops start-up.
        If v_db_typ > 0 Then
            If class_h_db.db_open() = False Then
                MsgBox("Auf die Datenbank '" & v_db_name & "' kann nicht zugegriffen werden (" & Class_h.error_description & ").", MsgBoxStyle.Critical, vcaption)
                Exit Function
            End If
            class_h_db.db_close()
        End If


        Return True

    End Function
    ''' <summary>
    ''' Builds the schemas of the global DataTables and sets the tooltips on f; any exception while
    ''' adding columns makes it return False, and calling it a second time would fail because the
    ''' columns already exist.
    ''' </summary>
    Public Function start_05() As Boolean
        '*****************************************************
        '* Programminitialisierung

        start_05 = False


        Dim column As DataColumn


        Try

            '-----Printer ------------
            dt_PrinterPort.TableName = "Printer"

            ' ID is an auto-increment Int16, so rows added without an ID get 0, 1, 2 and so on.
            column = New DataColumn()
            column.ColumnName = "ID"
            column.DataType = Type.GetType("System.Int16")
            column.AutoIncrement = True
            dt_PrinterPort.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "Printername"
            column.DataType = Type.GetType("System.String")
            dt_PrinterPort.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "Port"
            column.DataType = Type.GetType("System.String")
            dt_PrinterPort.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "IP"
            column.DataType = Type.GetType("System.String")
            dt_PrinterPort.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "Drivername"
            column.DataType = Type.GetType("System.String")
            dt_PrinterPort.Columns.Add(column)

            '------  Ports  ----
            dt_PrinterPort_Ports.TableName = "Printer_Ports"

            column = New DataColumn()
            column.ColumnName = "ID"
            column.DataType = Type.GetType("System.Int16")
            column.AutoIncrement = True
            dt_PrinterPort_Ports.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "Port"
            column.DataType = Type.GetType("System.String")
            dt_PrinterPort_Ports.Columns.Add(column)

            column = New DataColumn()
            column.ColumnName = "IP"
            column.DataType = Type.GetType("System.String")
            dt_PrinterPort_Ports.Columns.Add(column)


            '-----ComboBox Port ------------
            dt_combo_Port.TableName = "Combo_Ports"
            column = New DataColumn()
            column.ColumnName = "Port"
            column.DataType = Type.GetType("System.String")
            dt_combo_Port.Columns.Add(column)
            column = New DataColumn()
            column.ColumnName = "Bez"
            column.DataType = Type.GetType("System.String")
            dt_combo_Port.Columns.Add(column)

            '-----ComboBox Printer----------
            dt_combo_Printer.TableName = "Combo_Printer"
            column = New DataColumn()
            column.ColumnName = "Printername"
            column.DataType = Type.GetType("System.String")
            dt_combo_Printer.Columns.Add(column)
            column = New DataColumn()
            column.ColumnName = "Bez"
            column.DataType = Type.GetType("System.String")
            dt_combo_Printer.Columns.Add(column)

            dt_combo_Printers_all.TableName = "Combo_Printer_all"
            column = New DataColumn()
            column.ColumnName = "Printername"
            column.DataType = Type.GetType("System.String")
            dt_combo_Printers_all.Columns.Add(column)
            column = New DataColumn()
            column.ColumnName = "Bez"
            column.DataType = Type.GetType("System.String")
            dt_combo_Printers_all.Columns.Add(column)

            '-----ComboBox Treiber----------
            dt_combo_Driver.TableName = "Combo_Drivr"
            column = New DataColumn()
            column.ColumnName = "Drivername"
            column.DataType = Type.GetType("System.String")
            dt_combo_Driver.Columns.Add(column)
            column = New DataColumn()
            column.ColumnName = "Bez"
            column.DataType = Type.GetType("System.String")
            dt_combo_Driver.Columns.Add(column)

        Catch ex As Exception
            Exit Function
        End Try

        '---------Tooltip------------
        Dim toolTip1 As New ToolTip()


        toolTip1.SetToolTip(f.Button2, "Drucker installieren")
        toolTip1.SetToolTip(f.Button3, "Dienst 'Spooler' neustarten")

        toolTip1.SetToolTip(f.Button5, "Drucker kopieren")

        toolTip1.SetToolTip(f.Button10, "Connection hinzufügen")
        toolTip1.SetToolTip(f.connection_share, "Networkshare (\\server\printer)")

        toolTip1.SetToolTip(f.Button8, "IP-Adresse des Ports ändern")
        toolTip1.SetToolTip(f.Port_cbo, "bestehendes Port")
        toolTip1.SetToolTip(f.Port_IP_new, "neue IP-Adresse")
        toolTip1.SetToolTip(f.Port_IP_old, "bisherige IP-Adresse")

        toolTip1.SetToolTip(f.Port_add_IP, "IP-Adresse des neuen Ports")
        toolTip1.SetToolTip(f.Port_add_name, "Bezeichnung des neuen Ports")
        toolTip1.SetToolTip(f.Button7, "neues Port hinzufügen")

        toolTip1.SetToolTip(f.Button6, "bestehendes Port löschen")
        toolTip1.SetToolTip(f.Port_delete_cbo, "bestehendes Port löschen")

        toolTip1.SetToolTip(f.Printer_port_change_btn, "Port ändern")
        toolTip1.SetToolTip(f.printer_port_change_cbo, "Drucker wählen")

        toolTip1.SetToolTip(f.Button9, "Drucker umbenennen")

        toolTip1.SetToolTip(f.Printer_delete_btn, "Drucker löschen")
        toolTip1.SetToolTip(f.Printer_name, "Name des neuen Druckers")
        toolTip1.SetToolTip(f.Printer_location, "Standort des Druckers (optional)")

        toolTip1.SetToolTip(f.Driver_name, "Name des Druckertreibers (vorgegeben durch Hersteller)")
        toolTip1.SetToolTip(f.Driver_inf, "Druckertreiber installieren (*.inf)")
        toolTip1.SetToolTip(f.Driver_inf_btn, "Druckertreiber installieren (*.inf)")
        toolTip1.SetToolTip(f.driver_install, "Druckertreiber installieren (*.inf)")
        toolTip1.SetToolTip(f.Printer_default, "Neuen Drucker als Standarddrucker festlegen")

        toolTip1.SetToolTip(f.Portname, "Name des Ports (TCP/IP)")
        toolTip1.SetToolTip(f.PortIP, "IP-Adresse des Ports (TCP/IP)")

        toolTip1.SetToolTip(f.UAC_btn, "Als Administrator ausführen (Benutzerkontensteuerung)")

        ' The INI file is checked again here because start_01 doesn't create it; the tooltip text
        ' depends on whether it already exists.
        If Not class_h_file.exists(vini_datei) Then
            toolTip1.SetToolTip(f.Button_ini, "INI-Datei erstellen")
        Else
            toolTip1.SetToolTip(f.Button_ini, "INI-Datei neu erstellen")
        End If

        start_05 = True

    End Function
    ''' <summary>
    ''' Excel is created late-bound through CreateObject only when vexcel_use is True, which main
    ''' sets to False; on failure the message shows Err.Description and start-up stops.
    ''' </summary>
    Public Function start_08() As Boolean

        start_08 = False

        If vexcel_use = True Then
            Try
                excelworksheet = CreateObject("Excel.application")
            Catch ex As Exception
                xtext_fehler = "MS Excel kann nicht initialisiert werden (" & Err.Description & ")."
                MsgBox(xtext_fehler, MsgBoxStyle.Critical, vcaption)
                excelworksheet = Nothing
                Exit Function
            End Try
        End If

        start_08 = True

    End Function
    ''' <summary>
    ''' Called last by main; it returns only after the main form has closed, because Application.Run
    ''' blocks until then.
    ''' </summary>
    Public Sub start_10()

        Dim cl_PI As New Class_PrinterInstall

        ' read_printers runs before the lookups below, which filter dt_PrinterPort_Ports by IP or
        ' port name.
        cl_PI.read_printers()

        Dim dv As DataView

        If vPortName = "" And vPortIP <> "" Then
            Try
                dv = New DataView
                dv.Table = dt_PrinterPort_Ports
                ' Single quotes are doubled so that the value stays a single string literal inside
                ' the RowFilter expression.
                dv.RowFilter = "IP ='" & Replace(vPortIP, "'", "''") & "'"
                If dv.Count = 1 Then
                    f.Portname.Text = CStr(dv.Item(0)("Port"))
                End If
                If dv.Count = 0 Then
                    f.Portname.Text = "IP_" & vPortIP
                End If
            Catch ex As Exception

            End Try
        End If
        ' Only a port name is known: its IP is filled in when exactly one row matches; with no
        ' match or several the field stays empty.
        If vPortName <> "" And vPortIP = "" Then
            Try
                dv = New DataView
                dv.Table = dt_PrinterPort_Ports
                dv.RowFilter = "Port ='" & Replace(vPortName, "'", "''") & "'"
                If dv.Count = 1 Then
                    f.PortIP.Text = CStr(dv.Item(0)("IP"))
                End If
            Catch ex As Exception

            End Try
        End If

        f.Text = vcaption
        Try
            ' Exceptions escaping the message loop are caught and dropped, so the program ends
            ' quietly in that case.
            System.Windows.Forms.Application.Run(f)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Widens the list of the sender ComboBox to its widest item, so that long names can be read.
    ''' </summary>
    Public Sub ComboxWidth(sender As Object, e As EventArgs)
        ' The sender must be a ComboBox, or CType throws. The list width starts at the box width
        ' and grows to the widest item text plus a scrollbar; for example, width 120 and a longest
        ' item of 150 pixels with a 17-pixel scrollbar give 167.
        Dim cbo As ComboBox = CType(sender, ComboBox)
        Dim vwidth As Integer = cbo.Width

        For Each item As Object In cbo.Items
            vwidth = Math.Max(vwidth, TextRenderer.MeasureText(cbo.GetItemText(item), cbo.Font).Width + SystemInformation.VerticalScrollBarWidth)
        Next
        cbo.DropDownWidth = vwidth
    End Sub

End Module
''' <summary>
''' Holds form helpers that are shared through the global instance cl_al.
''' </summary>
Public Class Class_Allgemein

    ' ======================================================================
    ' Rundecken formatieren


    Public Sub form_rounded_corners(f As Form, r As Integer, e As PaintEventArgs)


        ' Clips the form to a rounded rectangle with corner radius r and paints a shadow border
        ' voffset_schatten pixels wide; it is meant to be called from a Paint handler, since it
        ' draws with e.Graphics.
        Dim r_form As New Rectangle(0, 0, f.Width, f.Height - 70)

        ' create a rounded path.
        Dim path As New System.Drawing.Drawing2D.GraphicsPath()

        Dim h As Integer
        Dim w As Integer
        Dim dm As Integer

        h = f.Height
        w = f.Width
        dm = r * 2

        ' The outline runs clockwise: each straight edge stops r short of a corner, and each
        ' corner arc lies in a 2r by 2r box. With r = 10, the top edge runs from x 10 to w-10, and
        ' the next arc starts at 270 degrees inside the box from (w-20, 0) and sweeps 90 degrees.
        path.AddLine(r, 0, w - r, 0) '#############################
        path.AddArc(w - dm, 0, dm, dm, 270, 90) '##############
        path.AddLine(w, r, w, h - r) '#############
        path.AddArc(w - dm, h - dm, dm, dm, 0, 90) '##############
        path.AddLine(w - r, h, r, h) '#############################
        path.AddArc(0, h - dm, dm, dm, 90, 90) '##############
        path.AddLine(0, h - r, 0, r) '#############
        path.AddArc(0, 0, dm, dm, 180, 90) '##############

        ' The old region is kept until the new one is set and only then disposed, so the form
        ' never refers to a disposed region; the path can be released once the Region has been
        ' built from it.
        Dim old_region As Region = f.Region
        f.Region = New Region(path)
        If old_region IsNot Nothing Then old_region.Dispose()
        path.Dispose()

        ' Areas painted in WhiteSmoke become transparent, so the two flat strips below turn the
        ' top-right and bottom-left corners of the shadow into see-through gaps.
        f.TransparencyKey = Color.WhiteSmoke

        r_form = New Rectangle(0, f.Height - voffset_schatten, voffset_schatten, f.Height)
        e.Graphics.FillRectangle(Brushes.WhiteSmoke, r_form)

        r_form = New Rectangle(f.Width - voffset_schatten, 0, f.Width, voffset_schatten)
        e.Graphics.FillRectangle(Brushes.WhiteSmoke, r_form)

        ' The bottom strip fades downward from DarkGray to WhiteSmoke, and the right strip below
        ' fades across, so both shadows fade out into the transparent colour.
        r_form = New Rectangle(voffset_schatten, f.Height - voffset_schatten, f.Width, f.Height)
        Dim hgb As New Drawing2D.LinearGradientBrush(r_form, Color.DarkGray, Color.WhiteSmoke, Drawing2D.LinearGradientMode.Vertical)
        e.Graphics.FillRectangle(hgb, r_form)
        hgb.Dispose()

        r_form = New Rectangle(f.Width - voffset_schatten, voffset_schatten, f.Width, f.Height)
        Dim vgb As New Drawing2D.LinearGradientBrush(r_form, Color.DarkGray, Color.WhiteSmoke, Drawing2D.LinearGradientMode.Horizontal)
        e.Graphics.FillRectangle(vgb, r_form)
        vgb.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the Name of column xcolumn, or an empty string when the index is out of range or the
    ''' grid is Nothing, because the exception is caught and the default remains.
    ''' </summary>
    Public Function gridview_get_columname(xdatagridview As DataGridView, xcolumn As Integer) As String
        '******************************************************************************************
        Dim vcolumnname As String = ""

        Try
            vcolumnname = xdatagridview.Columns(xcolumn).Name
        Catch ex As Exception

        End Try
        gridview_get_columname = vcolumnname

    End Function

End Class
