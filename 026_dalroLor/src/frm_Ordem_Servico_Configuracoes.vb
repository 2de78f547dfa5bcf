' Declares the controls and state of a service-order settings form, then builds it in the
' constructor and tears it down in Dispose. Its fields include two ADODB recordsets, paired
' current and previous data arrays, and a flag.
Imports ADODB
Imports dalroLor.nMivorio_Start_UP
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Servico_Configuracoes
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lkb_Forma_Pagamento As LinkLabel
    Friend WithEvents lkb_Carteira As LinkLabel
    Friend WithEvents Label3 As Label
    Friend WithEvents cmb_Validar_Estoque_Ordem_Servico As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cmbVeiculoOsAgrupada As ComboBox
    Friend WithEvents labelCalcularEstoqueDataFinalizacao As Label
    Friend WithEvents cmbCalcularEstoqueDataEntrega As ComboBox

    ''' <summary>
    ''' Field initializers create both recordsets before the constructor body runs.
    ''' </summary>
    Dim TbConfiguracao_Pedidos As ADODB.Recordset = New ADODB.Recordset
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' An upper bound of 0 gives each array exactly one element.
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
        Try
            ' Components are released only on an explicit dispose, not on the finalizer path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally, the base Dispose still runs if releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
