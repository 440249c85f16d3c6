Imports System.IO

''' <summary>
''' Tests start_01 both with and without an INI file, the INI read and write helpers, the
''' running-process check, the status timer and IP validation. Every test works on the shared form f
''' and the module tables through TestEnv.
''' </summary>
Public Class StartTests

    Private ReadOnly cl_PI As New Class_PrinterInstall

    Public Sub New()
        TestEnv.Start()
    End Sub

    <Fact>
    Public Sub Start_fills_the_fields_from_the_INI_and_the_grid_and_combos_from_the_registry()
        Port_put("IP_10.9.0.1", "10.9.0.1")
        Printer_put("Lager", "IP_10.9.0.1", "Lager Treiber")
        Printer_put("Lager (umgeleitet 1)", "IP_10.9.0.1", "Lager Treiber")
        ' The INI goes into the program directory, where start_01 looks for it. The Finally block
        ' deletes it so the other tests start without one.
        Dim ini As String = Class_h.programm_verzeichnis() & "PrinterInstall.ini"
        ' Because an INF is given, driver_install ends up ticked, and View=Copy opens TabPage2.
        File.WriteAllLines(ini, {"PortIP=10.9.0.1", "PortName=IP_10.9.0.1", "PrinterName=Lager 2", "PrinterLocation=Halle", "INF=/tmp/x.inf", "Drivername=Lager Treiber", "View=Copy"})
        Try
            Assert.True(start_01())
        Finally
            File.Delete(ini)
        End Try
        Assert.Equal("Lager 2", f.Printer_name.Text)
        Assert.Equal("Halle", f.Printer_location.Text)
        Assert.Equal("IP_10.9.0.1", f.Portname.Text)
        Assert.True(f.driver_install.Checked)
        Assert.Same(f.TabPage2, f.TabControl1.SelectedTab)

        Assert.True(cl_PI.read_printers())
        Assert.Equal("10.9.0.1", Printer_row("Lager")("IP"))
        ' The "(umgeleitet 1)" entry is skipped by read_printers and never gets a row.
        Assert.Null(Printer_row("Lager (umgeleitet 1)"))
        Assert.Same(dt_PrinterPort, f.DataGridView1.DataSource)
        ' Two printers share this driver and port, yet each combo table holds exactly one row for
        ' them.
        Assert.Equal(1, dt_combo_Driver.Select("Drivername = 'Lager Treiber'").Length)
        Assert.Equal(1, dt_combo_Port.Select("Port = 'IP_10.9.0.1'").Length)
        ' The tab is set back here because f is shared with the tests that run afterwards.
        f.TabControl1.SelectedTab = f.TabPage1
    End Sub

    <Fact>
    Public Sub Without_an_INI_the_INF_field_opens_only_while_its_box_is_ticked()
        ' A fresh form ensures that field states left over from an earlier test don't affect this
        ' one.
        f = New start
        Assert.True(start_01())
        Assert.False(f.Driver_inf.Enabled)
        Assert.False(f.Driver_inf_btn.Enabled)
        f.driver_install.Checked = True
        Assert.True(f.Driver_inf.Enabled And f.Driver_inf_btn.Enabled)
        f.driver_install.Checked = False
        Assert.False(f.Driver_inf.Enabled Or f.Driver_inf_btn.Enabled)
    End Sub

    <Fact>
    Public Sub The_instance_check_skips_processes_that_end_while_it_counts()
        Dim until As Date = Now.AddSeconds(3)
        ' The task starts very short-lived processes for three seconds, so some of them exit while
        ' Process_is_running is still counting. The count must stay 0 and no exception may escape.
        Dim spawner As Task = Task.Run(Sub()
                                           Do While Now < until
                                               Process.Start("sleep", "0.01")
                                               Threading.Thread.Sleep(5)
                                           Loop
                                       End Sub)
        Try
            Do While Now < until
                Assert.Equal(0, Class_h_environment.Process_is_running("keine_solche_anwendung"))
            Loop
        Finally
            ' Setting until to Now ends the spawner loop even when an assertion fails, because the
            ' lambda captures the variable itself. Waiting on the task keeps it from running into
            ' the next test.
            until = Now
            spawner.Wait()
        End Try
    End Sub

    <Fact>
    Public Sub Silent_start_without_an_INI_ends_at_once()
        vsilent = True
        Try
            ' In silent mode, start_01 returns False when there is no INI.
            Assert.False(start_01())
        Finally
            vsilent = False
        End Try
    End Sub

    <Fact>
    Public Sub The_INI_file_keeps_one_line_a_key()
        Dim ini As String = Path.GetTempFileName()
        File.WriteAllLines(ini, {"PortIP=1.2.3.4", "PrinterName=Alt"})
        Assert.True(Class_h.ini_schreiben(ini, "PrinterName", "Neu"))
        Assert.True(Class_h.ini_schreiben(ini, "INF", "c:\treiber\a=b.inf"))
        ' An existing key is replaced in its own line and a new key is added at the end. The '='
        ' inside the INF value is kept because only the first '=' splits a line.
        Assert.Equal({"PortIP=1.2.3.4", "PrinterName=Neu", "INF=c:\treiber\a=b.inf"}, File.ReadAllLines(ini))
        Assert.Equal("c:\treiber\a=b.inf", Class_h.ini_einlesen(ini, "INF"))
        Assert.Equal("", Class_h.ini_einlesen(ini, "View"))
        File.Delete(ini)
        ' A missing key and a missing file both return "".
        Assert.Equal("", Class_h.ini_einlesen(ini, "PortIP"))
    End Sub

    <Fact>
    Public Sub The_status_hides_when_its_timer_ticks()
        cl_PI.status_show("fertig", False)
        cl_PI.status_ausblenden(2)
        Assert.True(f.Timer_status_ausblenden.Enabled)
        ' status_ausblenden takes seconds, and 2 becomes an interval of 2000 ms.
        Assert.Equal(2000, f.Timer_status_ausblenden.Interval)
        Raise(f.Timer_status_ausblenden, "OnTick")
        Assert.Equal("", f.Status.Text)
        Assert.False(f.Timer_status_ausblenden.Enabled)
    End Sub

    <Fact>
    Public Sub An_IP_has_four_numbers_from_0_to_255()
        Assert.True(cl_PI.is_ip("192.168.0.255"))
        Assert.False(cl_PI.is_ip("192.168.0"))
        Assert.False(cl_PI.is_ip("192.168.0.1.5"))
        Assert.False(cl_PI.is_ip("192.168.x.1"))
        Assert.False(cl_PI.is_ip("192.168.0.256"))
        ' A part too large for an integer is refused with False and no exception.
        Assert.False(cl_PI.is_ip("1.2.3.99999999999"))
    End Sub

End Class
