' Partial form class holding per-instance state (ADODB recordsets, decimal-place counts, row
' positions, flags and a LoteServico tied to service-order postings) plus the designer's dispose
' logic.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Fcp.Enum

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Servico_Materia_Prima
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Variaveis"
    ''' <summary>
    ''' Each recordset is created empty with every form instance; nothing here opens it.
    ''' </summary>
    Dim TbOrdem_ServicoItens As New Recordset
    Dim TbOrdem_Servico_Total As New Recordset
    Dim TbPermissoes As New Recordset
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Linha_Atual As Integer
    Dim iTopRow As Integer
    Dim Linha_Atual_Vinculado As Integer
    Dim X_Unidade_Inteira As Boolean
    Dim Nr_Fator_Conversao As String
    Dim frm_Chamou_Detalhamento As String
    Dim X_Valida_Estoque As Boolean
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim X_Visualiza_Valor_OS As Boolean = True
    ''' <summary>
    ''' Field initializers run before InitializeComponent in New, so this object takes the
    ''' Codigo_Empresa and Codigo_Filial values current when the form is constructed.
    ''' </summary>
    Private ReadOnly _loteServico As New LoteServico(IoC.Kernel.Get(Of BancoContexto), RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, OrigemLancamento.Ordem_Servico)
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is still disposed even if releasing the components
        ' throws.
        Try
            ' Components are only released on explicit disposal, and only if any were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
