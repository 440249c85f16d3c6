' Wraps System.IO file and path calls so that each helper returns a plain value instead of
' throwing, with False, 0 or an empty string standing for failure. Only copy reports errors: it
' stores the message in Class_h.error_description, can show a message box and can write a log line
' through Class_h_log.write_log.
Imports System.IO

Public Class class_h_file

    Public Shared Function exists(xdatei As String) As Boolean
        exists = False
        Try
            If File.Exists(xdatei) Then exists = True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function copy(xdatei_source As String, xdatei_destination As String, xoverwrite As Boolean, xsilent As Boolean, xcaption As String, xlog As Boolean) As Boolean
        copy = False
        Try
            ' With xoverwrite False, an existing destination makes File.Copy throw, which lands in
            ' the Catch and returns False.
            File.Copy(xdatei_source, xdatei_destination, xoverwrite)
            Return True
        Catch ex As Exception
            copy = False

            Class_h.error_description = Err.Description

            If xsilent = False Then
                MsgBox("Beim Kopieren der Datei '" & xdatei_source & "' nach '" & xdatei_destination & "' ist ein Fehler aufgetreten (" & Err.Description & ").", MsgBoxStyle.Critical, xcaption)
            End If

            If xlog = True Then
                ' Passes the global log switches through and marks the entry as an error.
                Class_h_log.write_log(Allgemein.vlog_eventlog, Allgemein.vlog_file, Allgemein.vlog_table, True, "file.copy()", xdatei_source & " -> " & xdatei_destination, Err.Description)
            End If
        End Try
    End Function


    Public Shared Function directory_get(xdatei As String) As String
        directory_get = ""
        Try
            ' A path that class_h_directory.exists accepts is returned as is; otherwise its parent
            ' is taken, so C:\data\a.txt gives C:\data.
            If class_h_directory.exists(xdatei) = True Then
                directory_get = xdatei
                Exit Function
            End If
        Catch ex As Exception
        End Try

        Try
            directory_get = Path.GetDirectoryName(xdatei)
        Catch ex As Exception
        End Try
    End Function

    Public Function size_get_to_text(xdatei As String) As String
        Dim xfile_size As Long = size_get(xdatei)

        ' Dividing gives a Double that is rounded back into the Long, so 1536 bytes become 2 kB
        ' and anything up to 512 bytes becomes 0. A result of 0 returns an empty string, as does a
        ' missing file.
        xfile_size = xfile_size / 1024
        If xfile_size < 1024 Then
            If xfile_size = 0 Then
                size_get_to_text = ""
            Else
                size_get_to_text = xfile_size & " kB"
            End If
        Else
            ' From 1024 kB on, the value is shown in MB with one decimal: 2000 kB gives 1.953,
            ' formatted as 2.0 MB.
            size_get_to_text = Format(xfile_size / 1024, "0.0") & " MB"
        End If
    End Function

    Public Function size_get(xdatei As String) As Long
        Try
            Dim xfile_info As New System.IO.FileInfo(xdatei)
            Return xfile_info.Length
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Shared Function extension_get(xdatei As String) As String
        extension_get = ""
        Try
            extension_get = Path.GetExtension(xdatei)
        Catch ex As Exception
            extension_get = ""
        End Try
    End Function

    Public Shared Function filename_get(xdatei As String) As String
        filename_get = ""
        Try
            filename_get = Path.GetFileName(xdatei)
        Catch ex As Exception
            filename_get = ""
        End Try
    End Function

    Public Shared Function filename_without_extension_get(xdatei As String) As String
        filename_without_extension_get = ""
        Try
            filename_without_extension_get = Path.GetFileNameWithoutExtension(xdatei)
        Catch ex As Exception
            filename_without_extension_get = ""
        End Try
    End Function

End Class
