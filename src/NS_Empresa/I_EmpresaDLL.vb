Namespace NS_Empresa
' Contracte que fan servir els programes que criden la DLL
Public Interface I_EmpresaDLL
    Function SeleccioEmpresa(ByVal EmpresaActual As String, ByVal QuinIdioma As Integer) As String
End Interface
End Namespace
