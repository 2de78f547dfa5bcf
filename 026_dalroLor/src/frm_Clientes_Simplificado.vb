' Declares the state of a Windows Forms window for a simplified customer record. It holds the
' toolbar buttons, the labeled text boxes grouped in panels, a status strip, and the private
' fields the form's logic works on. Every control field is declared WithEvents, so handlers in the
' partial class that use Handles clauses attach to whatever instance the field holds. The
' constructor calls InitializeComponent first, and Dispose releases the designer's component
' container before handing off to the base form.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.ViaCep


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Clientes_Simplificado
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Dispose still runs if disposing the component
        ' container throws, so the base form's own resources are released either way.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True), not on
            ' the finalizer path. The Nothing check covers a form whose container was never
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing disposing through unchanged lets the base Form release its resources
            ' correctly on both the explicit and the finalizer path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a new control to one of these fields detaches Handles-based
    ''' handlers from the old instance and attaches them to the new one. Friend lets other code in
    ''' the same assembly reach these controls directly.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_IE As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_NrCNPJ As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Fantasia As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_CEP As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_Bairro As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_Numero As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_Endereco As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_Email As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txt_Celular As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txt_Telefone As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txt_DDD As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cidade As System.Windows.Forms.Label
    Friend WithEvents btn_Cidade As System.Windows.Forms.Button
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txt_Cidade As System.Windows.Forms.TextBox
    Friend WithEvents btn_Validar As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txt_Contato As System.Windows.Forms.TextBox
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents txt_DDD_Celular As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_CadastroDoCliente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_FichaCadastral As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnl_Cabecalho As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents lbl_Classificacao As System.Windows.Forms.Label
    Friend WithEvents btn_Classificacao As System.Windows.Forms.Button
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents txt_Classificacao As System.Windows.Forms.TextBox
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents txt_NrDias_Validade_Orcamento As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_DtAniversario As System.Windows.Forms.TextBox
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Detalhamento_Comentarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_SRF As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Importar_Cadastro_Receita_Federal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Importar_Cadastro_Sefaz_RS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Complemento As System.Windows.Forms.TextBox
    Friend WithEvents panel_Obs As System.Windows.Forms.Panel
    Friend WithEvents panel_DtNascimento As System.Windows.Forms.Panel
    Friend WithEvents panel_DiasValidadeOrcamento As System.Windows.Forms.Panel
    Friend WithEvents panel_Classificacao As System.Windows.Forms.Panel
    Friend WithEvents panel_Vendedor As System.Windows.Forms.Panel
    Friend WithEvents panel_NomeContato As System.Windows.Forms.Panel
    Friend WithEvents panel_Email As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents panel_Celular As System.Windows.Forms.Panel
    Friend WithEvents panel_DDDCelular As System.Windows.Forms.Panel
    Friend WithEvents panel_Telefone As System.Windows.Forms.Panel
    Friend WithEvents panel_DDD As System.Windows.Forms.Panel
    Friend WithEvents panel_Complemento As System.Windows.Forms.Panel
    Friend WithEvents panel_Indicador_Inscricao_Estadual As System.Windows.Forms.Panel
    Friend WithEvents cmb_Indicador_Inscricao_Estadual As System.Windows.Forms.ComboBox
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents panel_InscricaoEstadual As System.Windows.Forms.Panel
    Friend WithEvents panel_Bairro As System.Windows.Forms.Panel
    Friend WithEvents pnael_Numero As System.Windows.Forms.Panel
    Friend WithEvents panel_Endereco As System.Windows.Forms.Panel
    Friend WithEvents panel_Cidade As System.Windows.Forms.Panel
    Friend WithEvents panel_Cep As System.Windows.Forms.Panel
    Friend WithEvents btn_Operadora_Celular As System.Windows.Forms.Button
    Friend WithEvents lbl_Operadora_Celular As System.Windows.Forms.Label
    Friend WithEvents txt_Operadora_Celular As System.Windows.Forms.TextBox
    Friend WithEvents Label156 As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCep As Button

    '--> Variaveis de uso Publico
    Public X_ESTRANGEIRA As Boolean ' <-- Controle de usuario estrangeiro

#Region "Variaveis"

    ''' <summary>
    ''' Both recordsets are created with New during construction, so they exist as unopened ADODB
    ''' Recordset objects from the start. They must be opened before any field is read.
    ''' </summary>
    Private TbClientes As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' CEP and Ds_UF have no initializer, so they hold Nothing until assigned. Code that reads them
    ''' earlier has to allow for Nothing.
    ''' </summary>
    Private CEP As String

    Private Ds_UF As String

    ''' <summary>
    ''' Each further address kind keeps its own CEP and UF string pair, so values for one address
    ''' are tracked apart from the others. Like the pair above, all of them start as Nothing.
    ''' </summary>
    Private CEP_Cobranca As String
    Private Ds_UF_Cobranca As String
    Private CEP_Entrega As String
    Private Ds_UF_Entrega As String
    Private CEP_Trabalho_Conjuge As String
    Private Ds_UF_Trabalho_Conjuge As String
    Private CEP_Trabalho As String
    Private Ds_UF_Trabalho As String

    ''' <summary>
    ''' Despite its name, this field is a String, not a reference to a form.
    ''' </summary>
    Private frm_Detalhamento As String

#End Region

    ''' <summary>
    ''' Unlike the address strings above, these fields have explicit starting values. Each starts as
    ''' False or an empty string until code sets it.
    ''' </summary>
    Private X_Localizou As Boolean = False
    Private X_Gera_Conta_Adto As Boolean = False
    Private Cod_Conta_CTB_Adto As String = ""

    ''' <summary>
    ''' Starting at String.Empty rather than Nothing lets comparisons and concatenation work without
    ''' a Nothing check.
    ''' </summary>
    Private Ds_Grupo_Formas_Pagamento_Financeiro As String = String.Empty

    ''' <summary>
    ''' Both flags start False.
    ''' </summary>
    Private X_Classificacao_Obrigatorio As Boolean = False
    Private X_Grupo_Obrigatorio As Boolean = False

    ''' <summary>
    ''' All three flags start False until code assigns them.
    ''' </summary>
    Private X_Gravar_Cod_Vendedor_Externo_Novo_Cliente As Boolean = False
    Private X_Obrigatorio_Informar_Email_Cadastro_Cliente As Boolean = False
    Private X_Cliente_Simplificado_Bloquear_Vendas_Prazo As Boolean = False

    ''' <summary>
    ''' The (0) bound creates one-element arrays whose only valid index is 0, holding Nothing. For
    ''' example, writing Vetor_Dados_Atual(1) throws IndexOutOfRangeException unless the array has
    ''' been resized with ReDim first.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String


#Region "Eventos"

    ''' <summary>
    ''' Subscribers must match the ObterDadosClienteEventHandler delegate signature. In Visual
    ''' Basic, RaiseEvent with no subscribers does nothing, so raising it is harmless when no one
    ''' listens.
    ''' </summary>
    Public Event ObterDadosCliente As ObterDadosClienteEventHandler

#End Region

    ''' <summary>
    ''' The WebBrowser and the extra Form are created eagerly when this form is constructed, so both
    ''' exist even if they are never shown.
    ''' </summary>
    Private web As New System.Windows.Forms.WebBrowser
    Private frm_PesqInscricoes As New Form

    ''' <summary>
    ''' In Visual Basic, the implicit base constructor call and all field initializers above (the
    ''' recordsets, the WebBrowser, the extra Form) run before this body does. InitializeComponent
    ''' is then the first statement of the body.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
