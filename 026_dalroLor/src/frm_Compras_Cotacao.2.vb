' Part of a Windows Forms form: it declares the form's ADODB recordsets, Boolean flags and two
' one-slot string arrays, builds the designer controls in the constructor, and releases the
' component container before base disposal.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Compras_Cotacao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Dim TbCotacao As New ADODB.Recordset

    Dim TbCotacao_Total As New ADODB.Recordset


    Dim TbPermissoes As New ADODB.Recordset
    Dim X_Gerar_Ordem_Compra_Cotacao_SEM_Autorizacao As Boolean = True
    Dim gerarObservacoesAutomaticasCotacaoCompra As Boolean = True
    ''' <summary>
    ''' An upper bound of 0 gives each array exactly one element, index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes MyBase.Dispose run even if components.Dispose throws.
        Try
            ' When disposing is False, components are skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
