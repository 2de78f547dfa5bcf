' Declares the state behind frm_Receituarios: two ADODB recordsets, the current row index, paired
' current and previous value arrays, code and text fields, and repository objects for company,
' entity and billing data. The constructor does nothing beyond building the controls.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Receituarios

    'Variaveis de Ambiente.
    Dim TbReceituario As ADODB.Recordset = New ADODB.RecordsetClass
    ''' <summary>
    ''' Both recordsets start as new, closed ADODB objects and hold no rows until something opens
    ''' them.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass

    Dim Linha_Atual As Integer

    Dim frm_Chamou_Receituario As String

    ''' <summary>
    ''' Both are String arrays with upper bound 0, so each holds exactly one element until resized.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

    Private X_Agrupa_Produtos_Cultura As Boolean = False
    Private CodigoLancamento As String = String.Empty

    Private Cod_Material As Long = 0, Nr_Cultura As Long = 0

    Private cdCultura As Integer
    Private cdAreaTratarSiga As String
    Private cdDiagnosticoSiga As String
    Private cdCulturaSiga As String

    ''' <summary>
    ''' These text fields start as empty strings, unlike the three Siga code fields above, which
    ''' start as Nothing.
    ''' </summary>
    Private Desc_Cultura As String = ""
    Private Desc_Diagnostico As String = ""
    Private Desc_DescDosagem As String = ""
    Private Desc_Epoca As String = ""
    Private Desc_Equipamento As String = ""
    Private Desc_Fitoxidade As String = ""
    Private Desc_Carencia As String = ""
    Private Desc_Area As String = ""
    Private Desc_NrDosagem As String = ""
    Private Desc_Orientacoes_Manejo As String = ""
    Private Desc_CdDosagem As String = ""
    Private Desc_Observacoes As String = ""
    Private Nr_Dosagem_Produto As String = ""
    Private Ds_Calda_Agua As String = ""
    Private Cd_Produto As String = ""
    Private Ds_Principio_Ativo As String = ""

    Private _repositorio As RepositorioBase
    Private _repositorioEmpresa As New EmpresaRepositorio(_repositorio)
    Private _repositorioEntidade As New EntidadeRepositorio
    Private _repositorioFaturamento As New FaturamentoRepositorio

    ''' <summary>
    ''' Field initializers above run before InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
