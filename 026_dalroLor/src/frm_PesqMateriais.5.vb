' Hands the rows selected in the materials search grid back to the screen that opened the search,
' chosen by the frm_Chamou key. For most keys, the CD_MATERIAL values of the selected rows are
' joined with semicolons into a product text box on the caller. The caller's label gets the
' multiple-selection caption, the main form's ErrorProvider is given an empty message for that
' box, a Tab is queued and this form closes. The price-table key instead inserts one
' TBL_TABELA_PRECOS_ITENS row per selected material through the shared CnBanco connection, and the
' label-printing key passes control to FiltroProduto. Any other key gets the codes in the shared
' codigos_Pesquisados variable, together with the Codigo_Pesquisado and SelecionouRegistroPesquisa
' flags.
Imports System
Imports System.Data
Imports System.Data.Linq
Imports System.Linq
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports dalroLor.ModuloMateriais.Business


Imports ADODB
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis

Imports Mivorio.FormBase.Libraries.Idioma
Imports dalroLor.Libraries.Reflection.Design
Imports Mivorio.FormBase.Libraries.Components
Imports dalroLor.ModuloFaturamento.Legacy
Imports dalroLor.ModuloRelatorios.Business

Partial Public Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once the user has picked several grid rows. Which caller fields are written depends
    ''' entirely on the string in frm_Chamou, so a new calling screen needs its own Case here or it
    ''' falls into Case Else.
    ''' </summary>
    Private Sub Multi_Selecao()
        Try
            ' A single row index shared by every branch, which works because only one Case runs
            ' per call; each loop walks it from 0 up to RowCount - 1.
            Dim i_cont As Integer = 0

            ' Reset before anything else so codes from an earlier search never leak into this one.
            ' Only the frm_Rel_Materiais branch and Case Else fill it again; the other branches
            ' leave it empty.
            codigos_Pesquisados = ""
            ' With an empty grid nothing is written to any caller and the form stays open. The
            ' only effect is the reset on the line above.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            ' DoEvents lets the status text repaint before the row loops and any database inserts
            ' keep the UI thread busy.
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            ' frm_Chamou is a routing key, not always a form name. For example,
            ' "frm_Rel_Materiais_ProdutoConsumo" and "frm_Exportar_Inventario" both write into
            ' frm_Rel_Materiais.
            Select Case (frm_Chamou)

                ' Fills the equipment box of frm_Rel_Faturamento; the plain "frm_Rel_Faturamento"
                ' key further down fills that form's product box instead.
                Case "frm_Rel_Faturamento_Equipamento"
                    frm_Rel_Faturamento.txt_Equipamento.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            ' Each selected code is appended followed by a separator, so selecting
                            ' codes 10, 25 and 31 builds "10;25;31;". The caption is rewritten on
                            ' every selected row, and it only changes if at least one row is
                            ' selected.
                            frm_Rel_Faturamento.txt_Equipamento.Text = frm_Rel_Faturamento.txt_Equipamento.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Rel_Faturamento.lbl_Equipamento.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    ' Drops the trailing separator left by the loop: "10;25;31;" has length 9, and
                    ' Mid keeps the first 8 characters, giving "10;25;31". Every text-box branch
                    ' below ends with the same trim.
                    frm_Rel_Faturamento.txt_Equipamento.Text = Mid(frm_Rel_Faturamento.txt_Equipamento.Text, 1, Len(frm_Rel_Faturamento.txt_Equipamento.Text) - 1)
                    ' Passes the filled box to Provider_Erro with an empty message, using the
                    ' ErrorProvider owned by frm_Principal.
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Equipamento, "", ErrorIconAlignment.MiddleLeft)
                    ' SendKeys queues the Tab rather than pressing it at once. It is handled after
                    ' Close() below, when the calling form is active again, so focus moves on from
                    ' the field just filled.
                    SendKeys.Send("{TAB}")

                ' Besides txt_Produto, this branch also fills codigos_Pesquisados. No Tab is sent
                ' here.
                Case "frm_Rel_Materiais"
                    frm_Rel_Materiais.txt_Produto.Text = ""

                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            ' Collects the same codes a second time in the shared variable, so
                            ' code outside this form can read them without touching the text box.
                            codigos_Pesquisados += dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Rel_Materiais.txt_Produto.Text += dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Rel_Materiais.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    ' Substring and Mid here both remove the one trailing ";" from their own copy
                    ' of the list.
                    codigos_Pesquisados = codigos_Pesquisados.Substring(0, codigos_Pesquisados.Length - 1)
                    frm_Rel_Materiais.txt_Produto.Text = Mid(frm_Rel_Materiais.txt_Produto.Text, 1, Len(frm_Rel_Materiais.txt_Produto.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_Produto, "", ErrorIconAlignment.MiddleLeft)


                ' Writes into the same frm_Rel_Materiais.txt_ProdutoConsumo box as the next branch
                ' but leaves lbl_ProdutoConsumo unchanged.
                Case "frm_Exportar_Inventario"
                    frm_Rel_Materiais.txt_ProdutoConsumo.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Rel_Materiais.txt_ProdutoConsumo.Text = frm_Rel_Materiais.txt_ProdutoConsumo.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                        End If
                        i_cont += 1
                    Loop
                    frm_Rel_Materiais.txt_ProdutoConsumo.Text = Mid(frm_Rel_Materiais.txt_ProdutoConsumo.Text, 1, Len(frm_Rel_Materiais.txt_ProdutoConsumo.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_ProdutoConsumo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                ' Consumption-product field of the materials report, keyed separately from its
                ' main product field.
                Case "frm_Rel_Materiais_ProdutoConsumo"
                    frm_Rel_Materiais.txt_ProdutoConsumo.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Rel_Materiais.txt_ProdutoConsumo.Text = frm_Rel_Materiais.txt_ProdutoConsumo.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Rel_Materiais.lbl_ProdutoConsumo.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Rel_Materiais.txt_ProdutoConsumo.Text = Mid(frm_Rel_Materiais.txt_ProdutoConsumo.Text, 1, Len(frm_Rel_Materiais.txt_ProdutoConsumo.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_ProdutoConsumo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                ' Technical-sheet product field of the same materials report form.
                Case "frm_Rel_Materiais_Produto_Ficha"
                    frm_Rel_Materiais.txt_ProdutoFichaTecnica.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Rel_Materiais.txt_ProdutoFichaTecnica.Text = frm_Rel_Materiais.txt_ProdutoFichaTecnica.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Rel_Materiais.lbl_ProdutoFichaTecnica.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Rel_Materiais.txt_ProdutoFichaTecnica.Text = Mid(frm_Rel_Materiais.txt_ProdutoFichaTecnica.Text, 1, Len(frm_Rel_Materiais.txt_ProdutoFichaTecnica.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_ProdutoFichaTecnica, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                ' From here down to the price-table branch, each Case repeats the same pattern:
                ' clear the box, append the selected codes with ";", trim the last character, call
                ' Provider_Erro and queue a Tab. Only the target form differs.
                Case "frm_Materiais_Conferencia_Estoque"
                    frm_Materiais_Conferencia_Estoque.txt_Produto.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Materiais_Conferencia_Estoque.txt_Produto.Text = frm_Materiais_Conferencia_Estoque.txt_Produto.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Materiais_Conferencia_Estoque.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Materiais_Conferencia_Estoque.txt_Produto.Text = Mid(frm_Materiais_Conferencia_Estoque.txt_Produto.Text, 1, Len(frm_Materiais_Conferencia_Estoque.txt_Produto.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Conferencia_Estoque.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")


                Case "frm_Rel_Faturamento"
                    frm_Rel_Faturamento.txt_Produto.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Rel_Faturamento.txt_Produto.Text = frm_Rel_Faturamento.txt_Produto.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Rel_Faturamento.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Rel_Faturamento.txt_Produto.Text = Mid(frm_Rel_Faturamento.txt_Produto.Text, 1, Len(frm_Rel_Faturamento.txt_Produto.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Rel_Fiscal"
                    frm_Rel_Fiscal.txt_Produto.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Rel_Fiscal.txt_Produto.Text = frm_Rel_Fiscal.txt_Produto.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Rel_Fiscal.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Rel_Fiscal.txt_Produto.Text = Mid(frm_Rel_Fiscal.txt_Produto.Text, 1, Len(frm_Rel_Fiscal.txt_Produto.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Fiscal.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Rel_Compras"
                    frm_Rel_Compras.txt_Produto.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Rel_Compras.txt_Produto.Text = frm_Rel_Compras.txt_Produto.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Rel_Compras.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Rel_Compras.txt_Produto.Text = Mid(frm_Rel_Compras.txt_Produto.Text, 1, Len(frm_Rel_Compras.txt_Produto.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Compras.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Tabela_Precos_Itens"

                    ' The table code must be plain integer text in ed_Tabela. Parsing uses the
                    ' invariant culture, so a blank or non-numeric value throws before any insert
                    ' and is reported by the Catch.
                    Dim cd_Tabela As Long = Long.Parse(frm_Tabela_Precos_Itens.ed_Tabela.Text.Trim(), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture)
                    ' Starting item number for the new rows. It is looked up once, filtered by the
                    ' parsed table code, and then advanced locally instead of being queried again
                    ' per row.
                    Dim itm As String = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_TABELA_PRECOS_ITENS", "CD_TABELA_PRECO = " & cd_Tabela.ToString(Globalization.CultureInfo.InvariantCulture))
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            ' A new ADODB command is built for every selected row, so parameters
                            ' appended for one row never carry over to the next.
                            Dim cmd_Insert As New ADODB.Command
                            cmd_Insert.ActiveConnection = CnBanco
                            ' The ? markers are positional. Dates come from GETDATE() on the
                            ' server, leaving eight markers for the seven string values and the
                            ' price appended below, in column order.
                            cmd_Insert.CommandText = "INSERT INTO DBO.TBL_TABELA_PRECOS_ITENS " &
                                            "(    CD_TABELA_PRECO,                                CD_ITEM,          CD_USUARIO,             CD_USUARIOAT,           CD_MATERIAL,                                                        DS_MATERIAL,                                                         DS_UNIDADE,                                                        DT_CADASTRO, DT_ATUALIZACAO, VL_UNITARIO) " &
                                            " VALUES " &
                                            "(?, ?, ?, ?, ?, ?, ?, GETDATE(),   GETDATE(),  ?)"
                            ' The order must match the column list: table, item, user twice
                            ' (creator and updater), material code, description and unit
                            ' abbreviation. Convert.ToString turns a null cell into an empty
                            ' string.
                            Dim valores As String() = {frm_Tabela_Precos_Itens.ed_Tabela.Text,
                                                       itm,
                                                       CStr(Codigo_Usuario),
                                                       CStr(Codigo_Usuario),
                                                       Convert.ToString(dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value),
                                                       Convert.ToString(dgv_Pesquisa.Rows(i_cont).Cells("DS_MATERIAL").Value),
                                                       Convert.ToString(dgv_Pesquisa.Rows(i_cont).Cells("DS_ABREVIATURA").Value)}
                            ' Each value becomes a wide-string input parameter sized to its own
                            ' length. Math.Max keeps the size at least 1, so an empty value such
                            ' as a missing abbreviation still gets a positive size.
                            For Each valor As String In valores
                                cmd_Insert.Parameters.Append(cmd_Insert.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(valor)), valor))
                            Next
                            ' The price is appended last to match VL_UNITARIO, the final column.
                            ' CDbl on the VL_VENDA cell throws if that cell is empty or not
                            ' numeric, which stops the loop at that row.
                            cmd_Insert.Parameters.Append(cmd_Insert.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, CDbl(dgv_Pesquisa.Rows(i_cont).Cells("VL_VENDA").Value)))
                            ' The row is written as soon as it is found. An error on a later row
                            ' jumps to the Catch, so rows already executed remain and the form
                            ' does not close.
                            cmd_Insert.Execute()

                            ' Advances the item number for the next selected row, for example "7"
                            ' becomes "8". Converting through Double means a non-numeric start
                            ' value fails here, after the first insert.
                            itm = CStr(CDbl(itm) + 1)

                        End If
                        i_cont += 1
                    Loop
                    ' Unlike the other branches, no codes are written to txt_Produto. The caption
                    ' is set after the loop even when no row was selected.
                    frm_Tabela_Precos_Itens.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Tabela_Precos_Itens.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                ' Stock-query screens and the multi-quote screen below follow the same append,
                ' trim and Tab pattern on their txt_Produto boxes.
                Case "frm_Consulta_Estoque"
                    frm_Consulta_Estoque.txt_Produto.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Consulta_Estoque.txt_Produto.Text = frm_Consulta_Estoque.txt_Produto.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Consulta_Estoque.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Consulta_Estoque.txt_Produto.Text = Mid(frm_Consulta_Estoque.txt_Produto.Text, 1, Len(frm_Consulta_Estoque.txt_Produto.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Consulta_Estoque.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Compras_Cotacao_Multipla"
                    frm_Compras_Cotacao_Multipla.txt_Produto.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Compras_Cotacao_Multipla.txt_Produto.Text = frm_Compras_Cotacao_Multipla.txt_Produto.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Compras_Cotacao_Multipla.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Compras_Cotacao_Multipla.txt_Produto.Text = Mid(frm_Compras_Cotacao_Multipla.txt_Produto.Text, 1, Len(frm_Compras_Cotacao_Multipla.txt_Produto.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Cotacao_Multipla.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Consulta_Estoque_Simplificado"
                    frm_Consulta_Estoque_Simplificado.txt_Produto.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Consulta_Estoque_Simplificado.txt_Produto.Text = frm_Consulta_Estoque_Simplificado.txt_Produto.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Consulta_Estoque_Simplificado.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Consulta_Estoque_Simplificado.txt_Produto.Text = Mid(frm_Consulta_Estoque_Simplificado.txt_Produto.Text, 1, Len(frm_Consulta_Estoque_Simplificado.txt_Produto.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Consulta_Estoque_Simplificado.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                ' Both maintenance screens, plain and audited, receive the list in their own
                ' product boxes.
                Case "frm_Materiais_Manutencao"
                    frm_Materiais_Manutencao.txt_Produto.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Materiais_Manutencao.txt_Produto.Text = frm_Materiais_Manutencao.txt_Produto.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Materiais_Manutencao.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Materiais_Manutencao.txt_Produto.Text = Mid(frm_Materiais_Manutencao.txt_Produto.Text, 1, Len(frm_Materiais_Manutencao.txt_Produto.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Manutencao.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_Manutencao_Estoque_Auditado"
                    frm_Materiais_Manutencao_Estoque_Auditado.txt_Produto.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Materiais_Manutencao_Estoque_Auditado.txt_Produto.Text = frm_Materiais_Manutencao_Estoque_Auditado.txt_Produto.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Materiais_Manutencao_Estoque_Auditado.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Materiais_Manutencao_Estoque_Auditado.txt_Produto.Text = Mid(frm_Materiais_Manutencao_Estoque_Auditado.txt_Produto.Text, 1, Len(frm_Materiais_Manutencao_Estoque_Auditado.txt_Produto.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Manutencao_Estoque_Auditado.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                ' The stock recalculation screen receives the same semicolon-separated code list.
                Case "frm_Recalcula_Estoque"
                    frm_Recalcula_Estoque.txt_Produto.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Recalcula_Estoque.txt_Produto.Text = frm_Recalcula_Estoque.txt_Produto.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Recalcula_Estoque.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Recalcula_Estoque.txt_Produto.Text = Mid(frm_Recalcula_Estoque.txt_Produto.Text, 1, Len(frm_Recalcula_Estoque.txt_Produto.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Recalcula_Estoque.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                ' This is the only branch that returns before Close(), so the search form is not
                ' closed here and no Tab is queued.
                Case "frm_Materiais_Etiquetas_Produtos"

                    FiltroProduto()
                    Exit Sub

                ' The key carries a "_Produtos" suffix, but the fields written belong to
                ' frm_Tabela_Precos_Manutencao.
                Case "frm_Tabela_Precos_Manutencao_Produtos"
                    frm_Tabela_Precos_Manutencao.txt_Produto.Text = ""
                    Do While i_cont <= dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i_cont).Selected = True Then
                            frm_Tabela_Precos_Manutencao.txt_Produto.Text = frm_Tabela_Precos_Manutencao.txt_Produto.Text & dgv_Pesquisa.Rows(i_cont).Cells("CD_MATERIAL").Value & ";"
                            frm_Tabela_Precos_Manutencao.lbl_Produto.Text = "SELEÇÃO MULTIPLA"
                        End If
                        i_cont += 1
                    Loop
                    frm_Tabela_Precos_Manutencao.txt_Produto.Text = Mid(frm_Tabela_Precos_Manutencao.txt_Produto.Text, 1, Len(frm_Tabela_Precos_Manutencao.txt_Produto.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Tabela_Precos_Manutencao.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case Else

                    ' -1 marks that no single code was picked, while the flag tells the caller
                    ' that the search did end with a selection.
                    Codigo_Pesquisado = -1
                    SelecionouRegistroPesquisa = True
                    ' The rows collection is not generic, so it is cast to Object and then back to
                    ' DataGridViewRow before filtering. String.Join places ";" only between codes,
                    ' so no trim is needed, and with no selected rows the result is an empty
                    ' string.
                    Variaveis.codigos_Pesquisados = String.Join(";", dgv_Pesquisa.Rows.Cast(Of Object)().Select(Function(linha) DirectCast(linha, DataGridViewRow)).Where(Function(linha) linha.Selected).Select(Function(linha) Convert.ToString(linha.Cells("CD_MATERIAL").Value)))

            End Select
            ' Reached by every branch except the label-printing one. Once this form closes, the
            ' queued Tab is handled by the calling form.
            Close()


        Catch ex As Exception
            ' Any failure is passed to Trata_Erros with the message and this method's name, taken
            ' through reflection. Close() is skipped, so the search form stays open with its
            ' selection intact.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString(), Me.Name, Nothing)
        End Try
    End Sub

End Class
