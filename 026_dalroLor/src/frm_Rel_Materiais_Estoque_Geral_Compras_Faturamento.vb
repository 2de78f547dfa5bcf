' Sets up the starting state of a Windows form: a permissions recordset, a report name, a boolean
' flag, a tab order manager bound to the form, and entity and branch repositories. The constructor
' only builds the designer controls.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio

Partial Public Class frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#Region "[ Variáveis ]"

    ''' <summary>
    ''' Shared, so one value is seen by every instance of this form.
    ''' </summary>
    Public Shared geraCustos As Integer = 0
    Dim TbPermissoes As Recordset = New Recordset

    Dim Ds_Nome_Relatorio As String = ""
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Private Schema As nMivorio.TabOrder.TabOrderManager.TabScheme
    ''' <summary>
    ''' Field initializers run before InitializeComponent, so the manager receives the form before
    ''' its controls exist.
    ''' </summary>
    Dim TOrder As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)
    Private _entidadeRepositorio As EntidadeRepositorio = New EntidadeRepositorio
    Private _filialRepositorio As FilialRepositorio = New FilialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    ''' <summary>
    ''' Left unassigned, so it is Nothing until something sets it.
    ''' </summary>
    Private _contexto As BancoContexto

#End Region

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
