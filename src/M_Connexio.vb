' Opens and closes the two OLE DB connections the forms use. BD takes its database path from the
' first line of a fixed INI file, and DL points to a fixed local database file. ObrirAcc must run
' before any form builds commands on BD. TancarAcc closes whichever connections exist.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Data.OleDb
Imports System.IO

Module M_Connexio
    ' Objectes d'accés a dades
    Friend BD As OleDbConnection
    Friend DL As OleDbConnection
    Private CMDR As OleDbCommand
    Private DR As OleDbDataReader
    Private SQL As String

    ' Constants
    Private Const String_ACC As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
    Private Const RutaINI As String = "c:\calrenor\calrenor.ini"

    ' Altres
    Friend Versio As String = "1.00"

    '  Obrim l'accés a dades
    Friend Sub ObrirAcc()
        Dim StrBD As String = String_ACC & RutaACC(RutaINI)

        ' Base de dades
        BD = New OleDbConnection
        BD.ConnectionString = StrBD
        BD.Open()

        ' Base de dades local
        DL = New OleDbConnection
        StrBD = String_ACC & "c:\calrenor\dadeslocals.mdb"
        DL.ConnectionString = StrBD
        DL.Open()
    End Sub

    '  Tanquem l'accés a dades
    Friend Sub TancarAcc()
        ' The Nothing checks let this run in a Finally block even when ObrirAcc failed before
        ' creating a connection.
        If Not BD Is Nothing Then
            BD.Close()
            BD.Dispose()
        End If

        If Not DL Is Nothing Then
            DL.Close()
            DL.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Reads lines until an empty one and returns the first. For example, a first line holding a
    ''' database path, followed by a blank line, yields that path.
    ''' </summary>
    Friend Function RutaACC(ByVal INI_Ruta As String) As String
        ' INI_Ruta: Ruta del fitxer "calrenor.ini"

        Dim SR As StreamReader
        Dim INI_Info As String
        Dim intI As Integer
        Dim StrINI As String

        ' Definim el lector
        SR = New StreamReader(INI_Ruta)

        StrINI = ""

        Do
            ' Llegim els valors
            INI_Info = SR.ReadLine()
            intI = intI + 1

            Select Case intI
                Case 1
                    StrINI = INI_Info
            End Select

            ' At end of file ReadLine returns Nothing, which Visual Basic treats as equal to "",
            ' so the loop also stops there.
            If INI_Info = "" Then Exit Do
        Loop

        SR.Close()

        Return StrINI
    End Function
End Module
