' Shows lot-level stock for a material and lets the user open a single lot. The search validates
' the product code, builds a SQL-style filter text from the company, branch and product boxes, and
' binds the repository result to the lots grid. Double-clicking a row stores the lot code in
' shared values and opens the lot form as an MDI child. The branch configuration routine sets
' number formats on the grid's quantity and price columns. Each routine shows progress on the main
' form's status bar and sends exceptions to Trata_Erros.
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio

Partial Public Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

    Private Sub ObterEstoqueLotes()
        Try
            ' The error is only flagged here. The check below decides whether to stop, so an error
            ' flagged on any other control of this form also blocks the search.
            If Not IsNumeric(txt_Produto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Lotes."
            ' The first clause is always present and always true, so each optional filter can just
            ' append " AND (...)". For example, company 1 and product 50 give "(...CD_MATERIAL >
            ' 0) AND (...CD_EMPRESA = 1) AND (...CD_MATERIAL = 50)".
            Dim Condicionais As String = String.Format("(TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_MATERIAL > 0){0}",
                                                       vbNewLine)

            If IsNumeric(txt_Empresa.Text) Then
                Condicionais += String.Format(" AND (TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_EMPRESA = {0}){1}",
                                              txt_Empresa.Text, vbNewLine)
            End If

            If IsNumeric(txt_Filial.Text) Then
                Condicionais += String.Format(" AND (TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_FILIAL = {0}){1}",
                                              txt_Filial.Text, vbNewLine)
            End If

            If IsNumeric(txt_Produto.Text) Then
                Condicionais += String.Format(" AND (TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_MATERIAL = {0}){1}",
                                              txt_Produto.Text, vbNewLine)
            End If

            Loading_Inicia(False)

            ' Columns are not generated from the data source, so only the columns already defined
            ' on the grid show values.
            dgv_Lotes.AutoGenerateColumns = False
            dgv_Lotes.DataSource = _materialRepositorio.ObterEstoqueLotes(Condicionais)

            Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."

            If txt_Produto.Enabled Then txt_Produto.Focus()

        Catch Ex As Exception
            ' Resets the loading indicator and the status text so that a failed search does not
            ' leave the form in a waiting state.
            Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Lotes_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Lotes.DoubleClick
        Try
            ' Double-clicks on an empty grid are ignored.
            If dgv_Lotes.RowCount > 0 Then
                ' Codigo_Pesquisado and frm_Nome are set before CentraMDIFilho opens the lot form.
                Codigo_Pesquisado = CLng(dgv_Lotes.CurrentRow.Cells("CD_LOTE").Value)
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Lotes, 0L)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub CarregarConfiguracoesFilial()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            ' Lets the status text repaint before the repository call runs on the UI thread.
            Application.DoEvents()

            Dim Filial = _filialRepositorio.ObterFilial(CInt(Codigo_Empresa), CInt(Codigo_Filial))
            If Filial IsNot Nothing Then
                ' A value of zero or less leaves the designer format in place. A value of 3 gives
                ' "n3", which shows 1234.5 as 1,234.500 (separators depend on the culture).
                If Filial.CasasDecimaisQuantidade > 0 Then
                    NR_ESTOQUE_LOTE.DefaultCellStyle.Format = String.Format("n{0}", Filial.CasasDecimaisQuantidade)
                    NR_QUANTIDADE_REQUISICAO_LOTE.DefaultCellStyle.Format = String.Format("n{0}",
                                                                                          Filial.CasasDecimaisQuantidade)
                    NR_QUANTIDADE_PEDIDOS_LOTE.DefaultCellStyle.Format = String.Format("n{0}",
                                                                                       Filial.CasasDecimaisQuantidade)
                    NR_QUANTIDADE_ORCAMENTOS_LOTE.DefaultCellStyle.Format = String.Format("n{0}",
                                                                                          Filial.CasasDecimaisQuantidade)
                End If

                If Filial.CasasDecimaisValorUnitario > 0 Then
                    ' Unlike its sibling columns, this column is looked up by name in the grid's
                    ' Columns collection.
                    dgv_Lotes.Columns("VL_MINIMO_VENDA_LOTE").DefaultCellStyle.Format = String.Format("n{0}",
                                                                                                      Filial.CasasDecimaisValorUnitario)
                    VL_VENDA_LOTE.DefaultCellStyle.Format = String.Format("n{0}", Filial.CasasDecimaisValorUnitario)
                End If
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
End Class
