' Loads the items of one document, grouped by material, into an in-memory table whose conferred
' quantity starts at zero, adds each product read to its row, and on Finalizar flags the document
' only when every row matches. Load picks the table, key column and quantity column from the
' caller's name and takes the document code from the caller's open form. Carrega_Grid runs again
' whenever the document field validates. The shared Produtos table must be loaded before reading
' or finishing does anything. Conferred counts live only in memory, so reloading or closing the
' form drops them.
Imports System.Reflection

''' <summary>
''' Product conference of a document before it goes on: the stock count (frm_Materiais_Contagem_Estoque),
''' the purchase entry (frm_NotaFiscal_Entrada) or the transfer request (the other callers), named
''' by frm_Nome. Each product read (code or bar code) adds lbl_NrQuantidade (1, or the quantity typed
''' in frm_Conferencias_Produtos_Quantidades with btn_Digitar_Quantidade on) to its row; Finalizar
''' marks the document X_CONFERIDO when every product's conferred quantity equals the document's.
''' </summary>
Public Class frm_Conferencias_Produtos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CheckOnClick makes this a toggle; while it is checked, each accepted read opens the quantity
    ''' dialog instead of adding 1.
    ''' </summary>
    Friend WithEvents btn_Digitar_Quantidade As New ToolStripButton With {.Name = "btn_Digitar_Quantidade", .Text = "Digitar Quantidade", .CheckOnClick = True}
    Friend WithEvents btn_Finalizar As New ToolStripButton With {.Name = "btn_Finalizar", .Text = "Finalizar Conferência"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Lancamento As New TextBox With {.Name = "txt_Lancamento", .Width = 90}
    Friend WithEvents txt_Produto As New TextBox With {.Name = "txt_Produto", .Width = 200}
    ''' <summary>
    ''' Holds the amount the next read adds; the read handler resets it to "1" and the quantity
    ''' dialog may overwrite it.
    ''' </summary>
    Friend WithEvents lbl_NrQuantidade As New Label With {.Name = "lbl_NrQuantidade", .AutoSize = True, .Text = "1"}
    Friend WithEvents dgv_Produtos As DataGridView

    ''' <summary>
    ''' These defaults serve the transfer request; Load may replace all three. Tabela is used with
    ''' "_ITENS" appended for the items query and bare for the X_CONFERIDO update.
    ''' </summary>
    Private Tabela As String = "TBL_COMPRAS_SOLICITACAO"
    Private Campo_Codigo As String = "CD_SOLICITACAO"
    Private Campo_Quantidade As String = "NR_QUANTIDADE"
    ''' <summary>
    ''' Nothing until a numeric document code has been loaded; reading and Finalizar both exit while
    ''' it is Nothing.
    ''' </summary>
    Private Produtos As DataTable

    Public Sub New()
        Me.Name = "frm_Conferencias_Produtos"
        Me.Text = "Conferência de Produtos"
        Me.ClientSize = New Size(760, 460)
        Me.KeyPreview = True
        dgv_Produtos = Grade(Me, "dgv_Produtos")
        Dim Campos = Painel_Campos(Me, 70)
        Linha_Tela(Campos, "Lançamento", txt_Lancamento)
        Linha_Tela(Campos, "Produto", txt_Produto, lbl_NrQuantidade)
        Barra_Botoes(Me, btn_Digitar_Quantidade, btn_Finalizar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Conferencias_Produtos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' frm_Nome may be Nothing; coalescing it to "" keeps StartsWith from throwing.
            Dim Nome_Chamou As String = If(frm_Nome, "")
            ' This is a prefix match, so any caller name beginning with these texts selects that
            ' table; any other name keeps the defaults.
            If Nome_Chamou.StartsWith("frm_Materiais_Contagem_Estoque") Then
                Tabela = "TBL_MATERIAIS_CONTAGEM_ESTOQUE" : Campo_Codigo = "CD_LANCAMENTO" : Campo_Quantidade = "NR_QUANTIDADE_CONTAGEM"
            ElseIf Nome_Chamou.StartsWith("frm_NotaFiscal_Entrada") Then
                Tabela = "TBL_COMPRAS_NOTAFISCAL_ENTRADA" : Campo_Codigo = "CD_ENTRADA" : Campo_Quantidade = "NR_QUANTIDADE"
            End If

            ' The document shown by the caller: its lbl_Cod / txt_Codigo, else the current row of its grid.
            Dim Chamou As Form = Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot Me AndAlso f.Name <> "" AndAlso Nome_Chamou.StartsWith(f.Name)).
                                 OrderByDescending(Function(f) f.Name.Length).FirstOrDefault()
            ' Candidates are open forms whose name is a prefix of frm_Nome, and the longest name
            ' wins. For example, with frm_Nome "frm_NotaFiscal_Entrada", an open
            ' "frm_NotaFiscal_Entrada" beats an open "frm_NotaFiscal".
            If Chamou IsNot Nothing Then
                ' lbl_Cod is tried before txt_Codigo, and the first one holding a number is used.
                For Each Nome In {"lbl_Cod", "txt_Codigo"}
                    Dim Achado = Chamou.Controls.Find(Nome, True).FirstOrDefault()
                    If Achado IsNot Nothing AndAlso IsNumeric(Achado.Text) Then txt_Lancamento.Text = Achado.Text : Exit For
                Next
                If Not IsNumeric(txt_Lancamento.Text) Then
                    ' As a fallback, the current row of dgv_Pesquisa is tried before
                    ' dgv_Detalhamento, and only from a grid that has a column named after the key
                    ' field.
                    For Each Grid In Chamou.Controls.Find("dgv_Pesquisa", True).Concat(Chamou.Controls.Find("dgv_Detalhamento", True)).OfType(Of DataGridView)()
                        If Grid.CurrentRow IsNot Nothing AndAlso Grid.Columns.Contains(Campo_Codigo) Then txt_Lancamento.Text = Convert.ToString(Grid.CurrentRow.Cells(Campo_Codigo).Value) : Exit For
                    Next
                End If
            End If

            ' This runs even when no code was found; Carrega_Grid then leaves the grid empty until
            ' the user types a code.
            Call Carrega_Grid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Grid()
        ' A blank or non-numeric code unbinds the grid without querying.
        If Not IsNumeric(txt_Lancamento.Text) Then
            dgv_Produtos.DataSource = Nothing
            Exit Sub
        End If
        ' SUM merges repeated item lines of one material into one row; for example, lines of 3 and
        ' 2 units give NR_QUANTIDADE 5. The alias is always NR_QUANTIDADE, whatever
        ' Campo_Quantidade is, so later code reads a single name.
        Produtos = Tabela_Recordset(Executar_Consulta(
            "SELECT I.CD_MATERIAL, M.DS_MATERIAL, SUM(I." & Campo_Quantidade & ") AS NR_QUANTIDADE, 0.0 AS NR_QUANTIDADE_CONFERIDA " &
            "FROM DBO." & Tabela & "_ITENS AS I INNER JOIN DBO.TBL_MATERIAIS AS M ON M.CD_MATERIAL = I.CD_MATERIAL " &
            "WHERE I." & Campo_Codigo & " = ? GROUP BY I.CD_MATERIAL, M.DS_MATERIAL ORDER BY I.CD_MATERIAL", CLng(txt_Lancamento.Text)))
        ' The conferred column is made writable here so the read handler can add into it.
        Produtos.Columns("NR_QUANTIDADE_CONFERIDA").ReadOnly = False
        dgv_Produtos.DataSource = Produtos
    End Sub

    ''' <summary>
    ''' Every validation reloads the document, which resets all conferred counts to 0.
    ''' </summary>
    Private Sub txt_Lancamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Lancamento.Validating
        Try
            Call Carrega_Grid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' Only Enter acts, and only with something typed and a document loaded.
            If e.KeyCode <> Keys.Enter OrElse Trim(txt_Produto.Text) = "" OrElse Produtos Is Nothing Then Exit Sub
            ' Enter is consumed here so it goes no further as a key press.
            e.SuppressKeyPress = True

            ' The text matches either the material code compared as text or the bar code; only the
            ' first row found is used.
            Dim Rs As ADODB.Recordset = Executar_Consulta("SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CAST(CD_MATERIAL AS VARCHAR(20)) = ? OR CD_CODBARRA = ?",
                                                          Trim(txt_Produto.Text), Trim(txt_Produto.Text))
            ' When nothing is found, Material is "", which matches no grid row, so the "does not
            ' belong" message shows.
            Dim Material As String = If(Rs.EOF, "", Convert.ToString(Rs.Fields("CD_MATERIAL").Value))
            Rs.Close()

            Dim Linha As DataRow = Produtos.Rows.Cast(Of DataRow)().FirstOrDefault(Function(r) Convert.ToString(r("CD_MATERIAL")) = Material)
            If Linha Is Nothing Then
                MsgBox("Produto não Pertence ao Lançamento!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else
                ' The reset comes before the dialog, so a read without the dialog always adds
                ' exactly 1.
                lbl_NrQuantidade.Text = "1"
                If btn_Digitar_Quantidade.Checked Then
                    ' The dialog waits for the user before the next line runs. If 4 is typed, a
                    ' row at 2 becomes 6.
                    frm_Chamou = Me.Name
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Conferencias_Produtos_Quantidades)
                End If
                ' When the label is left non-numeric, the read adds nothing.
                If IsNumeric(lbl_NrQuantidade.Text) Then Linha("NR_QUANTIDADE_CONFERIDA") = CDbl(Linha("NR_QUANTIDADE_CONFERIDA")) + CDbl(lbl_NrQuantidade.Text)
            End If
            ' The product box is cleared whether or not the read was accepted, ready for the next
            ' read.
            txt_Produto.Text = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        Try
            If Produtos Is Nothing OrElse Not IsNumeric(txt_Lancamento.Text) Then Exit Sub

            ' Equality is exact in Double, so both under-counts and over-counts block. For
            ' example, expected 5 with 4 conferred lists "code - description".
            Dim Divergentes = Produtos.Rows.Cast(Of DataRow)().Where(Function(r) CDbl(r("NR_QUANTIDADE")) <> CDbl(r("NR_QUANTIDADE_CONFERIDA"))).
                              Select(Function(r) r("CD_MATERIAL").ToString & " - " & r("DS_MATERIAL").ToString).ToList()
            If Divergentes.Count > 0 Then
                MsgBox("Existem Produtos com Quantidade Divergente:" & vbNewLine & String.Join(vbNewLine, Divergentes), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The flag goes on the header table (no "_ITENS" suffix), keyed by the same code
            ' column used to load the items.
            Executar_Consulta("UPDATE DBO." & Tabela & " SET X_CONFERIDO = 1 WHERE " & Campo_Codigo & " = ?", CLng(txt_Lancamento.Text))
            MsgBox("Conferência Concluída com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
