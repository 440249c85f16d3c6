' Writes one log entry to a semicolon-separated text file and, for errors, to the Windows event
' log, with each channel switched by its own flag. Failures in either channel are swallowed so
' that logging never interrupts the caller.
Imports System.IO
Imports System.Text
Imports System.Diagnostics

Public Class Class_h_log
    Public Shared Sub write_log(xEventlog As Boolean, xLogFile As Boolean, xTable As Boolean, xerror As Boolean, xsource As String, xaktion As String, xdescription As String)
        If xLogFile = True Then
            Try
                ' Line layout: timestamp, computer, user, Error or Info, source, action and
                ' description, each followed by a semicolon.
                Dim logtext As String = Format(Now, "ddMMyyyy HH:mm:ss") & ";"
                logtext = logtext & Class_h_environment.computer() & ";"
                logtext = logtext & Class_h_environment.User() & ";"
                If xerror = True Then
                    logtext = logtext & "Error;"
                Else
                    logtext = logtext & "Info;"
                End If

                logtext = logtext & xsource & ";"
                logtext = logtext & xaktion & ";"
                logtext = logtext & xdescription & ";"

                ' Append mode creates the file if needed and adds to its end; FileShare.Write lets
                ' other writers open the same file meanwhile.
                Dim fsStream As New System.IO.FileStream(Allgemein.vlog_file_name, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.Write)
                'Set up a stream writer for adding text
                Dim swStreamWriter As New System.IO.StreamWriter(fsStream, System.Text.Encoding.Default)

                ' Write the text from the varlog
                swStreamWriter.WriteLine(logtext)

                'Close the stream writer
                swStreamWriter.Close()
                'Close the file stream
                fsStream.Close()
            Catch ex As Exception
            End Try
        End If 'LogFile

        'Eventlog
        Try
            ' Info entries never reach the event log, whatever xEventlog says.
            If xerror = True Then
                If xEventlog = True Then
                    EventLog.WriteEntry("BRAMETOR_Update", xaktion & vbNewLine & vbNewLine & xdescription, EventLogEntryType.Error)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
