' Holds the form's per-instance state (an ADODB record set, paired DataSet and BindingSource
' fields, validation flags with preset defaults, a colour) and the constructor and Dispose
' override that create and release the designer components.
Partial Public Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Dim TbPermissoes As New ADODB.Recordset

    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource
    Dim Ds_Pesquisa_Carga As New DataSet
    Dim Bs_Pesquisa_Carga As New BindingSource
    Dim Ds_Documentos As String = ""
    Dim X_Valida_Rota As Boolean = True
    Dim X_Atualiza_Veiculo_Carga_Pedido As Boolean = False
    Dim X_Atualiza_Transportador_Carga_Pedido As Boolean = False
    Dim Cod_Transportador As String = ""
    Dim X_Veiculo_Obrigatorio As Boolean = False
    Dim X_Validar_Pendencia_Financeira As Boolean = True
    Dim X_Exibir_Pendecia_Financeira_Usuario As Boolean = False
    Dim Cliente As New List(Of Clientes)
    ''' <summary>
    ''' Parsed once from an HTML hex string whenever a form instance is created.
    ''' </summary>
    Dim Cor As System.Drawing.Color = System.Drawing.ColorTranslator.FromHtml("#D2F7E0")
    Dim Nr_Filtro_Padrao_Montagem_Carga As Long = 0
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so the designer-created controls exist before any other
    ''' code touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose; components stays
            ' Nothing when the designer added none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally so base cleanup still runs if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
