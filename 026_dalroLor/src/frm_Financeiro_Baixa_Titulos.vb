' Declares the controls and private state of a Windows Forms form. The controls are a
' BindingNavigator toolbar carrying navigation items and action buttons; text boxes paired with
' labels for document-number, value and date ranges; entity and branch lookups; and text-box grid
' columns whose names cover carteira, payment form, dates, installments, amounts and balance.
' Every control field is WithEvents, so Handles clauses can attach handlers to it, and assigning a
' new control to the field moves those handlers along with it. Beside the controls sit a
' BancoContexto, an AdequacaoRamoAtividadeServico, entity and user repositories, an
' OleDbDataAdapter and four numeric settings, all starting as Nothing, False or zero.
Imports System.Data.OleDb

Imports ADODB

Imports Mivorio.Empresarial.Auxiliar
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels.Financeiro
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.AtividadeExclusiva
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Repositorio.Cadastros

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Standard BindingNavigator items for record count, position and moving first, previous, next
    ''' and last; they act on the BindingSource assigned to nav_Bar's BindingSource property.
    ''' </summary>
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' nav_Bar is the strip that hosts both the navigation items and the action buttons; ToolStrip
    ''' items are not Controls, so code reaches them through the strip's Items collection rather
    ''' than a Controls collection.
    ''' </summary>
    Friend WithEvents nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Baixar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' ToolStripButton1 to ToolStripButton4, ToolStripTextBox1 and ToolStripSeparator1 to
    ''' ToolStripSeparator3 keep default designer names and are fields distinct from the
    ''' BindingNavigator items declared above.
    ''' </summary>
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Filter bounds come in Inicial/Final pairs, here and for value and date. TextBox.Text is
    ''' always a String, so any number or date bound has to be converted from text before it can be
    ''' compared.
    ''' </summary>
    Friend WithEvents txt_NrDocumento_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrDocumento_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Entity and branch each get a code TextBox, a lookup Button and a result Label declared
    ''' together.
    ''' </summary>
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btn_Gerar_Cheques As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Baixa_Coletiva As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Every grid column is a DataGridViewTextBoxColumn, so amounts and dates are edited as text. A
    ''' field name does not bind a column to data; that binding comes from each column's
    ''' DataPropertyName. Names with a leading underscore are separate fields from their
    ''' counterparts without one.
    ''' </summary>
    Friend WithEvents CD_FILIAL_CP As DataGridViewTextBoxColumn
    Friend WithEvents _CD_EMPRESA_CP As DataGridViewTextBoxColumn
    Friend WithEvents _CD_CARTEIRA_CP As DataGridViewTextBoxColumn
    Friend WithEvents DS_ABREVIACAO_CARTEIRA_CP As DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA_CP As DataGridViewTextBoxColumn
    Friend WithEvents _CD_FORMA_PAGAMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents _CD_PORTADOR_CP As DataGridViewTextBoxColumn
    Friend WithEvents DS_ESPECIE_CP As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO_CP As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents NR_ATRASO_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA_CP As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA_CP As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELAS_CP As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents CD_FORNECEDOR_CP As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORNECEDOR_CP As DataGridViewTextBoxColumn
    Friend WithEvents DT_ACEITE_BOLETO_CP As DataGridViewTextBoxColumn
    Friend WithEvents DS_FANTASIA_CP As DataGridViewTextBoxColumn
    Friend WithEvents DS_PORTADOR_CP As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_CP As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_BAIXA_CP As DataGridViewTextBoxColumn
    Friend WithEvents DS_REFERENTE_CP As DataGridViewTextBoxColumn
    Friend WithEvents _X_AUTORIZADO_EXTENSO_CP As DataGridViewTextBoxColumn
    ''' <summary>
    ''' VL_MULTA_PAGA is the one column in this group whose name lacks the _CP suffix, so code that
    ''' builds column names by appending that suffix would not match it.
    ''' </summary>
    Friend WithEvents VL_PAGAMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_JURO_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_MULTA_PAGA As DataGridViewTextBoxColumn
    Friend WithEvents DT_PAGAMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO_CP As DataGridViewTextBoxColumn
    Friend WithEvents _CD_MOEDA_CP As DataGridViewTextBoxColumn
    Friend WithEvents _VL_COTACAO_CP As DataGridViewTextBoxColumn
    Friend WithEvents _CD_ENTRADA_COMPRA As DataGridViewTextBoxColumn
    Friend WithEvents _CD_ORIGEM_DADOS As DataGridViewTextBoxColumn
    Friend WithEvents _CD_ITEM_CP As DataGridViewTextBoxColumn
    Friend WithEvents _CD_ID_BAIXA_CP As DataGridViewTextBoxColumn
    Friend WithEvents CD_NOTA_EMITIDA_CP As DataGridViewTextBoxColumn
    Friend WithEvents DS_CODIGO_BARRA_LINHA_DIGITAVEL_APAGAR As DataGridViewTextBoxColumn
    Friend WithEvents VL_OUTROS_ACRESCIMOS_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_OUTRAS_DEDUCOES_CP As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Private field that stays Nothing until assigned; any member dereferencing it before then
    ''' throws NullReferenceException.
    ''' </summary>
    Private _contextoIoC As BancoContexto
    Private _adequacaoRamoAtividadeServico As AdequacaoRamoAtividadeServico

    ''' <summary>
    ''' At class level, Dim declares a Private field just like the Private declarations around it;
    ''' it starts as Nothing.
    ''' </summary>
    Dim Dt_Adapter As OleDbDataAdapter

    ''' <summary>
    ''' Boolean flag that is False until some member sets it.
    ''' </summary>
    Private ValidarCamposGrupoAtualizarSituacaoTitulo As Boolean

    ''' <summary>
    ''' Repository fields, like the context and service above, start as Nothing and must be assigned
    ''' before use.
    ''' </summary>
    Private _entidadeRepositorio As EntidadeRepositorio


    Private _usuarioRepositorio As UsuarioRepositorio
    
    ''' <summary>
    ''' Byte limits this setting to 0–255, and it starts at 0; assigning a larger value raises an
    ''' OverflowException under default overflow checking.
    ''' </summary>
    Private Usa_Controle_Conta_Corrente As Byte
    ''' <summary>
    ''' Long is a 64-bit integer, so account codes beyond the 32-bit Integer range fit here.
    ''' </summary>
    Private Cod_Conta_Contabil As Long
    ''' <summary>
    ''' Integer fields default to 0 until assigned.
    ''' </summary>
    Private Nr_Regime_Apuracao_Custo As Integer
    ''' <summary>
    ''' A 32-bit Integer that starts at 0; negative values are not excluded by the type.
    ''' </summary>
    Private Nr_Dias_Data_Base_Juros_Multa As Integer


End Class
