' Lets the user pick a company from a read-only grid and hands its NIF back through objEmpresaDLL.
' On load, the grid is filled from the EMPRESES table through the shared connection M_Connexio.BD.
' Double-clicking a data row stores that row's NIF_EMP and closes the form. While painting, the
' row whose NIF equals EmpresaActual gets a light green background. Closing runs Finalitzar, which
' disposes the adapter, table and binding source.
Option Explicit On
Option Strict On
Option Infer Off

Imports System
Imports System.Windows.Forms
Imports System.ComponentModel

Imports System.Data.OleDb
Imports M_Interfaces


Public Class F_EmpresaSel
    Implements IForms

#Region " Camps que gestiona la Interface "
    Private DA_EmpresaSel As New OleDbDataAdapter
    Private DT_EmpresaSel As New DataTable
    Private BS_EmpresaSel As New BindingSource
#End Region

#Region " Camps propis i objectes externs "
    ''' <summary>
    ''' A fresh instance owned by this form; the caller reads the chosen NIF from its
    ''' Empresa_Seleccionada after the dialog closes.
    ''' </summary>
    Public objEmpresaDLL As New NS_Empresa.C_EmpresaDLL

    Friend Idioma As Integer
    ''' <summary>
    ''' Set by the caller before the form is shown; CellFormatting compares it with each row's NIF.
    ''' </summary>
    Friend EmpresaActual As String
#End Region


#Region " Creació i Destrucció "
    ' Creació
    Private Sub F_EmpresaSel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        G_EmpresaSel_Init()

        Carregar_Form(Me, Nothing)
    End Sub

    ' Destrucció
    Private Sub F_EmpresaSel_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Finalitzar()
    End Sub
#End Region


#Region " Grids "
    Private Sub G_EmpresaSel_Init()
        Dim CMD_EmpresaSel As OleDbCommand

        ' BD is Nothing until ObrirAcc has run, so loading the form earlier fails here.
        CMD_EmpresaSel = M_Connexio.BD.CreateCommand()
        CMD_EmpresaSel.CommandText = CEmpresaSel()

        DA_EmpresaSel.SelectCommand = CMD_EmpresaSel
        DA_EmpresaSel.Fill(DT_EmpresaSel)

        BS_EmpresaSel.DataSource = DT_EmpresaSel

        With G_EmpresaSel
            .DataSource = BS_EmpresaSel

            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True

            ' Columns(0) and Columns(1) below exist only because columns are generated from the
            ' two SELECT fields, in query order with NIF_EMP first.
            .AutoGenerateColumns = True
            .AllowUserToOrderColumns = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = True
            .ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Raised
            .RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
            .AutoResizeColumns()

            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False

            'Assignar el camp que es mostrarà a la grid
            With .Columns(0)
                .DataPropertyName = "NIF_EMP" 'camp de DT_EmpresaSel que es mostrarà
                .HeaderText = "Codi"
            End With

            With .Columns(1)
                .DataPropertyName = "RAO_SOCIAL_EMP" 'camp de DT_EmpresaSel que es mostrarà
                .HeaderText = "Empresa"
            End With
        End With

    End Sub

    Private Function CEmpresaSel() As String
        CEmpresaSel = "SELECT NIF_EMP, RAO_SOCIAL_EMP FROM EMPRESES ORDER BY RAO_SOCIAL_EMP"
    End Function

    ''' <summary>
    ''' The NIF is read through BS_EmpresaSel.Current rather than e.RowIndex; the clicked row
    ''' becomes current, and Current returns its DataRowView even after the user re-sorts the grid.
    ''' </summary>
    Private Sub G_EmpresaSel_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles G_EmpresaSel.CellDoubleClick
        Dim StrNifEmp As String

        ' Un doble clic a la capçalera (fila -1) no tria cap empresa
        If e.RowIndex < 0 Then Exit Sub

        ' Carreguem en el camp
        StrNifEmp = CType(BS_EmpresaSel.Current, DataRowView).Item("NIF_EMP").ToString

        ' If the dialog closes without a double-click on a row, this stays Nothing.
        objEmpresaDLL.Empresa_Seleccionada = StrNifEmp

        ' Closing ends ShowDialog in SeleccioEmpresa, which then reads Empresa_Seleccionada.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs for every painted cell, so all cells of the matching row are coloured, not only the NIF
    ''' cell.
    ''' </summary>
    Private Sub G_EmpresaSel_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles G_EmpresaSel.CellFormatting
        Dim _StrNifEmp As Object
        Dim StrNifEmp As String

        ' Carreguem en el camp
        _StrNifEmp = G_EmpresaSel.Rows(e.RowIndex).Cells("NIF_EMP").Value
        ' A DBNull NIF leaves "", and in Visual Basic "" equals Nothing, so such a row is also
        ' highlighted when EmpresaActual is empty or unset.
        StrNifEmp = ""
        If Not _StrNifEmp Is DBNull.Value Then
            Try
                StrNifEmp = CType(_StrNifEmp, String)
            Catch ex As Exception
                ' A value that cannot be converted to String leaves the cell with its default
                ' style.
                Exit Sub
            End Try
        End If

        If StrNifEmp = EmpresaActual Then
            e.CellStyle.BackColor = Drawing.Color.LightGreen
        End If
    End Sub


#End Region

#Region " Implementacio de la Interfaces "
    Private Sub RefrescarCamps() Implements M_Interfaces.IForms.Refrescar
    End Sub

    Private Sub GuardarCamps(ByVal registre As System.Data.DataRow) Implements M_Interfaces.IForms.Guardar
    End Sub

    Private Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
    End Sub

    ''' <summary>
    ''' objEmpresaDLL is not released here, so the selection stays readable after the form closes.
    ''' </summary>
    Private Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        ' Alliberar el BindingSource
        BS_EmpresaSel.Dispose()
        BS_EmpresaSel = Nothing

        ' Alliberar el DataTable
        DT_EmpresaSel.Dispose()
        DT_EmpresaSel = Nothing

        ' Alliberar el DataAdapter
        DA_EmpresaSel.Dispose()
        DA_EmpresaSel = Nothing

        Dispose()
    End Sub
#End Region

End Class
