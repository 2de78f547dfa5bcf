' Partial form code for a search grid. The toolbar buttons, a grid double-click and the Enter key
' all route into Selecionar. Pesquisar triggers the search by simulating a keystroke. When the
' form was opened from one of a fixed set of almoxarifado screens, grid rows whose
' X_PERMITE_VENDER cell is False are painted in the colour held by Cor.
Imports System.Data.OleDb

Imports Mivorio.Funcoes

Partial Public Class frm_PesqPadrao_Tres_Colunas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Background colour given to rows that are flagged as not sellable in CellFormatting.
    ''' </summary>
    Dim Cor As Color

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        ' The key description is wrapped in braces so SendKeys treats it as a named key; a
        ' description such as F5 is sent as {F5}. The keystroke then reaches whatever key handler
        ' the form has for searching.
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
    End Sub

    Private Sub btn_MultiSelecao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_MultiSelecao.Click
        Call Selecionar()
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            Me.Close()

        Catch EX As Exception

            ' The error text is built from the exception message plus the running method's name,
            ' passed along with the form's Name.
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name(), Name, Nothing)

        End Try

    End Sub

    Private Sub dgv_Pesquisa_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting

        Try

            ' Select Case True runs the single Case below only when frm_Chamou matches one of the
            ' listed caller names. Any other caller leaves every row with its default style.
            Select Case True

                Case (frm_Chamou = "frm_Materiais_Almoxarifado") OrElse (frm_Chamou = "frm_Pedidos_Configuracoes_Almoxarifado") OrElse (frm_Chamou = "frm_Pedidos_Balcao_Almoxarifado") OrElse (frm_Chamou = "frm_Pedidos_Rapido_Almoxarifado") OrElse
                     (frm_Chamou = "frm_Importar_NFe_Almoxarifado") OrElse (frm_Chamou = "frm_Importar_CTe_Almoxarifado") OrElse
                     (frm_Chamou = "frm_Materiais_Ficha_Tecnica_Almoxarifado") OrElse (frm_Chamou = "frm_Importar_NFe_NotaFiscal_Entrada_Almoxarifado") OrElse
                     (frm_Chamou = "frm_Importar_NFe_Outras_Notas_Almoxarifado") OrElse
                     (frm_Chamou = "frm_Materiais_Almoxarifado_Transferencias_Almoxarifado_Saida") OrElse (frm_Chamou = "frm_Materiais_Almoxarifado_Transferencias_Almoxarifado_Entrada") OrElse
                     (frm_Chamou = "frm_Consulta_Estoque_Almoxarifado") OrElse (frm_Chamou = "frm_Rel_Materiais_Almoxarifado") OrElse (frm_Chamou = "frm_Materiais_Contagem_Estoque_Itens_Almoxarifado") OrElse
                     (frm_Chamou = "frm_Filial_Almoxarifado") OrElse
                     (frm_Chamou = "frm_Fracionamento_Saida_Almoxarifado") OrElse (frm_Chamou = "frm_Fracionamento_Entrada_Almoxarifado") OrElse
                     (frm_Chamou = "frm_Ordem_Producao_Produto_Produzido_Almoxarifado") OrElse (frm_Chamou = "frm_Ordem_Producao_Consumo_Almoxarifado") OrElse
                     (frm_Chamou = "frm_Pedidos_Itens_Almoxarifado") OrElse (frm_Chamou = "frm_Orcamentos_Itens_Almoxarifado") OrElse (frm_Chamou = "frm_Requisicao_Itens_Almoxarifado") OrElse
                     (frm_Chamou = "frm_Outras_Notas_Itens_Almoxarifado") OrElse
                     (frm_Chamou = "frm_NotaFiscal_Entrada_Itens_Almoxarifado") OrElse (frm_Chamou = "frm_Notas_Faturamento_Itens_Almoxarifado") OrElse
                     (frm_Chamou = "frm_Vendedor_Almoxarifado") OrElse
                     (frm_Chamou = "frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Almoxarifado")

                    ' Guards the row lookup when the grid has no rows.
                    If dgv_Pesquisa.RowCount > 0 Then
                        ' Only a cell value equal to False recolours the row. If reading the cell
                        ' throws, the empty Catch swallows it and the cell keeps its normal
                        ' formatting.
                        If dgv_Pesquisa.Rows(e.RowIndex).Cells("X_PERMITE_VENDER").Value = False Then
                            dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Cor
                        End If
                    End If

            End Select

        Catch ex As Exception

        End Try

    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub


    Private Sub dgv_Pesquisa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try

            ' Keys other than Enter are ignored here and keep the grid's default behaviour.
            If e.KeyCode() = Keys.Enter Then

                Call Selecionar()

            End If

        Catch EX As Exception

            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name(), Name, Nothing)

        End Try

    End Sub

End Class
