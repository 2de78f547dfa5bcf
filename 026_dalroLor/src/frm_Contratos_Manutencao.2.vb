Imports System.ComponentModel
Imports System.Windows.Forms.ComponentModel
Imports AutoMapper
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports VelmeZa
Imports dalroLor.Modelos_Impressao
Imports dalroLor.nQConstantes
Imports dalroLor.ServicoOSWeb
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.Entidades.TimeSheet
Imports Mivorio.Empresarial.Dominio.Enumeradores
Imports Mivorio.Empresarial.DominioConstantes
Imports Mivorio.Empresarial.DTOs

Partial Public Class frm_Contratos_Manutencao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Dim TbPermissoes As New ADODB.Recordset

    Dim Ds_Nota As New DataSet
    Dim Bs_Nota As New BindingSource

    Protected X_Ajustou_Tamanho_Componente As Boolean = False

    Protected AtualizaContrato As New Manutencao_Contratos

    Protected ListaContratos As New List(Of Manutencao_Contratos)
    Protected ListaHorasContratoSelecionados As New List(Of ContratoDetalhamentoHoras)

    ' O campo filtro é utilizado para saber quais são os campos que foram selecionados na pesquisa, caso exista algum
    Protected FiltroManutencaoContrato As String = ""

    Private Numero_Casas_Decimais_Vl_Unitario As Integer = 2

    ''' <summary>
    ''' In VB the bound 0 gives this array one element, so it starts with a single empty slot rather
    ''' than no slots.
    ''' </summary>
    Dim Vetor_Falha_NFe(0) As String

    Private validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are only disposed when called from Dispose, not when disposing is False
            ' on the finalizer path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose sits in Finally so it still runs if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
