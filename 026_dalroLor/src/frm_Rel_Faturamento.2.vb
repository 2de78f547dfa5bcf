' Declares the state of a Windows report form (a permissions recordset, a report name, a tab-order
' manager, flags and a billing-report repository) and manages its lifetime; the constructor builds
' the designer controls, and Dispose releases them before the base form.
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    ' ================================================================================================================================================================================================
    ' BIBLIOTECA
    ' ================================================================================================================================================================================================
    '
    Private TbPermissoes As New ADODB.Recordset

    Private Ds_Nome_Relatorio As String = ""
    '
    ' OBJETO UTILIZADO NA RECUPERAÇÃO DO "TAB" DOS CONTROLES MANIPULÁVEIS NA TELA
    Dim TOrder As New nMivorio.TabOrder.TabOrderManager(Me)
    Dim X_Filtrar_Dt_Login_Vl_Variavel_Contrato As Boolean = False
    Dim X_Validar_Dt_Servidor_Validade_Contrato As Boolean = False
    ''' <summary>
    ''' Field initializers run before the constructor body, so the repository captures the current
    ''' user code when the form is created, not when a report runs.
    ''' </summary>
    Private _repositorioRelatoriosFaturamento As FaturamentoRelatoriosRepositorio = New FaturamentoRelatoriosRepositorio(CInt(Variaveis.Codigo_Usuario))
    Private validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Designer components are released only on an explicit Dispose, when disposing is
            ' True, and only if they were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
