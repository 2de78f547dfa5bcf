Imports ADODB
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Patrimonio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Private TbPermissoes As New Recordset
    Private TbFinanceiro As New Recordset

    Private selecaoFilial As Boolean = False

    Dim cdFilial As String = ""
    Dim CD_EMPRESA As String = ""

    Dim X_Conta_Corrente_Obrigatorio As Boolean = False
    Dim X_Custos_Parcelas As Boolean = False
    Dim X_Exibir_Adiantamento As Boolean = True
    Dim X_Exibir_Cheques As Boolean = False
    Dim X_Exibir_Devolucoes_Razao_Duplicatas_CR As Boolean = False
    'Quando ativo, valida se o relatório vai ser exibido com somente os dados da filial selecionada, ou a consolidação de todas elas.
    Dim validarFiliaisCarteiraPagamento As Boolean = False
    Dim Ds_Nome_Relatorio As String = ""

    Dim filtrosData As New Dictionary(Of String, String)
    Dim dataAnterior As String = ""
    ''' <summary>
    ''' Built during field initialization, before the constructor body runs, so it keeps the value
    ''' Variaveis.Codigo_Usuario had when the form was created.
    ''' </summary>
    Dim _financeiroRelatoriosRepositorio As FinanceiroRelatoriosRepositorio = New Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRelatoriosRepositorio(Variaveis.Codigo_Usuario)

    Private TbMateriaisGravar As New Recordset

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is released even if releasing the designer
        ' components throws.
        Try
            ' Managed components are released only on an explicit Dispose, and only when the
            ' designer created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
