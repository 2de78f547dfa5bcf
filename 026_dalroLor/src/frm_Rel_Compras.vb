' Declares the controls and private state of a Windows Forms form for purchases. The controls are
' Friend WithEvents, so event handlers in this class can attach to them with Handles clauses. The
' state fields hold an ADODB recordset, a string, a Boolean flag and data-access and service
' objects. None of these fields is initialized here.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these panels reachable from any code in the same assembly, not just this form.
    ''' </summary>
    Friend WithEvents pnl_Grupo As System.Windows.Forms.Panel
    Friend WithEvents pnl_Tipo_Entidade As System.Windows.Forms.Panel
    Friend WithEvents pnl_Grupo_Entidade As System.Windows.Forms.Panel
    Friend WithEvents pnl_SubGrupo As System.Windows.Forms.Panel
    Friend WithEvents pnl_Produto As System.Windows.Forms.Panel
    Friend WithEvents pnl_CME As System.Windows.Forms.Panel
    Friend WithEvents pnl_Transportador As System.Windows.Forms.Panel
    Friend WithEvents pnl_FrPagto As System.Windows.Forms.Panel
    Friend WithEvents pnl_Departamento As System.Windows.Forms.Panel
    Friend WithEvents pnl_Carteira As System.Windows.Forms.Panel
    Friend WithEvents pnl_Entidade As System.Windows.Forms.Panel
    Friend WithEvents pnl_Filial As System.Windows.Forms.Panel
    Friend WithEvents pnl_Empresa As System.Windows.Forms.Panel
    Friend WithEvents Label10 As Label
    Friend WithEvents pnl_Data_Filtrar As Panel
    Friend WithEvents pnl_NrDocumento As Panel
    Friend WithEvents txt_NrDocumento As TextBox
    Friend WithEvents lab_NrDocumento As Label
    Friend WithEvents pnl_Ordem_Servico As Panel
    Friend WithEvents txt_Ordem_Servico As TextBox
    Friend WithEvents lbl_Ordem_Servico As Label
    Friend WithEvents btn_Ordem_Servico As Button
    Friend WithEvents Label42 As Label
    Friend WithEvents pnl_Solicitacao As Panel
    Friend WithEvents txt_Solicitacao As TextBox
    Friend WithEvents lab_Solicitacao As Label
    Friend WithEvents btn_Solicitacao As Button
    Friend WithEvents lbl_Solicitacao As Label

    ''' <summary>
    ''' Holds a COM ADODB recordset and stays Nothing until something assigns it.
    ''' </summary>
    Private TbPermissoes As ADODB.Recordset
    Private Ds_Nome_Relatorio As String
    ''' <summary>
    ''' Dim at class level is Private, and the flag starts as False until set.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean

    ''' <summary>
    ''' These four references start as Nothing, so any use before assignment raises a
    ''' NullReferenceException.
    ''' </summary>
    Private _contextoIoc As Mivorio.Empresarial.BD.BancoContexto
    Private _contextoRepositorio As IRepositorioBase
    Private _departamentoServicoRepositorio As Faturamento.Cadastros.DepartamentoServico
    Private _adequacaoRamoAtividade As Empresas.AdequacaoRamoAtividade.AdequacaoRamoAtividadeServico

End Class
