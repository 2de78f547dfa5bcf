' Declares a Windows Forms window together with its toolbar buttons, labels, text boxes, link
' label and status strips. It also declares private state that the form's other members share:
' three ADODB recordsets, two row positions, control flags, decimal-place counts and two one-slot
' string arrays. The constructor builds the controls, and Dispose releases the designer container
' before the base form tears down.
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds designer-created components that need disposal; it can stay Nothing, so Dispose tests
    ''' it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because these fields are WithEvents, any handler declared with Handles on them attaches when
    ''' the field is assigned and detaches if the field is reassigned.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade_Apontada As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents ed_Entrada As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ed_VlCusto_Medio As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Lote As System.Windows.Forms.Label
    Friend WithEvents btn_Lote As System.Windows.Forms.Button
    Friend WithEvents txt_Lote As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ficha_Tecnica As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Item_Producao As System.Windows.Forms.Label
    Friend WithEvents ed_Item_Producao As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lbl_Almoxarifado As System.Windows.Forms.Label
    Friend WithEvents btn_Almoxarifado As System.Windows.Forms.Button
    Friend WithEvents lab_Almoxarifado As System.Windows.Forms.Label
    Friend WithEvents txt_Almoxarifado As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cod_Produto_Producao As System.Windows.Forms.Label
    Friend WithEvents lkb_Lote As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_NumerosDeSerie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miniToolStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' Each recordset is created when the form is constructed, so every form instance gets its own
    ''' objects, but nothing here opens them; a caller must open one before reading its fields.
    ''' </summary>
    Dim TbOrdemProducao_Consumo As New ADODB.Recordset
    Dim TbOrdemProducao_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Row positions start at 0 as Integer defaults until another member sets them.
    ''' </summary>
    Dim Linha_Atual As Integer
    Dim Linha_Atual_Produzido As Integer
    ''' <summary>
    ''' These flags are Byte, so they hold 0 to 255 and start at 0 rather than as Booleans.
    ''' </summary>
    Dim Usa_Controle_por_Lote As Byte
    Dim Usa_Controle_por_Almoxarifado As Byte
    ''' <summary>
    ''' Starting these as empty strings instead of Nothing lets string operations run on them before
    ''' any value is loaded.
    ''' </summary>
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim Ds_Almoxarifado_Padrao As String = ""
    ''' <summary>
    ''' Starts True, while the other Boolean flags below start False, so this option is on until
    ''' something clears it.
    ''' </summary>
    Dim X_Permitir_Usuario_Almoxarifado As Boolean = True
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim X_Unidade_Inteira As Boolean
    Dim X_Valida_Estoque As Boolean
    Dim X_Permitir_Consumo_Duplicado As Boolean = False
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' Declared as Long and explicitly zeroed, so the method number is 0 until it is assigned.
    ''' </summary>
    Dim Nr_Metodo_Calculo_Custo As Long = 0
    ''' <summary>
    ''' (0) gives an upper bound of 0, a single slot; storing more needs ReDim, and ReDim without
    ''' Preserve discards what was there.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Calls InitializeComponent first; until it runs, every control field above is Nothing and
    ''' using one would throw.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' disposing is False when called from the finalizer, where managed objects must not be
            ' touched; AndAlso short-circuits so a Nothing container is never dereferenced.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs last so the base form releases its own handle after the container's components
            ' are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
