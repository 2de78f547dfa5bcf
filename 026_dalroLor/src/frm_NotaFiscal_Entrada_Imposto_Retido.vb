' Declares part of a Windows Forms form: status-bar labels, a grid with per-item INSS, ISSQN,
' IRRF, PIS, COFINS and CSLL columns, a toolbar button, and total and emission-date text boxes. It
' also declares private fields shared by the class's other partial parts.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_NotaFiscal_Entrada_Imposto_Retido
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_NATUREZA As DataGridViewTextBoxColumn
    Friend WithEvents DS_NATUREZA As DataGridViewTextBoxColumn
    Friend WithEvents VL_INSS As DataGridViewTextBoxColumn
    Friend WithEvents VL_ISSQN As DataGridViewTextBoxColumn
    Friend WithEvents VL_IRRF As DataGridViewTextBoxColumn
    Friend WithEvents VL_PIS As DataGridViewTextBoxColumn
    Friend WithEvents VL_COFINS As DataGridViewTextBoxColumn
    Friend WithEvents VL_CSLL As DataGridViewTextBoxColumn
    Friend WithEvents btn_Gerar_Retencao As ToolStripButton
    Friend WithEvents Label8 As Label
    Friend WithEvents edTotalRetencoes As TextBox
    Friend WithEvents ed_DataEmissao As TextBox
    Friend WithEvents Label26 As Label

#Region "Variáveis Locais"

    ''' <summary>
    ''' Dim in a class body declares a private field, visible in every part of this partial class;
    ''' Integer fields start at zero until assigned.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' The Byte fields accept only 0 through 255, and assigning a value outside that range raises
    ''' an overflow error at run time.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer, _
        Numero_Casas_Decimais_Vl_Unitario As Integer, _
        Usa_Controle_por_Lote As Byte, Usa_Controle_por_Almoxarifado As Byte

    ''' <summary>
    ''' Typed as the IRepositorioBase interface, so any implementation can be assigned; it stays
    ''' Nothing until set.
    ''' </summary>
    Private _repositorio As Mivorio.Empresarial.DBO.IRepositorioBase

    ''' <summary>
    ''' Like the repository field, this stays Nothing until assigned, so code that uses it must run
    ''' after it is set.
    ''' </summary>
    Private _ioc As Mivorio.Empresarial.BD.BancoContexto

#End Region

End Class
