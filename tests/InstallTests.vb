Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Tests that drive the main form the way a user would: they fill its fields, raise button clicks
''' and then check the status lines, the printer rows and the registry. TestEnv.Start prepares the
''' environment in the constructor, before read_printers loads the lists that the assertions query.
''' Port_put and Printer_put seed the registry directly when a test needs existing ports or drivers.
''' </summary>
Public Class InstallTests

    Private ReadOnly cl_PI As New Class_PrinterInstall

    Public Sub New()
        TestEnv.Start()
        cl_PI.read_printers()
    End Sub

    Private Sub Fields(xport As String, xip As String, xprinter As String, xlocation As String, xdriver As String, xinf As String)
        f.Portname.Text = xport
        f.PortIP.Text = xip
        f.Printer_name.Text = xprinter
        f.Printer_location.Text = xlocation
        f.Driver_name.Text = xdriver
        f.Driver_inf.Text = xinf
        ' The INF field and the driver_install switch go together: driver installation is on only
        ' when an INF path is given.
        f.driver_install.Checked = xinf <> ""
        f.Printer_default.Checked = False
    End Sub

    <Fact>
    Public Sub Install_creates_the_port_and_the_printer_with_location_as_default_printer()
        Fields("IP_10.3.0.7", "10.3.0.7", "Buchhaltung", "Raum 7", "Buero Treiber", "")
        ' Default printer is turned on after Fields, because Fields always clears it.
        f.Printer_default.Checked = True
        Raise(f.Button2, "OnClick")

        Assert.Equal("", f.Status_Fehler.Text)
        Assert.Equal("Drucker 'Buchhaltung' wurde installiert.", f.Status.Text)
        Assert.Equal("10.3.0.7", Printer_row("Buchhaltung")("IP"))
        Assert.Equal("Raum 7", Registry.GetValue("HKEY_LOCAL_MACHINE\" & Printers_key & "\Buchhaltung", "Location", ""))
        Assert.StartsWith("buchhaltung,winspool,", LCase(Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows NT\CurrentVersion\Windows", "Device", "")))
    End Sub

    <Fact>
    Public Sub Install_again_replaces_the_printer_and_keeps_the_existing_port()
        Fields("IP_10.3.0.5", "10.3.0.5", "Vertrieb", "", "Alt Treiber", "")
        Raise(f.Button2, "OnClick")
        Fields("IP_10.3.0.5", "10.3.0.50", "Vertrieb", "", "Neu Treiber", "")
        Raise(f.Button2, "OnClick")

        Assert.Equal("", f.Status_Fehler.Text)
        Assert.Equal("Neu Treiber", Printer_row("Vertrieb")("Drivername"))
        Assert.Equal("10.3.0.5", Printer_row("Vertrieb")("IP"))
    End Sub

    <Fact>
    Public Sub Install_adds_the_driver_that_the_INF_file_names_and_stops_on_one_it_does_not()
        Dim inf As String = Path.Combine(Path.GetTempPath(), "treiber_" & Guid.NewGuid().ToString("N") & ".inf")
        File.WriteAllText(inf, "[Models]" & vbCrLf & """Laser 5000"" = LASER5000.GPD" & vbCrLf)

        Fields("IP_10.3.0.8", "10.3.0.8", "Empfang", "", "Laser 5000", inf)
        Raise(f.Button2, "OnClick")
        Assert.Equal("", f.Status_Fehler.Text)
        Assert.Equal("Laser 5000", Printer_row("Empfang")("Drivername"))

        Fields("IP_10.3.0.8", "10.3.0.8", "Empfang 2", "", "Laser 9000", inf)
        Raise(f.Button2, "OnClick")
        ' The INF names only "Laser 5000", so adding "Laser 9000" yields 87, and the printer
        ' "Empfang 2" must not exist afterwards.
        Assert.StartsWith("Result: 87 ", f.Status_Fehler.Text)
        Assert.Null(Printer_row("Empfang 2"))
        File.Delete(inf)
    End Sub

    <Fact>
    Public Sub Install_refuses_an_IP_with_two_dots_and_an_empty_printer_name()
        Fields("IP_10.3.9", "10.3.9", "Keller", "", "Buero Treiber", "")
        Raise(f.Button2, "OnClick")
        Assert.Equal("Die IP-Adresse '10.3.9' ist ungültig.", f.Status_Fehler.Text)

        Fields("IP_10.3.0.9", "10.3.0.9", "", "", "Buero Treiber", "")
        Raise(f.Button2, "OnClick")
        Assert.Equal("Der Druckername fehlt.", f.Status_Fehler.Text)

        cl_PI.read_printers()
        Assert.Null(Printer_row("Keller"))
        Assert.Equal(0, dt_PrinterPort_Ports.Select("Port = 'IP_10.3.9' OR Port = 'IP_10.3.0.9'").Length)
    End Sub

    <Fact>
    Public Sub Choosing_a_port_fills_Portname_and_PortIP()
        Port_put("IP_10.3.1.1", "10.3.1.1")
        cl_PI.read_printers()
        f.Portname.Text = ""
        f.PortIP.Text = ""
        With f_port_choose.Port_cbo
            .DataSource = dt_combo_Port
            .ValueMember = "Port"
            .DisplayMember = "bez"
            .SelectedValue = "ip_10.3.1.1"
        End With
        Raise(f_port_choose.Button1, "OnClick")
        Assert.Equal("ip_10.3.1.1", f.Portname.Text)
        Assert.Equal("10.3.1.1", f.PortIP.Text)
    End Sub

    <Fact>
    Public Sub Choosing_a_driver_fills_Driver_name_and_turns_the_INF_off()
        Printer_put("Versand", "LPT1:", "Versand Treiber")
        cl_PI.read_printers()
        f.driver_install.Checked = True
        Assert.True(f.Driver_inf_btn.Enabled)
        With f_driver_choose.Driver_cbo
            .DataSource = dt_combo_Driver
            .ValueMember = "Drivername"
            .DisplayMember = "bez"
            .SelectedValue = "Versand Treiber"
        End With
        Raise(f_driver_choose.Button1, "OnClick")
        Assert.Equal("Versand Treiber", f.Driver_name.Text)
        ' Choosing an existing driver must turn off the INF install and disable the INF field. The
        ' check at 802 first proves that the button was enabled.
        Assert.False(f.driver_install.Checked)
        Assert.False(f.Driver_inf.Enabled)
    End Sub

End Class
