' Builds instalment-editing screens from one base form that takes the instalment table, the column
' linking rows to a document and the name of the document's screen; the two subclasses supply
' these for purchase orders and financial projections. On Load the base finds that document screen
' among the open forms, reads its lbl_Cod and lists the matching instalments. Salvar checks and
' writes the rows back by CD_ID, then closes the screen.
Imports System.Reflection

''' <summary>
''' The instalments of the document open on its screen (the purchase order's, the projection's),
''' by the document's lbl_Cod: listed by number, with the due date and value of each editable and
''' saved row by row. lbl_ID holds the chosen instalment's CD_ID for the change log.
''' </summary>
Public MustInherit Class Parcelas_Documento
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents lbl_ID As New Label With {.Name = "lbl_ID", .Visible = False}
    Friend WithEvents dgv_Detalhamento As DataGridView

    ''' <summary>
    ''' Set once by the subclass constructors; these names are put straight into the SQL text.
    ''' </summary>
    Private ReadOnly Tabela As String
    Private ReadOnly Coluna_Documento As String
    Private ReadOnly Tela_Documento As String
    ''' <summary>
    ''' Stays 0 when the document screen or its code is not found, which then lists the instalments
    ''' of document 0.
    ''' </summary>
    Private Cd_Documento As Long

    Protected Sub New(ByVal Titulo As String, ByVal Tabela As String, ByVal Coluna_Documento As String, ByVal Tela_Documento As String)
        Me.Tabela = Tabela
        Me.Coluna_Documento = Coluna_Documento
        Me.Tela_Documento = Tela_Documento
        Me.Name = Me.GetType().Name
        Me.Text = Titulo
        Me.ClientSize = New Size(700, 420)
        dgv_Detalhamento = Grade(Me, "dgv_Detalhamento")
        dgv_Detalhamento.ReadOnly = False
        Controls.Add(lbl_ID)
        Barra_Botoes(Me, btn_Salvar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub Parcelas_Documento_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' f IsNot Me keeps this screen out of the match; when several open screens share the
            ' name, the first one wins.
            Dim Documento As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = Tela_Documento)
            Dim Codigo = If(Documento Is Nothing, Nothing, Documento.Controls.Find("lbl_Cod", True).FirstOrDefault())
            Cd_Documento = If(Codigo IsNot Nothing AndAlso IsNumeric(Codigo.Text), CLng(Codigo.Text), 0)
            dgv_Detalhamento.DataSource = Tabela_Recordset(Executar_Consulta("SELECT CD_ID, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA FROM DBO." & Tabela &
                                                                            " WHERE " & Coluna_Documento & " = ? ORDER BY NR_PARCELA", Cd_Documento))
            For Each Coluna As DataGridViewColumn In dgv_Detalhamento.Columns
                ' Only DT_VENCIMENTO and VL_PARCELA stay editable; CD_ID and NR_PARCELA are needed
                ' when saving and must not change.
                Coluna.ReadOnly = Not (Coluna.Name = "DT_VENCIMENTO" OrElse Coluna.Name = "VL_PARCELA")
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_CurrentCellChanged(sender As Object, e As EventArgs) Handles dgv_Detalhamento.CurrentCellChanged
        ' The grid's columns come from the query, so CD_ID is there; with no current row the label
        ' is cleared.
        lbl_ID.Text = If(dgv_Detalhamento.CurrentRow Is Nothing, "", Convert.ToString(dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value))
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' EndEdit commits a cell still being edited into the DataTable before the rows are
            ' read.
            dgv_Detalhamento.EndEdit()
            For Each Parcela As DataRow In CType(dgv_Detalhamento.DataSource, DataTable).Rows
                ' Rows are written one at a time and the first invalid one stops the loop, so the
                ' rows before it are already saved.
                If Not IsDate(Parcela("DT_VENCIMENTO")) OrElse Not IsNumeric(Parcela("VL_PARCELA")) Then
                    MsgBox("Parcela " & CStr(Parcela("NR_PARCELA")) & " com Vencimento ou Valor Inválido.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                Executar_Consulta("UPDATE DBO." & Tabela & " SET DT_VENCIMENTO = ?, VL_PARCELA = ? WHERE CD_ID = ?",
                                  CDate(Parcela("DT_VENCIMENTO")), CDec(Parcela("VL_PARCELA")).ToString(Globalization.CultureInfo.InvariantCulture), CLng(Parcela("CD_ID")))
            Next
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class

''' <summary>Instalments of the purchase order (TBL_COMPRAS_ORDEM_COMPRA_PARCELAS).</summary>
Public Class frm_Compras_Ordem_Compra_Parcelas
    Inherits Parcelas_Documento
    Public Sub New()
        ' The purchase order screen's lbl_Cod gives CD_ORDEM_COMPRA.
        MyBase.New("Parcelas da Ordem de Compra", "TBL_COMPRAS_ORDEM_COMPRA_PARCELAS", "CD_ORDEM_COMPRA", "frm_Compras_Ordem_Compra")
    End Sub
End Class

''' <summary>Instalments of the financial projection (TBL_FINANCEIRO_PROJECOES_PARCELAS).</summary>
Public Class frm_Financeiro_Projecoes_Parcelas
    Inherits Parcelas_Documento
    Public Sub New()
        ' Projection instalments are keyed by CD_LANCAMENTO of frm_Financeiro_Projecoes.
        MyBase.New("Parcelas da Projeção Financeira", "TBL_FINANCEIRO_PROJECOES_PARCELAS", "CD_LANCAMENTO", "frm_Financeiro_Projecoes")
    End Sub
End Class
