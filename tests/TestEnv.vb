Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests share the program's module state and its form, as one running program does, and a
''' registry of their own (MONO_REGISTRY_PATH) that holds printers and ports as Windows keeps them.
''' </summary>
Friend Module TestEnv

    Friend Const Printers_key As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Print\Printers"
    Friend Const Ports_key As String = "SYSTEM\CurrentControlSet\Control\Print\Monitors\Standard TCP/IP Port\Ports"

    Private started As Boolean

    Friend Sub Start()
        If started Then Return
        started = True
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "PrinterInstall.Tests." & Guid.NewGuid().ToString("N")))
        vService_Spooler_Restart_Timeout = 0
        Assert.True(start_05())
    End Sub

    Friend Sub Printer_put(xname As String, xport As String, xdriver As String)
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(Printers_key & "\" & xname)
            k.SetValue("Port", xport)
            k.SetValue("Printer Driver", xdriver)
        End Using
    End Sub

    Friend Sub Port_put(xname As String, xip As String)
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(Ports_key & "\" & xname)
            k.SetValue("HostName", xip)
        End Using
    End Sub

    ''' <summary>The printer's row after read_printers, or Nothing.</summary>
    Friend Function Printer_row(xname As String) As DataRow
        Dim rows() As DataRow = dt_PrinterPort.Select("Printername = '" & xname & "'")
        If rows.Length = 0 Then Return Nothing
        Return rows(0)
    End Function

    ''' <summary>Raises a control's event as a user's click or a timer's tick does.</summary>
    Friend Sub Raise(xobject As Object, xmethod As String)
        xobject.GetType().GetMethod(xmethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(EventArgs)}, Nothing).Invoke(xobject, New Object() {EventArgs.Empty})
    End Sub

End Module
