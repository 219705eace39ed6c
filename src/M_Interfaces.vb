Option Explicit On
Option Strict On
Option Infer Off

' Fora del RootNamespace, perquè "Imports M_Interfaces" el troba des de l'espai global
Namespace Global
Public Module M_Interfaces
    ' Interface que implementen els formularis
    Public Interface IForms
        Sub Refrescar()
        Sub Guardar(ByVal registre As DataRow)
        Sub AplicarPermisos()
        Sub Finalitzar()
    End Interface

    '  Preparem el formulari: primer els permisos, després els camps
    Public Sub Carregar_Form(ByVal form As IForms, ByVal registre As DataRow)
        form.AplicarPermisos()
        form.Refrescar()
    End Sub
End Module
End Namespace
