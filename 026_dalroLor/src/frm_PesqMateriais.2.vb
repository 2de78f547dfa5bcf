' Holds a search form's state: four Boolean option flags, several DataSet and BindingSource pairs,
' and one EstoqueRepositorio built when the form is created. The constructor then builds the
' designer controls, and Dispose releases the designer components before handing off to the base
' form.
Option Explicit On

Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Filters
Imports Mivorio.Empresarial

Partial Public Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each flag starts as False.
    ''' </summary>
    Dim X_Pesquisa_Nome_Digitado As Boolean = False
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim X_Cod_Identificacao_OBS As Boolean = False
    Dim X_Exibir_Estoque As Boolean = False

''' <summary>
''' Every DataSet here has a matching BindingSource except Ds_Estoque_Filiais and
''' Ds_Estoque_Filiais_Total, which have none.
''' </summary>
Dim Ds_Estoque_Agregado As New DataSet()
Dim Bs_Estoque_Agregado As New BindingSource()

    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource()

    Private Ds_Estoque_Generico As New DataSet()
    Private Bs_Estoque_Generico As New BindingSource()

    Private Ds_Estoque_Filiais As New DataSet()

    Private Ds_Estoque_Filiais_Total As New DataSet()

    Private Ds_Estoque_Series As New DataSet()
    Private Bs_Estoque_Series As New BindingSource()

    Private Ds_VlVenda_Indice_FrPagto As New DataSet()
    Private Bs_VlVenda_Indice_FrPagto As New BindingSource()

    Private Ds_Codigo_Identificacao As New DataSet()
    Private Bs_Codigo_Identificacao As New BindingSource()

    Private Ds_Codigo_Fornecedor As New DataSet()
    Private Bs_Codigo_Fornecedor As New BindingSource()

    ''' <summary>
    ''' Field initializers run before the constructor body, so this repository and the DataSets
    ''' exist before InitializeComponent runs.
    ''' </summary>
    Private _estoqueRepositorio As New EstoqueRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Designer components are released only on an explicit Dispose call, and only if they
            ' were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, the base form is disposed even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
