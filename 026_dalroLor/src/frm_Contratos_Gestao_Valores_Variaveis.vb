' Declares part of a Windows Forms form: its contract text box, button and labels, two ADODB
' recordsets, and fields for the current row, calling form, contract code and several True/False
' switches. The constructor builds the controls through InitializeComponent, and Dispose releases
' the designer's component container before the base form cleans up.
Imports Mivorio.Global.Funcoes
Imports System.Data.SqlClient
Imports linq2db
Imports Mivorio.Empresarial.Entidades.esquema
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Infrastructure.Servicos.Contratos
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.UI.Casting
Imports Mivorio.Empresarial.Negocios.Faturamento.Contratos
Imports Mivorio.Empresarial.Negocios.Faturamento.FiliaisSelecionada
Imports Mivorio.Empresarial.Negocios.Faturamento.DeletarLogged
Imports Mivorio.Empresarial.Negocios.Faturamento.Servicos
Imports Mivorio.Empresarial.Entidades.ViewModels
Imports Mivorio.Empresarial.Negocios.Base.Listas
Imports Mivorio.Empresarial.Repositorio.Filtros
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.ViewModels

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Contratos_Gestao_Valores_Variaveis
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers attach to these controls with Handles clauses.
    ''' </summary>
    Friend WithEvents txt_Contrato As TextBox
    Friend WithEvents btn_Contrato As Button
    Friend WithEvents lbl_Contrato As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents txtVlTotalServico As TextBox

    ''' <summary>
    ''' Each form instance gets its own recordsets, created while fields initialize, before the
    ''' constructor body runs.
    ''' </summary>
    Dim TbContratos_Gestao_Valores_Variaveis As ADODB.Recordset = New ADODB.Recordset

    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    Dim Linha_Atual As Integer
    Dim frm_Chamou_Local As String = ""
    Dim codigoContrato As String = ""

    Private validaDigitacao As Boolean = False
    ''' <summary>
    ''' Computed once per form instance, when fields initialize.
    ''' </summary>
    Private numeroCasasDecimais = ObterNumeroCasasDecimaisValorUnitario()
    Private estaPesquisando As Boolean = False

    ' >> Filtrar pela Data Login dos Usuarios.
    Private X_Filtrar_Dt_Login_Vl_Variavel_Contrato As Boolean = False
    Private X_Validar_Dt_Servidor_Validade_Contrato As Boolean = False

    Private _contratosServico As ContratosServico

    ''' <summary>
    ''' Bound 0 gives each array exactly one element.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees MyBase.Dispose runs even if disposing the components throws.
        Try
            ' The components container is released only on explicit disposal, and only if it was
            ' ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
