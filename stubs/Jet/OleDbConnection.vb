' Stand-in for System.Data.OleDb.OleDbConnection (Jet provider): opens a SQLite file at the .mdb path.
Public Class OleDbConnection
End Class
