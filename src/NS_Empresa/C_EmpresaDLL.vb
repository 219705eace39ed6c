Namespace NS_Empresa
Public Class C_EmpresaDLL
    Implements I_EmpresaDLL

    Friend Empresa_Seleccionada As String
    Friend Idioma As Integer

    ''' <summary>
    ''' ObrirAcc must run before ShowDialog because the form's Load queries BD.
    ''' </summary>
    Public Function SeleccioEmpresa(ByVal EmpresaActual As String, ByVal QuinIdioma As Integer) As String Implements I_EmpresaDLL.SeleccioEmpresa
        Dim form As New F_EmpresaSel

        Try
            'obrirem la connexió d'accés a dades
            ObrirAcc()

            form.EmpresaActual = EmpresaActual
            form.Idioma = QuinIdioma

            form.ShowDialog()
        Finally
            'tancarem la connexió d'accés a dades, també si no s'ha pogut obrir del tot
            TancarAcc()
        End Try
        ' Returns Nothing when the user closes the dialog without a choice.
        SeleccioEmpresa = form.objEmpresaDLL.Empresa_Seleccionada
    End Function
End Class
End Namespace
