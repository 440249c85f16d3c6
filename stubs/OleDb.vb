' STAND-IN for System.Data.OleDb.OleDbConnection: Mono leaves OLE DB unimplemented (its constructor
' throws), and the providers it would load (Jet for Access, SQLOLEDB for SQL Server) are Windows
' components. The module Allgemein creates the connection at start; main sets v_db_typ to 0, so it
' is never opened. Open always refuses, so class_h_db.db_open reports the error.
Namespace OleDb

    Public Class OleDbConnection

        Public Property ConnectionString As String = ""

        Public Sub Open()
            Throw New NotSupportedException("OLE DB ist auf diesem System nicht verfügbar.")
        End Sub

        Public Sub Close()
        End Sub

    End Class

End Namespace
