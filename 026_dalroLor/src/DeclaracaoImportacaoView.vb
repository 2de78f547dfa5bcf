' Designer part of a Windows Forms form that holds its fields and a Dispose override, which
' releases designer components before disposing the base form.
Imports Mivorio.Empresarial.Negocios
Imports AutoMapper
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Utilitarios
Imports dalroLor.Sistema.ViewModels

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DeclaracaoImportacaoView
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Variaveis utilizadas na rotina
    Dim recordSetPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Public integer codes that other code can read or set; nothing here assigns them, so they
    ''' start at zero.
    ''' </summary>
    Public cdTipoDocumento As Integer
    Public cdCarteira As Integer
    Public cdPagamento As Integer
    Public cdFrete As Integer

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only when disposing is True and a container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' WithEvents lets handlers attach to this text box through Handles clauses.
    ''' </summary>
    Friend WithEvents txtValorSiscomex As System.Windows.Forms.TextBox
    Private viewModel As DeclaracaoImportacaoViewModel
End Class
