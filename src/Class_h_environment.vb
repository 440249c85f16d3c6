' Reads machine, user and process information for other helpers, such as the log writer, which
' puts computer() and User() into each log line. Every lookup except specialfolder_system32 and
' Process_is_running catches exceptions and falls back to an empty string or False. Several
' functions are declared without a return type, so callers receive Object.
Imports Microsoft.Win32
Imports System.Security.Principal
Imports System.Threading

''' <summary>
''' Klasse mit verschiedenen Funktionen zum Auslesen von Systemvariablen/environment
''' </summary>
Public Class Class_h_environment

    Public Shared Function computer()
        Try
            Return My.Computer.Name
        Catch ex As Exception
            Return ""
        End Try
    End Function


    Public Shared Function User()
        Try
            Return Environment.UserName
        Catch ex As Exception
            Return ""
        End Try
    End Function


    Public Shared Function specialfolder_system32() As String
        specialfolder_system32 = Environment.GetFolderPath(Environment.SpecialFolder.System)
        ' Guarantees a trailing backslash so callers can append a file name directly.
        If Right(specialfolder_system32, 1) <> "\" Then specialfolder_system32 = specialfolder_system32 & "\"
    End Function


    Public Shared Function isAdmin() As Boolean
        Try
            ' The principal policy must be set to WindowsPrincipal first so that
            ' Thread.CurrentPrincipal can be cast to WindowsPrincipal for the role check.
            AppDomain.CurrentDomain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal)
            Return CType(Thread.CurrentPrincipal, WindowsPrincipal).IsInRole(WindowsBuiltInRole.Administrator)
        Catch ex As Exception
            Return False
        End Try
    End Function


    Public Shared Function EnvironmentVariable(xvariable As String)
        Try
            Return Environment.GetEnvironmentVariable(xvariable)
        Catch ex As Exception
            Return ""
        End Try
    End Function


    Public Shared Function OSVersion()
        Try
            Return Environment.OSVersion
        Catch ex As Exception
            Return ""
        End Try
    End Function


    Public Shared Function Domainname()
        Try
            Dim xstr_domainname As String = Environment.UserDomainName

            ' A domain name equal to the computer name is treated as no domain and returned as an
            ' empty string.
            If xstr_domainname = computer() Then
                Return ""
            Else
                Return xstr_domainname
            End If

        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Function Process_is_running(xprocess_name As String) As Integer
        Dim x_counter As Integer = 0
        'x_counter = 0 -> Prozess wurde nicht gefunden, > 0 = Prozess gestartet

        Dim process_lists() As Process

        process_lists = Process.GetProcesses

        For i = 0 To process_lists.GetUpperBound(0)
            Try
                ' The comparison ignores case, and ProcessName carries no .exe suffix, so pass the
                ' bare name; each matching instance adds one to the count.
                If LCase(xprocess_name) = LCase(process_lists(i).ProcessName) Then
                    x_counter = x_counter + 1
                End If
            Catch ex As Exception
                ' Ein inzwischen beendeter Prozess hat keinen Namen mehr und wird übersprungen.
            End Try
        Next i

        Return x_counter

    End Function

End Class
