' Holds the form's shared state (an email list, a data table, two repositories, three DataSet and
' BindingSource pairs, and option flags), and handles its construction and disposal: the
' constructor builds the designer controls, and Dispose releases the component container before
' the base form.
Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

  Public ListaDeEmail As New List(Of Email)
  Public dataTable As New System.Data.DataTable()
  Public X_Enviar_Boletos_Por_Email As Boolean = False
  Public X_Enviou_Email As Boolean = False
  ''' <summary>
  ''' Both repositories are built from the same value returned by ObterInstancia.
  ''' </summary>
  Private ReadOnly _financeiroRepositorio As New Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
  Private ReadOnly _repositorioUsuario As New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
  Public Convenio As String = ""
  Public NrNosso_Numero As String = ""
  Public Nr_Copias As String = ""
  Private Filtro_Cobranca As String = ""
  Private TbPermissoes As New ADODB.Recordset
  Private Ds_Contas_AReceber As New DataSet
  Private Bs_Contas_AReceber As New BindingSource
  Private Ds_Contas_APagar As New DataSet
  Private Bs_Contas_APagar As New BindingSource
  Private Ds_Transferencias As New DataSet
  Private Bs_Transferencias As New BindingSource
  Private Pr_Juro_Padrao As String = 0
  Private Pr_Multa_Padrao As String = 0
  Private X_Controle_Pagamento As Boolean = False
  Private X_Custos_Parcelas As Boolean = False
  Private Cod_Historico_Adto As String = ""
  ''' <summary>
  ''' Unlike the flags above, these four option flags start out True.
  ''' </summary>
  Private X_Baixa_Remessa As Boolean = True
  Private X_Permitir_Gerar_Titulo_Unico_CR As Boolean = True
  Private X_Permite_Atualizar_Situacao_Titulos As Boolean = True
  Private X_Permite_Exclusao_Multiplas_Baixas As Boolean = True
  Private X_Gerar_Multa_Separado As Boolean = False
  Private validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' The components are released only on an explicit Dispose, and only if the container
            ' was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
