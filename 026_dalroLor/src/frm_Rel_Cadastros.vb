' Windows Forms dialog whose fields hold the controls for several event-related selection groups,
' plus an ADODB recordset, a report-name string and a Boolean flag kept as form state. The
' constructor only calls InitializeComponent. Disposal frees the component container first and
' then always passes control to the base Form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Rel_Cadastros
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btn_Vendedor_Indicador_Venda As Button
    Friend WithEvents lbl_Vendedor_Indicador_Venda As Label
    ''' <summary>
    ''' Each of the four event groups repeats one pattern: a Panel holding a TextBox, a numbered
    ''' Label, a Button and a named Label.
    ''' </summary>
    Friend WithEvents pnl_Tipo_Evento As Panel
    Friend WithEvents txt_Tipo_Evento As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents btn_Tipo_Evento As Button
    Friend WithEvents lbl_Tipo_Evento As Label
    Friend WithEvents pnl_Origem_Evento As Panel
    Friend WithEvents txt_Origem_Evento As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents btn_Origem_Evento As Button
    Friend WithEvents lbl_Origem_Evento As Label
    Friend WithEvents pnl_Status_Evento As Panel
    Friend WithEvents txt_Status_Evento As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btn_Status_Evento As Button
    Friend WithEvents lbl_Status_Evento As Label
    Friend WithEvents pnl_Evento As Panel
    Friend WithEvents txt_Evento As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btn_Evento As Button
    Friend WithEvents lbl_Evento As Label

    ''' <summary>
    ''' Created with the form through New, so the recordset object exists before any method uses it.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Dim Ds_Nome_Relatorio As String = ""

    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs if disposing the components throws.
        Try
            ' The container is released only on explicit disposal, not from finalization, and only
            ' when it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
