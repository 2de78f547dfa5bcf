' Partial part of a Windows form that holds its shared state: a repository obtained once at field
' initialization, Boolean switches whose defaults are set here, an ADODB recordset, a DataSet with
' a BindingSource, and a public integer list. The constructor builds the designer controls, and
' Dispose releases the designer's component container before base disposal.
Imports ADODB
Imports System.Math
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO

Imports Mivorio.Empresarial.Entities
Imports System.Xml.Serialization
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.Design.ViewModels
Imports nMivorio.ServicosBancarios.Entities
Partial Public Class frm_Outras_Notas_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as Object, so every call on it is late bound; field initializers run before the
    ''' constructor body.
    ''' </summary>
    Private _repositorio As Object = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia
    Private _recepcaoNfeEventos As Boolean = False
    Private _ajustarDataHoraSaida As Boolean = False
    Private _baixarParcelaDevolucaoCarteiraNotaFiscal As Boolean = False
    ''' <summary>
    ''' Only this switch starts True.
    ''' </summary>
    Private _baixarParcelaDevolucao As Boolean = True
    Private _transferenciaFinanceiraDevolucao As Boolean = False
    Private _baixarFinanceiraDevolucao As Boolean = False
    Private TbPermissoes As New ADODB.Recordset
    Private Ds_Nota As New DataSet
    Private Bs_Nota As New BindingSource
    Dim X_Validar_Melhor_Forma_Pagamento As Boolean = False
    ''' <summary>
    ''' Upper bound 0 gives one element, initially Nothing.
    ''' </summary>
    Private Vetor_Falha_NFe(0) As String

    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Private configuracoesEmpresa As New ConfiguracoesEmpresa
    Private dadosIntegracao As New Mivorio.Empresarial.Servico.DocumentosEdoc.DadosIntegracaoEdoc

#Region " Windows Form Designer generated code "

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally runs the base Dispose even if releasing components throws.
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    ''' <summary>
    ''' Public and initially empty; outside code may change it.
    ''' </summary>
    Public listaLancamentos As New List(Of Integer)

    'Required by the Windows Form Designer

#End Region

End Class
