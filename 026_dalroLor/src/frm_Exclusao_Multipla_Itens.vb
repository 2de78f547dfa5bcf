' The form builds its grid and toolbar in code. On load, it finds the calling screen among the
' open forms by the name in frm_Nome and looks that name up in Origens. It reads the document code
' from the caller's control and keeps table, column and code in three fields. Listar and the
' delete button read those fields. When any lookup fails, the fields stay empty, the grid shows
' nothing and the delete button does nothing.
Imports System.Reflection

''' <summary>
''' Deletes several items of a document at once. The items screen named by frm_Nome opens it; its
''' items table, the document column and the field holding the document's code are those the
''' screen's own single-item delete uses. The rows chosen in the grid are deleted by CD_ITEM, and
''' the screen reloads its grid and totals when this closes.
''' </summary>
Public Class frm_Exclusao_Multipla_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to these buttons; Barra_Botoes
    ''' places them in the form.
    ''' </summary>
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir Selecionados"}
    Friend WithEvents btn_Marcar_Todos As New ToolStripButton With {.Name = "btn_Marcar_Todos", .Text = "Selecionar Todos"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents dgv_Itens As DataGridView

    ''' <summary>Caller screen: items table, document column, the caller's field with the document code.</summary>
    Private Shared ReadOnly Origens As New Dictionary(Of String, String()) From {
        {"frm_Notas_Faturamento_Itens", {"TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO", "ed_Lancamento"}},
        {"frm_Notas_Faturamento_Servicos", {"TBL_NOTAS_FATURAMENTO_SERVICOS", "CD_LANCAMENTO", "ed_Lancamento"}},
        {"frm_Requisicao_Itens", {"TBL_REQUISICAO_ITENS", "CD_REQUISICAO", "ed_Requisicao"}},
        {"frm_Requisicao_Servicos", {"TBL_REQUISICAO_SERVICOS", "CD_REQUISICAO", "ed_Requisicao"}},
        {"frm_Pedidos_Itens", {"TBL_PEDIDOS_ITENS", "CD_PEDIDO", "ed_Pedido"}},
        {"frm_Pedidos_Servicos", {"TBL_PEDIDOS_SERVICOS", "CD_PEDIDO", "ed_Pedido"}},
        {"frm_Pedidos_Rapido_Novo", {"TBL_PEDIDOS_ITENS", "CD_PEDIDO", "lbl_Cod"}},
        {"frm_Pre_Venda_Itens", {"TBL_PDV_PRE_VENDA_ITENS", "CD_PRE_VENDA", "ed_Pedido"}},
        {"frm_Orcamentos_Servicos", {"TBL_ORCAMENTOS_SERVICOS", "CD_ORCAMENTO", "ed_Orcamento"}},
        {"frm_Orcamentos_Balcao", {"TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO", "lbl_Cod"}},
        {"frm_Pedidos_Balcao", {"TBL_PEDIDOS_ITENS", "CD_PEDIDO", "lbl_Cod"}},
        {"frm_NotaFiscal_Entrada_Itens", {"TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "CD_ENTRADA", "ed_Entrada"}},
        {"frm_Outras_Notas_Itens", {"TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA", "ed_Nota"}},
        {"frm_Compras_Solicitacao_Itens", {"TBL_COMPRAS_SOLICITACAO_ITENS", "CD_SOLICITACAO", "ed_Solicitacao"}},
        {"frm_Compras_Solicitacao_Transferencias", {"TBL_COMPRAS_SOLICITACAO_ITENS", "CD_SOLICITACAO", "lbl_Cod"}},
        {"frm_Compras_Ordem_Compra_Itens", {"TBL_COMPRAS_ORDEM_COMPRA_ITENS", "CD_ORDEM_COMPRA", "ed_Ordem_Compra"}},
        {"frm_Compras_Cotacao_Itens", {"TBL_COMPRAS_COTACAO_ITENS", "CD_COTACAO", "ed_Cotacao"}},
        {"frm_Tabela_Precos_Itens", {"TBL_TABELA_PRECOS_ITENS", "CD_TABELA_PRECO", "ed_Tabela"}},
        {"frm_Ordem_Servico_Produtos", {"TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM", "ed_Ordem"}},
        {"frm_Ordem_Producao_Consumo", {"TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA", "ed_Entrada"}},
        {"frm_Ordem_Producao_Produto_Produzido", {"TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "CD_ENTRADA", "ed_Entrada"}},
        {"frm_Ordem_Producao_Terceiros_Consumo", {"TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO", "CD_ENTRADA", "ed_Entrada"}},
        {"frm_Ordem_Producao_Terceiros_Produto_Produzido", {"TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO", "CD_ENTRADA", "ed_Entrada"}},
        {"frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos", {"TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_CONSUMIDO_ITENS", "CD_ENTRADA", "ed_Entrada"}},
        {"frm_Fracionamento_Entrada", {"TBL_FRACIONAMENTO_PRODUCAO_ENTRADA", "CD_FRACIONAMENTO", "ed_Entrada"}},
        {"frm_Fracionamento_Saida", {"TBL_FRACIONAMENTO_PRODUCAO_SAIDA", "CD_FRACIONAMENTO", "ed_Entrada"}}}

    ''' <summary>
    ''' Set only in Load from Origens. Table and column names are joined into the SQL text, while
    ''' the document code goes as a parameter.
    ''' </summary>
    Private Tabela As String = ""
    Private Coluna_Documento As String = ""
    ''' <summary>
    ''' Stays 0 until Load reads a numeric code from the caller.
    ''' </summary>
    Private Cd_Documento As Long

    Public Sub New()
        Me.Name = "frm_Exclusao_Multipla_Itens"
        Me.Text = "Exclusão Múltipla de Itens"
        Me.ClientSize = New Size(800, 450)
        ' KeyPreview lets the form see keys before the focused control does.
        Me.KeyPreview = True
        dgv_Itens = Grade(Me, "dgv_Itens")
        ' MultiSelect lets several rows be chosen for one delete.
        dgv_Itens.MultiSelect = True
        Barra_Botoes(Me, btn_Excluir, btn_Marcar_Todos, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub Listar()
        ' Rows come ordered by CD_ITEM. ClearSelection drops the selection the grid makes when
        ' bound, so no row is chosen for deletion until the user picks one.
        dgv_Itens.DataSource = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO." & Tabela & " WHERE " & Coluna_Documento & " = ? ORDER BY CD_ITEM", Cd_Documento))
        dgv_Itens.ClearSelection()
    End Sub

    Private Sub frm_Exclusao_Multipla_Itens_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim Origem() As String = Nothing
            ' The first open form, other than this one, whose Name equals frm_Nome is taken as the
            ' caller.
            Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = frm_Nome)
            If Chamou Is Nothing OrElse Not Origens.TryGetValue(Chamou.Name, Origem) Then Exit Sub
            ' The search includes nested containers. A label such as lbl_Cod works as well as a
            ' text box, because only Text is read.
            Dim Campo = Chamou.Controls.Find(Origem(2), True)
            If Campo.Length = 0 OrElse Not IsNumeric(Campo(0).Text) Then Exit Sub
            Tabela = Origem(0)
            Coluna_Documento = Origem(1)
            Cd_Documento = CLng(Campo(0).Text)
            Listar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Marcar_Todos_Click(sender As Object, e As EventArgs) Handles btn_Marcar_Todos.Click
        dgv_Itens.SelectAll()
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            ' An empty Tabela means Load found no valid caller, so nothing is deleted.
            If Tabela = "" OrElse dgv_Itens.SelectedRows.Count = 0 Then Exit Sub
            If MsgBox("Confirma a Exclusão dos " & dgv_Itens.SelectedRows.Count & " Itens Selecionados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluindo Itens."
            Application.DoEvents()
            ' Each selected row is deleted on its own by document and CD_ITEM; three selected rows
            ' give three DELETEs. If an error stops the loop, the rows already deleted stay
            ' deleted.
            For Each Linha As DataGridViewRow In dgv_Itens.SelectedRows
                Executar_Consulta("DELETE FROM DBO." & Tabela & " WHERE " & Coluna_Documento & " = ? AND CD_ITEM = ?", Cd_Documento, CLng(Linha.Cells("CD_ITEM").Value))
            Next
            ' Relisting shows what is left and clears the selection again.
            Listar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
