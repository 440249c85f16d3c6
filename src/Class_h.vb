Imports System.IO

Public Class Class_h

    ' The text of the last error, for callers that only get False back.
    Public Shared error_description As String = ""

    ''' <summary>
    ''' The folder of the program file, ending in a separator so that a file name can be appended.
    ''' </summary>
    Public Shared Function programm_verzeichnis() As String
        programm_verzeichnis = ""
        Try
            programm_verzeichnis = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & Path.DirectorySeparatorChar
        Catch ex As Exception
            error_description = Err.Description
        End Try
    End Function

    ''' <summary>
    ''' The program's file name without extension, as process names carry it.
    ''' </summary>
    Public Shared Function programm_datei() As String
        programm_datei = ""
        Try
            programm_datei = Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Catch ex As Exception
            error_description = Err.Description
        End Try
    End Function

    ''' <summary>
    ''' The value of the line "key=value"; "" when the file or the key is missing.
    ''' </summary>
    Public Shared Function ini_einlesen(xdatei As String, xkey As String) As String
        ini_einlesen = ""
        Try
            If Not class_h_file.exists(xdatei) Then Exit Function
            For Each xline As String In File.ReadAllLines(xdatei, System.Text.Encoding.Default)
                If ini_zeile_ist(xline, xkey) Then Return Mid(xline, InStr(xline, "=") + 1)
            Next
        Catch ex As Exception
            error_description = Err.Description
        End Try
    End Function

    ''' <summary>
    ''' Replaces the line "key=value" or appends it; the file is created when it is missing.
    ''' </summary>
    Public Shared Function ini_schreiben(xdatei As String, xkey As String, xvalue As String) As Boolean
        ini_schreiben = False
        Try
            Dim xlines As New List(Of String)
            If class_h_file.exists(xdatei) Then xlines.AddRange(File.ReadAllLines(xdatei, System.Text.Encoding.Default))

            Dim i As Integer = xlines.FindIndex(Function(xline) ini_zeile_ist(xline, xkey))
            If i >= 0 Then
                xlines(i) = xkey & "=" & xvalue
            Else
                xlines.Add(xkey & "=" & xvalue)
            End If

            File.WriteAllLines(xdatei, xlines, System.Text.Encoding.Default)
            Return True
        Catch ex As Exception
            error_description = Err.Description
        End Try
    End Function

    ' True when the line is "key=value" for this key; keys compare case-insensitively.
    Private Shared Function ini_zeile_ist(xline As String, xkey As String) As Boolean
        Dim p As Integer = InStr(xline, "=")
        Return p > 0 AndAlso LCase(Trim(Left(xline, p - 1))) = LCase(xkey)
    End Function

    Public Shared Function instr_count(xtext As String, xsuch As String) As Integer
        instr_count = 0
        If xsuch = "" Then Exit Function
        Dim p As Integer = InStr(xtext, xsuch)
        While p > 0
            instr_count = instr_count + 1
            p = InStr(p + Len(xsuch), xtext, xsuch)
        End While
    End Function

End Class

Public Class class_h_directory

    Public Shared Function exists(xverzeichnis As String) As Boolean
        exists = False
        Try
            If Directory.Exists(xverzeichnis) Then exists = True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Never throws: on failure returns False and stores the message in Class_h.error_description.
    ''' </summary>
    Public Shared Function delete(xverzeichnis As String, xrecursive As Boolean) As Boolean
        delete = False
        Try
            Directory.Delete(xverzeichnis, xrecursive)
            Return True
        Catch ex As Exception
            Class_h.error_description = Err.Description
        End Try
    End Function

End Class

Public Class class_h_db

    ''' <summary>
    ''' Opens Allgemein.v_db for v_db_typ 1 (Access file v_db_name) or 2 (SQL Server). Never
    ''' throws: on failure returns False and stores the message in Class_h.error_description.
    ''' </summary>
    Public Shared Function db_open() As Boolean
        db_open = False
        Try
            Select Case Allgemein.v_db_typ
                Case 1
                    Allgemein.v_db.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Allgemein.v_db_name
                Case 2
                    Allgemein.v_db.ConnectionString = "Provider=SQLOLEDB;Data Source=" & Allgemein.v_db_server & ";Initial Catalog=" & Allgemein.v_db_name & ";User ID=" & Allgemein.v_db_user & ";Password=" & Allgemein.v_db_pwd
                Case Else
                    Class_h.error_description = "Datenbanktyp " & Allgemein.v_db_typ & " ist unbekannt."
                    Exit Function
            End Select

            Allgemein.v_db.Open()
            Return True
        Catch ex As Exception
            Class_h.error_description = Err.Description
        End Try
    End Function

    Public Shared Sub db_close()
        Try
            Allgemein.v_db.Close()
        Catch ex As Exception
            Class_h.error_description = Err.Description
        End Try
    End Sub

End Class
