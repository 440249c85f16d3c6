Imports Microsoft.Win32

''' <summary>
''' Tests the printer management operations of Class_PrinterInstall: copying, share connections,
''' restarting the spooler, reading a remote computer, changing port IPs, adding and deleting ports,
''' moving printers between ports, and renaming and deleting printers. All of them run against the
''' private registry that TestEnv prepares. The constructor writes two ports and the printer "Labor"
''' and then calls read_printers, because the tables the assertions query only change when
''' read_printers runs again. Failures are checked through the False result and the message in
''' f.Status_Fehler. The tests share one registry, so a test that changes a port's IP writes the
''' original value back with Port_put.
''' </summary>
Public Class ManageTests

    ''' <summary>
    ''' xUnit creates a new test-class instance for each test, so each test gets a fresh object, but
    ''' the registry and module tables it works on are shared.
    ''' </summary>
    Private ReadOnly cl_PI As New Class_PrinterInstall

    ''' <summary>
    ''' TestEnv.Start only acts on its first call, while the Port_put and Printer_put calls below
    ''' rewrite the same keys before every test. Printers that a test adds, such as "Werkstatt",
    ''' remain in the registry.
    ''' </summary>
    Public Sub New()
        TestEnv.Start()
        Port_put("IP_10.5.0.1", "10.5.0.1")
        Port_put("IP_10.5.0.2", "10.5.0.2")
        Printer_put("Labor", "IP_10.5.0.1", "Labor Treiber")
        cl_PI.read_printers()
    End Sub

    '-----Kopieren, Connections, Spooler, Computer--------
    <Fact>
    Public Sub Copy_makes_a_printer_on_the_same_port_and_fails_for_a_missing_one()
        ' The copy keeps the source's port and driver, and read_printers must run before the new
        ' row can be looked up.
        Assert.True(cl_PI.copy("Labor", "Labor Kopie", "Flur", False))
        cl_PI.read_printers()
        Assert.Equal("IP_10.5.0.1", Printer_row("Labor Kopie")("Port"))
        Assert.Equal("Labor Treiber", Printer_row("Labor Kopie")("Drivername"))

        Assert.False(cl_PI.copy("Gibt es nicht", "Kopie", "", False))
        Assert.Equal("Drucker 'Gibt es nicht' nicht gefunden.", f.Status_Fehler.Text)

        ' This name contains an apostrophe, so the copy is also checked with a quote inside the
        ' printer name.
        Printer_put("Bob's Drucker", "IP_10.5.0.2", "Labor Treiber")
        cl_PI.read_printers()
        Assert.True(cl_PI.copy("Bob's Drucker", "Bob's Kopie", "", False))
    End Sub

    <Fact>
    Public Sub A_connection_is_added_and_removed_and_an_invalid_share_is_refused()
        Assert.True(cl_PI.connection("\\druckserver\Labor"))
        ' The connection is stored under HKCU with each backslash of the share path replaced by a
        ' comma, so "\\druckserver\Labor" becomes ",,druckserver,Labor".
        Assert.NotNull(Registry.CurrentUser.OpenSubKey("Printers\Connections\,,druckserver,Labor"))
        Assert.True(cl_PI.connection_delete("\\druckserver\Labor"))
        Assert.Null(Registry.CurrentUser.OpenSubKey("Printers\Connections\,,druckserver,Labor"))

        ' A path without the leading backslashes is refused, and the status shows result 1801.
        Assert.False(cl_PI.connection("druckserver-Labor"))
        Assert.Equal("Result 1801 (Invalid printer name).", f.Status_Fehler.Text)
    End Sub

    <Fact>
    Public Sub The_spooler_restarts()
        Assert.True(cl_PI.Service_Spooler_Restart())
    End Sub

    <Fact>
    Public Sub The_remote_computer_dialog_reads_the_printers_over_StdRegProv()
        f_remote_computer.Computername.Text = Environment.MachineName
        Try
            ' Raise invokes the protected OnClick, just as a real click on the dialog's button
            ' does.
            Raise(f_remote_computer.Button1, "OnClick")
            Assert.Equal(Environment.MachineName, vComputer)
            Assert.Equal("10.5.0.1", Printer_row("Labor")("IP"))

            ' An unreachable computer makes read_printers return False. The Finally block sets
            ' vComputer back to "." so later tests read the local registry.
            vComputer = "unbekannt"
            Assert.False(cl_PI.read_printers())
            Assert.Equal("Auf den Computer 'unbekannt' kann nicht zugegriffen werden (WMI).", f.Status_Fehler.Text)
        Finally
            vComputer = "."
        End Try
    End Sub

    '-----Ports und Drucker--------
    <Fact>
    Public Sub A_port_gets_a_new_IP_and_the_same_IP_is_refused()
        Assert.True(cl_PI.set_IP("IP_10.5.0.2", "10.5.0.22"))
        cl_PI.read_printers()
        Assert.Equal("10.5.0.22", dt_PrinterPort_Ports.Select("Port = 'IP_10.5.0.2'")(0)("IP"))

        ' Setting the IP the port already has is refused rather than silently accepted.
        Assert.False(cl_PI.set_IP("IP_10.5.0.2", "10.5.0.22"))
        Assert.Equal("Das Port 'IP_10.5.0.2' hat bereits die IP-Adresse '10.5.0.22' zugeordnet.", f.Status_Fehler.Text)
        Port_put("IP_10.5.0.2", "10.5.0.2")
    End Sub

    <Fact>
    Public Sub A_printer_shows_its_port_s_new_IP()
        Assert.True(cl_PI.set_IP("IP_10.5.0.1", "10.5.0.11"))
        cl_PI.read_printers()
        ' The printer row takes its IP from its port's HostName, so the row follows the port's
        ' change.
        Assert.Equal("10.5.0.11", Printer_row("Labor")("IP"))
        Port_put("IP_10.5.0.1", "10.5.0.1")
    End Sub

    <Fact>
    Public Sub A_port_is_added_and_deleted()
        Assert.True(cl_PI.port_add("IP_10.5.0.3", "10.5.0.3"))
        cl_PI.read_printers()
        Assert.Equal("10.5.0.3", dt_PrinterPort_Ports.Select("Port = 'IP_10.5.0.3'")(0)("IP"))

        Assert.True(cl_PI.port_delete("IP_10.5.0.3"))
        cl_PI.read_printers()
        Assert.Empty(dt_PrinterPort_Ports.Select("Port = 'IP_10.5.0.3'"))
        ' Deleting a port that no longer exists returns False.
        Assert.False(cl_PI.port_delete("IP_10.5.0.3"))
    End Sub

    <Fact>
    Public Sub A_printer_moves_to_another_port_but_not_to_a_missing_one()
        Printer_put("Werkstatt", "IP_10.5.0.1", "Labor Treiber")
        Printer_put("Bob's Werkstatt", "IP_10.5.0.2", "Labor Treiber")
        cl_PI.read_printers()
        ' The lower-case value still finds "Bob's Werkstatt", so the view's lookup ignores case
        ' and works with the apostrophe.
        f.printer_port_change_cbo.SelectedValue = "bob's werkstatt"
        cl_PI.printer_port_change_view()
        Assert.Equal("IP_10.5.0.2", f.Printer_port_old.Text)
        Assert.True(cl_PI.set_port("Werkstatt", "IP_10.5.0.2"))
        cl_PI.read_printers()
        Assert.Equal("10.5.0.2", Printer_row("Werkstatt")("IP"))

        Assert.False(cl_PI.set_port("Werkstatt", "IP_10.5.9.9"))
        Assert.Equal("Das Port 'IP_10.5.9.9' ist nicht vorhanden.", f.Status_Fehler.Text)
    End Sub

    <Fact>
    Public Sub A_printer_is_renamed_and_deleted()
        Printer_put("Alt", "IP_10.5.0.1", "Labor Treiber")
        Assert.True(cl_PI.printer_rename("Alt", "Neu"))
        cl_PI.read_printers()
        Assert.Null(Printer_row("Alt"))
        Assert.Equal("IP_10.5.0.1", Printer_row("Neu")("Port"))

        Assert.True(cl_PI.printer_delete("Neu"))
        cl_PI.read_printers()
        Assert.Null(Printer_row("Neu"))
        ' Deleting the same printer a second time fails.
        Assert.False(cl_PI.printer_delete("Neu"))
    End Sub

End Class
