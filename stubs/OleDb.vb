' STAND-IN: no és el proveïdor OleDb de veritat. Mono no té OleDb i el proveïdor Jet només és de
' Windows, així que fora de Windows aquestes classes passen les ordres a SQLite (Mono.Data.Sqlite):
' el "Data Source" de la cadena de connexió és un fitxer SQLite i l'SQL s'executa tal com ve.
' Només hi ha els membres que fa servir MultiEmpresa.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

Friend Class OleDbConnection
    Implements IDisposable

    Public ConnectionString As String
    Friend Connexio As SqliteConnection

    '  Obrim el fitxer del "Data Source"; si no hi és, falla com amb Jet
    Public Sub Open()
        Dim Cadena As New Common.DbConnectionStringBuilder
        Dim CadenaSqlite As New SqliteConnectionStringBuilder

        Cadena.ConnectionString = ConnectionString
        CadenaSqlite.DataSource = CStr(Cadena("Data Source"))
        CadenaSqlite.FailIfMissing = True

        Connexio = New SqliteConnection(CadenaSqlite.ConnectionString)
        Connexio.Open()
    End Sub

    Public Sub Close()
        If Not Connexio Is Nothing Then Connexio.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

    Public Function CreateCommand() As OleDbCommand
        Dim CMD As New OleDbCommand

        CMD.Connection = Me
        Return CMD
    End Function
End Class

Friend Class OleDbCommand
    Friend Connection As OleDbConnection
    Public CommandText As String
End Class

Friend Class OleDbDataAdapter
    Implements IDisposable

    Public SelectCommand As OleDbCommand

    Public Function Fill(ByVal taula As DataTable) As Integer
        Using CMD As New SqliteCommand(SelectCommand.CommandText, SelectCommand.Connection.Connexio), DA As New SqliteDataAdapter(CMD)
            Return DA.Fill(taula)
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

' M_Connexio només en declara un
Friend Class OleDbDataReader
End Class

End Namespace
