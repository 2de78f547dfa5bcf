' Code-behind for a Windows Forms window built from labels, buttons, text boxes, combo boxes and a
' group box, plus per-instance ADODB recordsets and comparison arrays. The constructor builds the
' controls through InitializeComponent, and Dispose releases the component container when the form
' is closed or disposed.
Imports ADODB
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Requisicao_Configuracoes
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' The container is released only on an explicit dispose call and only if it was
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls, and Friend exposes
    ''' them to other code in the assembly.
    ''' </summary>
    Friend WithEvents Label2 As Label
    Friend WithEvents lbl_PrEntrega As Label
    Friend WithEvents btn_PrEntrega As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents txt_PrEntrega As TextBox
    Friend WithEvents gb_Orcamentos As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cmb_Alerta_Sonoro As ComboBox
    Friend WithEvents lbl_Vendedor_Padrao As Label
    Friend WithEvents btn_Vendedor_Padrao As Button
    Friend WithEvents Label41 As Label
    Friend WithEvents txt_Vendedor_Padrao As TextBox
    Friend WithEvents lbl_Cliente_Padrao As Label
    Friend WithEvents btn_Cliente_Padrao As Button
    Friend WithEvents Label44 As Label
    Friend WithEvents txt_Cliente_Padrao As TextBox
    Friend WithEvents cmb_Grava_Itens_Pesquisa As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents cmb_Habilitar_PrDesconto_Janela_Gravar_Item As ComboBox
    Friend WithEvents Label27 As Label
    Friend WithEvents cmb_Exibir_Consulta_Estoque_Lote As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label118 As Label
    Friend WithEvents Label117 As Label
    Friend WithEvents cmb_Gerar_Produto_Ficha_Tecnica As ComboBox
    Friend WithEvents cmb_Metodo_Custo_Operacoes_Saida As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cmb_Configuracao_Valor_Unitario As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents cmb_Gerar_Lancamento_Contabil As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents cmb_Calcular_Custo_Medio As ComboBox
    Friend WithEvents cmb_Obriga_Conta_Contabil As ComboBox
    Friend WithEvents Label59 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents cmbDetAbrirCustoAutomaticamente As ComboBox
    Friend WithEvents cmbObrigarTabelaContabil As ComboBox
    Friend WithEvents Label15 As Label


    '*** TABELAS DE BD
    Dim TbConfiguracao_Pedidos As New ADODB.Recordset
    ''' <summary>
    ''' Each form instance creates its own two recordsets when it is constructed, and neither is
    ''' opened here.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    '*** VARIAVEIS DE PESQUISA

    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' A declared upper bound of 0 gives each array exactly one empty string slot until it is
    ''' redimensioned.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Field initializers run before this body, so the recordsets and arrays already exist when the
    ''' controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
