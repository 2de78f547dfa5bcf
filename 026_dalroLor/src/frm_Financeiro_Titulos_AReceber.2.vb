' Keeps the state of a receivable-titles form: ADODB recordsets for the titles, their totals and
' permissions, Boolean flags, and the original credit, debit and accounting-table values. The
' constructor builds the controls, and Dispose releases them.
Imports dalroLor.Boletos
Partial Public Class frm_Financeiro_Titulos_AReceber
    Inherits System.Windows.Forms.Form

#Region "Declarações"
    Public ImprimirBoletos As New ImpressaoDeBoleto
    Dim TbTitulos_AReceber As New ADODB.Recordset
    Dim TbTitulos_AReceber_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    Dim X_Copiar_Desdobro_Copiar_Registro As Boolean = False
    Dim X_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber As Boolean = False
    Dim abrirDesdobramentoAutomaticamente As Boolean = False
    Dim Conta_Gerencial As New ContaGerencial
    Public txt_Origem As New TextBox With {
        .Text = "7"
    }

    Protected X_Modelo_Baixa_Titulo As Boolean = False
    ''' <summary>
    ''' Each array starts with one element, index 0, so it must be resized with ReDim before it can
    ''' hold more values.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim validarFiliaisCarteiraPagamento As Boolean = False
    Dim _habilitaCompetencia As Boolean = False
    Public numeroUltimoDocumento As String = ""
    Dim contaCreditoOriginal As String = ""
    Dim contaDebitoOriginal As String = ""
    Dim tabelaContabilOriginal As String = ""
#End Region

    ''' <summary>
    ''' InitializeComponent creates the form's controls, so it must run before anything touches
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
