' Event handlers for a material search form that keep the detail tabs in step with the selected
' search row and decorate its grids. A cell click, a row change or a tab click runs the same
' dispatch on the selected tab's caption, loading stock by branch or sale values by payment-form
' index. Edits in two columns are limited to decimal input, inactive rows are tinted, and stock
' rows get a status icon. The three image fields and the stock flag are only read in these
' handlers.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.VisualBasic.CompilerServices
Imports Mivorio.Extensões

Partial Public Class frm_PesqMateriais_Gravar_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Status icons for stock cells: green when stock is above the minimum, yellow when it is
    ''' positive but not above the minimum, red when it is zero or less.
    ''' </summary>
    Dim img_Estoque_Green As Image
    Dim img_Estoque_Yellow As Image
    Dim img_Estoque_Red As Image

    ''' <summary>
    ''' When False, the stock-by-branch tab is not reloaded and keeps whatever it showed before.
    ''' </summary>
    Dim X_Exibir_Estoque As Boolean

    ''' <summary>
    ''' Uses the same dispatch as the SelectionChanged and tab Click handlers. Tabs are matched by
    ''' caption text, so renaming a tab's text stops its refresh without any error.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick

        If dgv_Pesquisa.RowCount > 0 Then

            ' Any other tab caption falls through with no action.
            Select Case tab_Principal.SelectedTab.Text

                Case "Estoque por Filial"

                    'Verifica como esta configuração no cadastro da Empresa
                    If X_Exibir_Estoque Then

                        Call Get_Estoque()

                    Else

                        'Nao atualiza ou carrega o Grid de Estoque
                    End If

                Case "Valor Venda/Indíce Fr. Pagto."

                    Call Get_Valor_Indice_Forma_Pagamento()

            End Select

        End If

    End Sub

    ''' <summary>
    ''' The grid reuses its editing control across cells, so the handler is removed first. Otherwise
    ''' handlers would stack on each edit, and the filter would still run in columns that should
    ''' accept free text.
    ''' </summary>
    Private Sub dgv_Pesquisa_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Pesquisa.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal


        ' Columns are chosen by index, so reordering the grid's columns changes which ones are
        ' filtered.
        If DirectCast(sender, DataGridView).CurrentCell.ColumnIndex = 3 Then 'The column whose cells you want to restrict.

            'Chama a rotina que avalia se o String é um numero valido.
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal

        ElseIf DirectCast(sender, DataGridView).CurrentCell.ColumnIndex = 4 Then 'The column whose cells you want to restrict.

            'Chama a rotina que avalia se o String é um numero valido.
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal

        End If

    End Sub

    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting

        Try

            ' The tint goes on the whole row's default style, not only on this cell.
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "X_ATIVO_EXTENSO" Then

                If e.Value IsNot Nothing Then

                    If e.Value.ToString = "Não" Then

                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose

                    End If

                End If

            End If


        Catch ex As Exception

            ' The handler name is added so the error report shows which event failed.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Passes the table and the procedure name that feed this search to the shared
            ' information routine.
            Call Informacao_Tabelas(Me, "TBL_MATERIAIS", "SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' Saving is done by sending the keystroke mapped to Cd_Salvar, so the form's own key
            ' handling performs it. Braces are SendKeys syntax for named keys.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every row change, so the open tab follows the current row.
    ''' </summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged

        If dgv_Pesquisa.RowCount > 0 Then

            Select Case tab_Principal.SelectedTab.Text

                Case "Estoque por Filial"

                    'Verifica como esta configuração no cadastro da Empresa
                    If X_Exibir_Estoque Then

                        Call Get_Estoque()

                    Else

                        'Nao atualiza ou carrega o Grid de Estoque
                    End If

                Case "Valor Venda/Indíce Fr. Pagto."

                    Call Get_Valor_Indice_Forma_Pagamento()

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Covers switching tabs while a row is already selected.
    ''' </summary>
    Private Sub tab_Principal_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click

        If dgv_Pesquisa.RowCount > 0 Then

            Select Case tab_Principal.SelectedTab.Text

                Case "Estoque por Filial"

                    'Verifica como esta configuração no cadastro da Empresa
                    If X_Exibir_Estoque Then

                        Call Get_Estoque()

                    Else

                        'Nao atualiza ou carrega o Grid de Estoque
                    End If

                Case "Valor Venda/Indíce Fr. Pagto."

                    Call Get_Valor_Indice_Forma_Pagamento()

            End Select

        End If

    End Sub

    Private Sub dgv_Estoque_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Estoque.CellFormatting

        If dgv_Estoque.Columns(e.ColumnIndex).Name = "DS_IMAGEM_ESTOQUE" Then

            ' Example: stock 6 with minimum 5 gives green, stock 5 with minimum 5 gives yellow,
            ' and stock 0 or -2 gives red.
            If CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE").Value) > 0 Then


                If CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE").Value) > CDbl(dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE_MINIMO_GERAL").Value) Then

                    dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = img_Estoque_Green

                Else

                    dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = img_Estoque_Yellow

                End If

            Else

                dgv_Estoque.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE").Value = img_Estoque_Red

            End If

        End If

    End Sub

    Private Sub dgv_Estoque_Totais_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Estoque_Totais.CellFormatting

        If dgv_Estoque_Totais.Columns(e.ColumnIndex).Name = "DS_IMAGEM_ESTOQUE_TOTAL" Then

            ' The totals grid has only two states: positive totals get the green icon and anything
            ' else gets red, with no minimum check.
            If CDbl(dgv_Estoque_Totais.Rows(e.RowIndex).Cells("NR_ESTOQUE_TOTAL").Value) > 0 Then

                dgv_Estoque_Totais.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE_TOTAL").Value = img_Estoque_Green

            Else

                dgv_Estoque_Totais.Rows(e.RowIndex).Cells("DS_IMAGEM_ESTOQUE_TOTAL").Value = img_Estoque_Red

            End If

        End If

    End Sub

End Class
