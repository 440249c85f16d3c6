' STAND-IN, not WMI. Windows Management Instrumentation is a Windows service reached through COM;
' neither exists off Windows. GetObject("winmgmts:...") of the program finds this module before
' Microsoft.VisualBasic's GetObject. It carries only the classes and members the program calls,
' late-bound, and keeps their state where Windows keeps it, in the registry that Mono emulates:
' printers, TCP/IP ports and drivers under HKLM, connections and the default printer under HKCU.
' The spooler's state lives in memory. Only this machine is reachable (".", localhost or its name).
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Public Module Wmi

    Friend Const Printers_key As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Print\Printers"
    Friend Const Ports_key As String = "SYSTEM\CurrentControlSet\Control\Print\Monitors\Standard TCP/IP Port\Ports"
    Friend Const Drivers_key As String = "SYSTEM\CurrentControlSet\Control\Print\Environments\{0}\Drivers\Version-3"
    Friend Const Connections_key As String = "Printers\Connections"
    Friend Const Windows_key As String = "Software\Microsoft\Windows NT\CurrentVersion\Windows"

    Friend Spooler_state As String = "Running"

    ''' <summary>
    ''' winmgmts:\\COMPUTER, winmgmts:{...}!\\COMPUTER\root\cimv2 (also with //) give the services,
    ''' winmgmts:{...}!\\COMPUTER\root\default:StdRegProv the registry provider.
    ''' </summary>
    Public Function GetObject(PathName As String) As Object
        Dim m As Match = Regex.Match(PathName, "^winmgmts:(\{[^}]*\}!)?[\\/]{2}([^\\/]+)([\\/]root[\\/](cimv2|default:StdRegProv))?$", RegexOptions.IgnoreCase)
        If Not m.Success Then Throw New ArgumentException("Ungültige Syntax: " & PathName)

        Dim computer As String = m.Groups(2).Value
        If Not (computer = "." OrElse LCase(computer) = "localhost" OrElse LCase(computer) = LCase(Environment.MachineName)) Then
            Throw New IOException("Der RPC-Server ist nicht verfügbar (" & computer & ").")
        End If

        If LCase(m.Groups(4).Value) = "default:stdregprov" Then Return New Wmi_StdRegProv
        Return New Wmi_Services(computer)
    End Function

    Friend Function Not_found() As Exception
        Return New Exception("Nicht gefunden")
    End Function

    ''' <summary>The name of the key's value that matches xname case-insensitively, as on Windows.</summary>
    Friend Function Value_name(k As RegistryKey, xname As String) As String
        For Each n As String In k.GetValueNames()
            If LCase(n) = LCase(xname) Then Return n
        Next
        Return xname
    End Function

    Friend Function Value_get(k As RegistryKey, xname As String) As String
        Return CStr(k.GetValue(Value_name(k, xname), ""))
    End Function

    Friend Sub Key_delete(hive As RegistryKey, xpath As String)
        If hive.OpenSubKey(xpath) Is Nothing Then Throw Not_found()
        hive.DeleteSubKeyTree(xpath)
    End Sub

    Friend Function Subkeys(hive As RegistryKey, xpath As String) As String()
        Dim k As RegistryKey = hive.OpenSubKey(xpath)
        If k Is Nothing Then Return New String() {}
        Using k
            Return k.GetSubKeyNames()
        End Using
    End Function

End Module

Public Class Wmi_Services

    Private ReadOnly computer As String

    Public Sub New(xcomputer As String)
        computer = xcomputer
    End Sub

    Public ReadOnly Property Security_ As New Wmi_Security

    ''' <summary>"Class" gives an empty object; "Class='key'" or "Class.Prop='key'" the existing one.</summary>
    Public Function [Get](xpath As String) As Object
        Dim m As Match = Regex.Match(xpath, "^(\w+)(?:\.(\w+))?(?:\s*=\s*'((?:[^'\\]|\\.)*)')?$")
        If Not m.Success Then Throw New ArgumentException("Ungültiger Objektpfad: " & xpath)

        If Not m.Groups(3).Success Then
            Select Case LCase(m.Groups(1).Value)
                Case "win32_printer" : Return New Wmi_Printer
                Case "win32_tcpipprinterport" : Return New Wmi_Port
                Case "win32_printerdriver" : Return New Wmi_Driver(computer)
            End Select
            Throw New ArgumentException("Ungültige Klasse: " & m.Groups(1).Value)
        End If

        Dim xprop As String = m.Groups(2).Value
        If xprop = "" Then xprop = If(LCase(m.Groups(1).Value) = "win32_printer", "DeviceID", "Name")
        Dim found As List(Of Object) = Instances(m.Groups(1).Value, xprop, Unescape(m.Groups(3).Value))
        If found.Count = 0 Then Throw Not_found()
        Return found(0)
    End Function

    ''' <summary>"Select * from Class [where Prop = 'value']".</summary>
    Public Function ExecQuery(xquery As String) As Object
        Dim m As Match = Regex.Match(xquery, "^\s*select\s+\*\s+from\s+(\w+)(?:\s+where\s+(\w+)\s*=\s*'((?:[^'\\]|\\.)*)')?\s*$", RegexOptions.IgnoreCase)
        If Not m.Success Then Throw New ArgumentException("Ungültige Abfrage: " & xquery)
        If m.Groups(2).Success Then Return Instances(m.Groups(1).Value, m.Groups(2).Value, Unescape(m.Groups(3).Value))
        Return Instances(m.Groups(1).Value, "", "")
    End Function

    Private Shared Function Unescape(xtext As String) As String
        Return Regex.Replace(xtext, "\\(.)", "$1")
    End Function

    Private Function Instances(xclass As String, xprop As String, xvalue As String) As List(Of Object)
        Dim all As New List(Of Object)
        Select Case LCase(xclass)
            Case "win32_printer"
                For Each n As String In Subkeys(Registry.LocalMachine, Printers_key)
                    all.Add(Wmi_Printer.Load(n))
                Next
                ' A connection is the printer whose DeviceID is its share, \\server\printer.
                For Each n As String In Subkeys(Registry.CurrentUser, Connections_key)
                    all.Add(New Wmi_Printer With {.DeviceID = Replace(n, ",", "\")})
                Next
            Case "win32_tcpipprinterport"
                For Each n As String In Subkeys(Registry.LocalMachine, Ports_key)
                    all.Add(Wmi_Port.Load(n))
                Next
            Case "win32_service"
                ' Only the spooler is listed here, so a query for any other service name finds
                ' nothing. On Windows, Win32_Service lists every installed service.
                all.Add(New Wmi_Service)
            Case Else
                Throw New ArgumentException("Ungültige Klasse: " & xclass)
        End Select
        If xprop = "" Then Return all
        Return all.FindAll(Function(o) LCase(CStr(CallByName(o, xprop, CallType.Get))) = LCase(xvalue))
    End Function

End Class

Public Class Wmi_Security
    Public Property impersonationlevel As Integer = 3
    Public ReadOnly Property Privileges As New Wmi_Privileges
End Class

Public Class Wmi_Privileges
    ''' <summary>
    ''' Empty body: no privilege is enabled, whereas AddAsString of SWbemPrivilegeSet on Windows
    ''' enables the named privilege for the connection.
    ''' </summary>
    Public Sub AddAsString(xname As String, Optional xenable As Boolean = True)
    End Sub
End Class

Public Class Wmi_Printer

    Public Property DeviceID As String = ""
    Public Property DriverName As String = ""
    Public Property PortName As String = ""
    Public Property Location As String = ""

    Friend Shared Function Load(xname As String) As Wmi_Printer
        Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(Printers_key & "\" & xname)
            Return New Wmi_Printer With {.DeviceID = xname, .PortName = Value_get(k, "Port"), .DriverName = Value_get(k, "Printer Driver"), .Location = Value_get(k, "Location")}
        End Using
    End Function

    Private ReadOnly Property Key As String
        Get
            Return Printers_key & "\" & DeviceID
        End Get
    End Property

    Public Function SpawnInstance_() As Object
        Return New Wmi_Printer
    End Function

    ''' <summary>0 creates or updates, 1 only updates, 2 only creates.</summary>
    Public Sub Put_(Optional iFlags As Integer = 0)
        Dim exists As Boolean = Registry.LocalMachine.OpenSubKey(Key) IsNot Nothing
        If iFlags = 1 And Not exists Then Throw Not_found()
        If iFlags = 2 And exists Then Throw New Exception("Das Objekt ist bereits vorhanden")
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(Key)
            k.SetValue("Port", PortName)
            k.SetValue("Printer Driver", DriverName)
            k.SetValue("Location", Location)
        End Using
    End Sub

    ''' <summary>The printer goes; for a connection (\\server\printer) the connection.</summary>
    Public Sub Delete_(Optional iFlags As Integer = 0)
        If Left(DeviceID, 2) = "\\" Then
            Key_delete(Registry.CurrentUser, Connections_key & "\" & Replace(DeviceID, "\", ","))
        Else
            Key_delete(Registry.LocalMachine, Key)
        End If
    End Sub

    Public Function SetDefaultPrinter() As Integer
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(Windows_key)
            k.SetValue("Device", DeviceID & ",winspool," & PortName)
        End Using
        Return 0
    End Function

    ''' <summary>0, or 183 when a printer of the new name exists.</summary>
    Public Function RenamePrinter(xnew_name As String) As Integer
        If Registry.LocalMachine.OpenSubKey(Printers_key & "\" & xnew_name) IsNot Nothing Then Return 183
        Dim p As Wmi_Printer = Load(DeviceID)
        Key_delete(Registry.LocalMachine, Key)
        p.DeviceID = xnew_name
        p.Put_(2)
        DeviceID = xnew_name
        Return 0
    End Function

    ''' <summary>0 for \\server\printer, 1801 (invalid printer name) otherwise.</summary>
    Public Function AddPrinterConnection(xshare As String) As Integer
        If Not Regex.IsMatch(xshare, "^\\\\[^\\]+\\[^\\]+$") Then Return 1801
        Registry.CurrentUser.CreateSubKey(Connections_key & "\" & Replace(xshare, "\", ",")).Close()
        Return 0
    End Function

End Class

Public Class Wmi_Port

    Public Property Name As String = ""
    Public Property HostAddress As String = ""
    Public Property PortNumber As Integer = 9100
    Public Property SNMPEnabled As Boolean
    Public Property SNMPDevIndex As Integer
    Public Property SNMPCommunity As String = ""
    Public Property Protocol As Integer = 1

    Friend Shared Function Load(xname As String) As Wmi_Port
        Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(Ports_key & "\" & xname)
            Return New Wmi_Port With {.Name = xname, .HostAddress = Value_get(k, "HostName"), .PortNumber = CInt(Val(Value_get(k, "PortNumber")))}
        End Using
    End Function

    Public Function SpawnInstance_() As Object
        Return New Wmi_Port
    End Function

    Public Sub Put_(Optional iFlags As Integer = 0)
        Dim exists As Boolean = Registry.LocalMachine.OpenSubKey(Ports_key & "\" & Name) IsNot Nothing
        If iFlags = 1 And Not exists Then Throw Not_found()
        If iFlags = 2 And exists Then Throw New Exception("Das Objekt ist bereits vorhanden")
        ' Only HostName and PortNumber are stored, and Load reads back only these two.
        ' SNMPEnabled, SNMPDevIndex, SNMPCommunity and Protocol are dropped, unlike Windows, which
        ' keeps them with the port.
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(Ports_key & "\" & Name)
            k.SetValue(Value_name(k, "HostName"), HostAddress)
            k.SetValue("PortNumber", PortNumber)
        End Using
    End Sub

    Public Sub Delete_()
        Key_delete(Registry.LocalMachine, Ports_key & "\" & Name)
    End Sub

End Class

Public Class Wmi_Driver

    Private ReadOnly computer As String

    Public Sub New(xcomputer As String)
        computer = xcomputer
    End Sub

    Public Property Name As String = ""
    Public Property DriverPath As String = ""
    Public Property Infname As String = ""
    Public Property SupportedPlatform As String = "Windows x64"
    Public Property Version As String = "3"

    ''' <summary>0 when the INF file names the driver, 87 when it does not, 2 when it is missing.</summary>
    Public Function AddPrinterDriver(xdriver As Object) As Integer
        Dim d As Wmi_Driver = CType(xdriver, Wmi_Driver)
        Dim xinf As String = d.Infname
        ' On another computer c:\... is that computer's share c$, where the program copied the files.
        If computer <> "." And LCase(Left(xinf, 3)) = "c:\" Then xinf = "\\" & computer & "\c$\" & Mid(xinf, 4)
        If Not File.Exists(xinf) Then Return 2
        If InStr(File.ReadAllText(xinf), """" & d.Name & """", CompareMethod.Text) = 0 Then Return 87

        ' Only an InfPath value is written. On Windows, AddPrinterDriver installs the driver's
        ' files from the INF through the spooler.
        Using k As RegistryKey = Registry.LocalMachine.CreateSubKey(String.Format(Drivers_key, d.SupportedPlatform) & "\" & d.Name)
            k.SetValue("InfPath", d.Infname)
        End Using
        Return 0
    End Function

End Class

Public Class Wmi_Service

    Public ReadOnly Property Name As String = "Spooler"

    Public ReadOnly Property State As String
        Get
            Return Spooler_state
        End Get
    End Property

    ''' <summary>
    ''' Only the state held in memory changes and 0 comes back at once. On Windows, StopService asks
    ''' the service control manager to stop the spooler process.
    ''' </summary>
    Public Function StopService() As Integer
        Spooler_state = "Stopped"
        Return 0
    End Function

    Public Function StartService() As Integer
        Spooler_state = "Running"
        Return 0
    End Function

End Class

''' <summary>The registry provider on HKLM (-2147483646) and HKCU (-2147483647): 0, or 1 for a missing key or value.</summary>
Public Class Wmi_StdRegProv

    Private Shared Function Open(hDefKey As Integer, xkey As String, xwritable As Boolean) As RegistryKey
        ' Any hive handle other than HKCU falls to HKLM, while StdRegProv on Windows also serves
        ' HKCR, HKU and HKCC through their own handles.
        Dim hive As RegistryKey = If(hDefKey = -2147483647, Registry.CurrentUser, Registry.LocalMachine)
        Return hive.OpenSubKey(xkey, xwritable)
    End Function

    Public Function EnumKey(hDefKey As Integer, sSubKeyName As String, ByRef sNames As Object) As Integer
        Using k As RegistryKey = Open(hDefKey, sSubKeyName, False)
            If k Is Nothing Then Return 1
            ' A key without subkeys gives an empty array here, where StdRegProv on Windows leaves
            ' sNames Null.
            sNames = k.GetSubKeyNames()
        End Using
        Return 0
    End Function

    Public Function GetStringValue(hDefKey As Integer, sSubKeyName As String, sValueName As String, ByRef sValue As Object) As Integer
        sValue = Nothing
        Using k As RegistryKey = Open(hDefKey, sSubKeyName, False)
            If k Is Nothing Then Return 1
            sValue = k.GetValue(Value_name(k, sValueName))
        End Using
        Return If(sValue Is Nothing, 1, 0)
    End Function

    Public Function SetStringValue(hDefKey As Integer, sSubKeyName As String, sValueName As String, sValue As String) As Integer
        Using k As RegistryKey = Open(hDefKey, sSubKeyName, True)
            If k Is Nothing Then Return 1
            k.SetValue(Value_name(k, sValueName), sValue)
        End Using
        Return 0
    End Function

End Class
