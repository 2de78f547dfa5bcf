' Declares the form's shared state (a repository instance, three ADODB recordsets and two
' one-element string arrays) along with its construction and its disposal, which releases the
' designer components before the base form.
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios.UtilitarioMivorio
Imports Mivorio.Empresarial.Utilitarios.UtilitarioConexaoBD
Imports Mivorio.Empresarial.Utilitarios.UtilitarioFuncoes
Imports Mivorio.Empresarial.Entities
Imports AutoMapper
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Eventos_Reforma_Tributaria
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Private repositorio As New RepositorioBase
    Dim TbPermissoes As New ADODB.Recordset
    Dim tabelaEvento As New ADODB.Recordset
    Dim tabelaEventoItens As New ADODB.Recordset
    ''' <summary>
    ''' In VB the bound (0) is the upper index, so each array starts with exactly one element until
    ''' it is resized.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is always disposed, even if releasing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
