' Holds the designer-declared part of an entity search form: grid text columns, a few flags and
' strings, a selection event, and public slots for three delivery-control forms. The constructor
' runs InitializeComponent; Dispose releases the components container, then the base form.
Imports dalroLor.Rotinas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_PesqEntidades
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents X_ATIVO_EXTENSO As DataGridViewTextBoxColumn
    Friend WithEvents _X_FORNECEDOR_DESPESA As DataGridViewTextBoxColumn
    Friend WithEvents _NR_CNH As DataGridViewTextBoxColumn
    Friend WithEvents _X_UTILIZA_GRADE_TRIBUTARIA As DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPO As DataGridViewTextBoxColumn
    Friend WithEvents NR_REGISTRO_INTERNACIONAL As DataGridViewTextBoxColumn

    ' Para fixar um conteudo quando precisar fazer uma rotina temporaria
    Dim Dt_Atual As String
    Dim X_Tecnico_Vendedor As Boolean = False
    Dim txt_Relatorio As String
    Dim lbl_Relatorio As String
    Private X_Pesquisa_Nome_Digitado As Boolean = False

    ''' <summary>
    ''' Uses frm_PesqPadrao's delegate type, so handlers written for that form's selection event fit
    ''' here too.
    ''' </summary>
    Public Event SelecionarConcluido As frm_PesqPadrao.SelecionarConcluidoEventHandler

    Public frmControleEntrega As frm_ControleEntrega
    Public frmControleEntregaMontagemCarga As frm_ControleEntregaMontagemCarga
    Public frmFechamentoEntrega As frm_ControleEntregaFechamentoCarga

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Skipped during finalization (disposing False) or when no container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form is disposed even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
