' Holds the disposal logic, control fields and per-instance state of a Windows Forms window. The
' constructor builds the controls, and Dispose releases the component container before the base
' form. The remaining fields hold two ADO recordsets, two string arrays, a database context and a
' cost lookup service.
#Region "Imports"

Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade.OrcadoRealizado

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Custos_Orcados
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed if releasing the components
        ' throws.
        Try
            ' Components are released only on an explicit dispose, not from finalization, and only
            ' if the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lkbColaborador As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_Colaborador As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Colaborador As System.Windows.Forms.Label
    Friend WithEvents btnColaborador As System.Windows.Forms.Button
    Friend WithEvents btnContaGerencial As Button
    Friend WithEvents lblContaGerencial As Label
    Friend WithEvents txtContaGerencial As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_VlUsado As TextBox
    Friend WithEvents txt_VlSaldo As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label8 As Label

#Region "Declarações"

    ''' <summary>
    ''' Each form instance creates its own recordsets here, unopened.
    ''' </summary>
    Dim TbCentroCusto As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' An upper bound of 0 makes each array start with one element, which is Nothing.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Dim _contextoIoc As BancoContexto 'CONTEXTO IOC - DI

    'SERVIÇOS CustosDesdobrados
    Dim _custosDesdobradosServico As BuscarCustoDesdobradoServico 'SERVIÇO BuscarCustosDesdobrados

#End Region

    ''' <summary>
    ''' InitializeComponent runs first so the WithEvents control fields are assigned before other
    ''' code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
