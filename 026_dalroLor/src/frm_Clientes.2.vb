' Declares the state shared by this form's other partial parts: two ADODB recordsets, Boolean
' flags that start False, strings that start empty, two one-element string arrays and a
' WebBrowser, all created with the form. The constructor builds the designer controls, and Dispose
' frees the component container before the base cleanup.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports Mivorio.Empresarial.TalsaRo

Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Entities
Imports IntegradorTerceiroDocFiscal.Domain.DTO.Request
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD
Imports MivorioWs.Domain
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    Dim TbClientes As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    Dim X_Localizou As Boolean = False
    Dim X_Gera_Conta_Adto As Boolean = False
    Dim Cod_Conta_CTB_Adto_Cliente As String = ""

    Dim Ds_Grupo_Formas_Pagamento_Financeiro As String = String.Empty
    Public NumeroRegistroInternacional As String = String.Empty ' Ado-500

    Dim X_Classificacao_Obrigatorio As Boolean = False
    Dim X_Grupo_Obrigatorio As Boolean = False
    Dim X_Gravar_Cod_Vendedor_Externo_Novo_Cliente As Boolean = False
    Dim X_Obrigatorio_Informar_Email_Cadastro_Cliente As Boolean = False
    Dim X_Obrigatorio_Informar_DDD_Telefone_Cadastro_Cliente As Boolean = False
    Dim X_Permite_Venda_APrazo As Boolean = False
    ''' <summary>
    ''' An upper bound of 0 gives each array one slot, index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim web As New WebBrowser

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are freed only on an explicit Dispose, not during finalization, and
            ' skipped when none exist.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so base disposal still runs if freeing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

End Class
