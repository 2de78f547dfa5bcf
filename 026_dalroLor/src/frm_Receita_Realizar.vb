' Declares fields and lifetime code for the Windows Forms form frm_Receita_Realizar. It holds
' WithEvents controls, two ADODB recordsets, two one-element string arrays and two service fields.
' The constructor calls InitializeComponent, and Dispose releases the components container before
' the base form.
Imports nMivorio.Empresarial.Controls
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade.OrcadoRealizado
Imports Mivorio.Empresarial.Repositorio
Imports System.Data.SqlClient
Imports System.IO.StringReader
Imports System.IO.StringWriter
Imports Microsoft.VisualBasic
Imports System.Threading.Thread
Imports System

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Receita_Realizar
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents lkbColaborador As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_Colaborador As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Colaborador As System.Windows.Forms.Label
    Friend WithEvents btnColaborador As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtContaGerencial As System.Windows.Forms.TextBox
    Friend WithEvents lblContaGerencial As System.Windows.Forms.Label
    Friend WithEvents btnContaGerencial As System.Windows.Forms.Button
    Friend WithEvents txt_VlSaldo As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlUsado As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

    '
    ' Objetos de Recordset
    '
    Dim TbReceita As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Both recordsets are created as field initializers, so they exist before the constructor body
    ''' runs.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    ' ****************************************************
    '    Histórico de alterações nos campos
    ' ****************************************************
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' With an upper bound of 0, each array starts with one element holding Nothing.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Both fields hold Nothing until assigned.
    ''' </summary>
    Private _contextoIoc As BancoContextoBase
    Private _custosDesdobradosServico As BuscarCustoDesdobradoServico

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if components.Dispose throws.
        Try
            ' Disposing is False on the finalizer path, so the container is only released on an
            ' explicit Dispose; a Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
