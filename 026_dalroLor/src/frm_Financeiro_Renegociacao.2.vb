' Holds the state fields shared across this partial form class, creates the form's controls when
' an instance is built, and on disposal releases the component container before the base form.
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Financeiro
Partial Public Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

    Dim TbPermissoes As New ADODB.Recordset

    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource

    Dim X_Obriga_Informar_Carteira_Manutencao_Dados As Boolean = False
    ''' <summary>
    ''' Under implicit conversion the numeric 0 is stored as the string "0", the same value the
    ''' quoted defaults below hold.
    ''' </summary>
    Dim Pr_Juro_Padrao As String = 0
    Dim Pr_Multa_Padrao As String = 0

    Dim Vl_Desconto_Maximo As String = "0"
    Dim Pr_Desconto_Maximo As String = "0"
    Dim Cd_Grupo_Usuario As String = ""

    Dim X_Autoriza_Desconto_Titulo_Vencido As Boolean = True
    Dim Vl_Desconto_Maximo_Grupo As String = "0"
    Dim Pr_Desconto_Maximo_Grupo As String = "0"
    Dim X_Gerou_Remessa_Parcela As Boolean = False
    Dim Index As String = ""

    Private listaLancamentosGrid As New List(Of LancamentosAgrupadosRenegociacao)
    Private listaTitulosAgrupadosTipo As New List(Of LancamentosAgrupadosRenegociacao)
    Private listaTitulosGerados As New System.Text.StringBuilder

    Private repositorioBase As New RepositorioBase
    Private validarFiliaisCarteiraPagamento As Boolean = False

    Public Ds_Campo_Origem As String = ""

    ''' <summary>
    ''' InitializeComponent runs here so the form's controls exist as soon as the instance is
    ''' constructed.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form's Dispose run even if disposing the component container
        ' throws.
        Try
            ' The container is released only on explicit disposal, when disposing is True, not on
            ' the finalizer path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
