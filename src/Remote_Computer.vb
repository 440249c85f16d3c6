' Sets the target computer for printer reads: a typed name is checked by opening a WMI connection,
' stored in vComputer, shown in red, and then printers are read. Closing without a usable name
' falls back to the local computer ".".
Imports Microsoft.Win32
Imports PrinterInstall.Allgemein

Public Class Remote_Computer

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If Len(Computername.Text) > 0 Then
            Try
                ' Only reachability is tested, and the returned object is discarded; any exception
                ' rejects the name and leaves vComputer unchanged.
                GetObject("winmgmts:\\" & Computername.Text)
            Catch ex As Exception
                MsgBox("Auf den Computer '" & Computername.Text & "' kann nicht zugegriffen werden (WMI).", MsgBoxStyle.Critical, "Remote Computer")

                Exit Sub
            End Try

            vComputer = Computername.Text
            f.RadioButton2.Checked = True
            f.Remote_Computer.Text = vComputer
            f.Remote_Computer.ForeColor = Color.Red
        Else
            MsgBox("Es wurde kein Computername eingegeben.", MsgBoxStyle.Critical, "Remote Computer")
            Computername.Focus()
            Exit Sub
        End If
        Close()

        'read printers
        Dim objClass As New Class_PrinterInstall
        objClass.read_printers()
    End Sub

    Private Sub Remote_Computer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try


            ' Runs on every close, including after a successful click; an empty or "." vComputer
            ' selects RadioButton1 again and stores "." for later reads.
            If vComputer = "" Or vComputer = "." Then
                f.RadioButton1.Checked = True
                f.Remote_Computer.ForeColor = Color.DarkGray
                vComputer = "."
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
