Imports Mono.Data.Sqlite
Imports MultiEmpresa.NS_Empresa

' Proves de les feines de la DLL, cridada com ho fa un programa. Totes en una classe perquè
' comparteixen els fitxers de les rutes fixes i el diàleg, i així no corren mai alhora.
Public Class T_EmpresaDLL
    Private Const RutaINI As String = "c:\calrenor\calrenor.ini"
    Private Const RutaLocal As String = "c:\calrenor\dadeslocals.mdb"
    Private Const NomBD As String = "empreses_proves.db"
    Private ReadOnly RutaBD As String = Path.GetFullPath(NomBD)

#Region " Dades "
    ' Empreses inserides fora d'ordre de nom; la primera línia de l'INI és la base de dades
    Public Sub New()
        File.Delete(RutaBD)
        Using BD As New SqliteConnection("Data Source=" & RutaBD)
            BD.Open()
            Using CMD As SqliteCommand = BD.CreateCommand()
                CMD.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EMPRESES.sql"))
                CMD.ExecuteNonQuery()

                CMD.CommandText = "INSERT INTO EMPRESES (NIF_EMP, RAO_SOCIAL_EMP) VALUES (@nif, @rao)"
                For Each Empresa As Object() In {New Object() {"B2", "Beta"}, New Object() {"C3", "Alfa"}, New Object() {"A1", "Gamma"}, New Object() {DBNull.Value, "Delta"}}
                    CMD.Parameters.Clear()
                    CMD.Parameters.AddWithValue("@nif", Empresa(0))
                    CMD.Parameters.AddWithValue("@rao", Empresa(1))
                    CMD.ExecuteNonQuery()
                Next
            End Using
        End Using

        File.WriteAllText(RutaINI, RutaBD & vbLf & "no_hi_es.db" & vbLf)
        File.WriteAllText(RutaLocal, "")
    End Sub

    ' Obre el diàleg per SeleccioEmpresa i, un cop obert, hi fa Accio
    Private Function Seleccionar(ByVal EmpresaActual As String, ByVal Accio As Action(Of DataGridView)) As String
        Dim Rellotge As New Timer

        Rellotge.Interval = 100
        AddHandler Rellotge.Tick, Sub()
                                      Dim Form As Form = Application.OpenForms("F_EmpresaSel")
                                      If Form Is Nothing OrElse Not Form.Visible Then Exit Sub
                                      Rellotge.Stop()
                                      Accio(CType(Form.Controls("G_EmpresaSel"), DataGridView))
                                  End Sub
        Rellotge.Start()
        Try
            Return New C_EmpresaDLL().SeleccioEmpresa(EmpresaActual, 0)
        Finally
            Rellotge.Dispose()
        End Try
    End Function

    ' Fitxers que el procés té oberts amb aquest nom
    Private Function Oberts(ByVal Nom As String) As String
        Dim Info As New ProcessStartInfo("find", "/proc/" & Process.GetCurrentProcess().Id & "/fd -lname *" & Nom)

        Info.UseShellExecute = False
        Info.RedirectStandardOutput = True
        Return Process.Start(Info).StandardOutput.ReadToEnd()
    End Function
#End Region

#Region " Feines "
    <Fact>
    Public Sub DobleClic_RetornaElNifDeLaFila()
        Dim Columnes As String = ""
        Dim NIF As String = Seleccionar("", Sub(Graella)
                                                Dim DobleClic As Reflection.MethodInfo = GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

                                                Columnes = Graella.Columns(0).HeaderText & "," & Graella.Columns(1).HeaderText
                                                ' Un doble clic a la capçalera (fila -1) no tria la fila actual. La graella de Mono
                                                ' no l'envia, la de .NET sí: el passem directament al diàleg
                                                Graella.FindForm().GetType().GetMethod("G_EmpresaSel_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Graella.FindForm(), New Object() {Graella, New DataGridViewCellEventArgs(0, -1)})
                                                Graella.CurrentCell = Graella.Rows(1).Cells(0)
                                                DobleClic.Invoke(Graella, New Object() {New DataGridViewCellEventArgs(0, 1)})
                                            End Sub)

        Assert.Equal("Codi,Empresa", Columnes)
        Assert.Equal("B2", NIF)
    End Sub

    <Fact>
    Public Sub EmpresaActual_EsLaFilaVerda()
        Dim Verdes As New List(Of String)
        Dim Pintar As Action(Of DataGridView) = Sub(Graella)
                                                    AddHandler Graella.CellFormatting, Sub(s, e)
                                                                                           If e.CellStyle.BackColor = Drawing.Color.LightGreen Then Verdes.Add(Graella.Rows(e.RowIndex).Cells(0).Value.ToString())
                                                                                       End Sub
                                                    Graella.Refresh()
                                                    Graella.FindForm().Close()
                                                End Sub

        Seleccionar("C3", Pintar)
        Assert.Equal({"C3"}, Verdes.Distinct())

        ' Sense empresa actual, la fila de NIF nul és la marcada
        Verdes.Clear()
        Seleccionar(Nothing, Pintar)
        Assert.Equal({""}, Verdes.Distinct())
    End Sub

    <Fact>
    Public Sub TancarSenseTriar_RetornaNothing_IAcabaLAcces()
        Dim ObertDurant As String = ""

        Assert.Null(Seleccionar("B2", Sub(Graella)
                                          ObertDurant = Oberts(NomBD)
                                          Graella.FindForm().Close()
                                      End Sub))
        Assert.NotEqual("", ObertDurant)
        Assert.Equal("", Oberts(NomBD))
    End Sub

    <Fact>
    Public Sub FitxersQueFalten_ArribenComExcepcio()
        ' Sense la base de dades local, la d'empreses tampoc no queda oberta
        File.Delete(RutaLocal)
        Assert.ThrowsAny(Of SqliteException)(Function() New C_EmpresaDLL().SeleccioEmpresa("", 0))
        Assert.Equal("", Oberts(NomBD))

        File.WriteAllText(RutaINI, Path.GetFullPath("no_hi_es.db"))
        Assert.ThrowsAny(Of SqliteException)(Function() New C_EmpresaDLL().SeleccioEmpresa("", 0))

        File.Delete(RutaINI)
        Assert.Throws(Of FileNotFoundException)(Function() New C_EmpresaDLL().SeleccioEmpresa("", 0))
    End Sub
#End Region
End Class
