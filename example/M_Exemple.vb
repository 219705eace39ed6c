' Exemple d'un programa que crida la DLL: M_Exemple [NIF de l'empresa actual]
Module M_Exemple
    <STAThread()>
    Sub Main(ByVal args() As String)
        Dim objEmpresaDLL As MultiEmpresa.NS_Empresa.I_EmpresaDLL = New MultiEmpresa.NS_Empresa.C_EmpresaDLL
        Dim EmpresaActual As String = ""

        If args.Length > 0 Then EmpresaActual = args(0)

        ' Escrivim el NIF triat (buit si es tanca sense triar)
        Console.WriteLine(objEmpresaDLL.SeleccioEmpresa(EmpresaActual, 0))
    End Sub
End Module
