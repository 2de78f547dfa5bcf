' Holds the state of a Windows Forms form: ADODB recordsets, decimal-place counts, boolean flags,
' string arrays and a stock-transfer service reference. The constructor builds the designer
' controls, and Dispose releases the component container before handing off to the base form.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.DBO.Orcamentos
Imports Mivorio.Empresarial.Design.Materiais
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Comum
Imports Mivorio.Empresarial.Entities.Estoque
Imports Mivorio.Empresarial.Entities.Orcamentos
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Estoque.Transferencia
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_Almoxarifado_Transferencias
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each recordset is created along with the form instance, so these fields are never Nothing at
    ''' first.
    ''' </summary>
    Private TbTransferencia           As New ADODB.Recordset
    Private TbTransferenciaItens      As New ADODB.Recordset
    Private TbTransferencia_Total     As New ADODB.Recordset
    Private TbPermissoes              As New ADODB.Recordset

    ''' <summary>
    ''' Both counts start at zero until assigned.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade, Numero_Casas_Decimais_Vl_Unitario As Int32
    Private X_Unidade_Inteira         As Boolean
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False

    ''' <summary>
    ''' An upper bound of 0 gives each array exactly one element, which holds Nothing until set.
    ''' </summary>
    Private Vetor_Dados_Atual(0)       As String
    Private Vetor_Dados_Anterior(0)    As String

    Private Vetor_Dados_Atual_Itens(0)         As String
    Private Vetor_Dados_Anterior_Itens(0)      As String

    ''' <summary>
    ''' All four start False.
    ''' </summary>
    Private X_Obrigatorio_Tipo_Acesso         As Boolean = False
    Private X_Obrigatorio_Finalidade_Saida    As Boolean = False
    Private X_Obrigatorio_Tecnico             As Boolean = False
    Private X_Obrigatorio_Protocolo_ISP       As Boolean = False

    Private utilizaControleLote As Boolean = False

    ''' <summary>
    ''' This field is Nothing until something assigns it.
    ''' </summary>
    Private _transferenciaAlmoxarifadoServico As Mivorio.Empresarial.Negocios.Estoque.Transferencia.TransferenciaAlmoxarifadoServico

    ''' <summary>
    ''' InitializeComponent must run first so the designer-created controls exist before anything
    ''' uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on explicit disposal, when disposing is True, and only
            ' if the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
