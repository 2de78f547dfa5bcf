' Turns the rows picked in the branch search grid dgv_Pesquisa into a list of CD_FILIAL codes and
' hands it back to the screen that opened the search. Multi_Selecao reads the shared caller name
' frm_Chamou to choose a destination text box on a known form. It fills that box with the codes
' joined by semicolons, marks the form's label as a multiple selection, then closes this form. For
' a caller name it does not list, it puts the joined codes in the shared codigos_Pesquisados and
' sets Codigo_Pesquisado and SelecionouRegistroPesquisa for the caller to read. The grid must be
' loaded and frm_Chamou set before the method runs.
Imports Mivorio.Empresarial.UI

Imports System.Data.OleDb
Imports dalroLor.Variaveis
Imports dalroLor.Procedures


Partial Public Class frm_PesqFilial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in one pass: check the row count, show a status message, copy the selected codes to
    ''' the destination chosen by frm_Chamou, then close. Most named branches repeat the same steps:
    ''' clear the field, append each selected code with a separator, drop the last separator, update
    ''' the error provider and send Tab. A new caller form is added by copying a branch and changing
    ''' only the control references. Any exception skips Me.Close and goes to Trata_Erros, including
    ''' one raised by a destination form's controls.
    ''' </summary>
    Private Sub Multi_Selecao()

        Try

            ' Row index used by each branch's For loop; the For statement assigns it before it is
            ' read, so the initial 0 is never used.
            Dim Sequencia As Integer = 0

            ' With an empty grid the method does nothing: no field is written, no shared variable
            ' changes and the search form stays open.
            If dgv_Pesquisa.RowCount > 0 Then

                ' Written before any destination is touched; nothing resets it, because the form
                ' is closed at the end of this block.
                st_Pesquisa.Text = "Aguarde... Selecionando Dados."
                ' frm_Chamou holds the caller's key; each Case label is an exact string a caller
                ' must store there. A string that matches none of them falls to Case Else, which
                ' writes only shared variables.
                Select Case frm_Chamou
                    Case "frm_Materiais_Manutencao_Estoque_Auditado" '1
                        ' Clearing first makes the result replace what the field held before,
                        ' rather than add to it.
                        frm_Materiais_Manutencao_Estoque_Auditado.txt_Filial.Text = ""
                        ' Rows are visited by index from 0 to RowCount - 1, so the codes come out
                        ' in grid order, not in the order the user clicked them.
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                ' Each selected code is appended and followed by a semicolon, so
                                ' if any row was selected the text ends with one extra separator
                                ' for the trim below to remove.
                                frm_Materiais_Manutencao_Estoque_Auditado.txt_Filial.Text = frm_Materiais_Manutencao_Estoque_Auditado.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                ' Set inside the If, so the label changes only when at least one
                                ' row is selected; later rows repeat the same assignment with no
                                ' further effect.
                                frm_Materiais_Manutencao_Estoque_Auditado.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        ' Drops the trailing separator by keeping Len - 1 characters: codes 1, 3
                        ' and 7 build "1;3;7;" (length 6), and Mid(text, 1, 5) returns "1;3;7".
                        ' With no row selected the text is empty and the length passed is -1. Mid
                        ' then raises an exception and the Catch block handles it, so the form
                        ' stays open.
                        frm_Materiais_Manutencao_Estoque_Auditado.txt_Filial.Text = Mid(frm_Materiais_Manutencao_Estoque_Auditado.txt_Filial.Text, 1, Len(frm_Materiais_Manutencao_Estoque_Auditado.txt_Filial.Text) - 1)
                        ' Provider_Erro gets the filled field with an empty message and MiddleLeft
                        ' alignment, after the text has reached its final value.
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Manutencao_Estoque_Auditado.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        ' SendKeys queues a Tab keystroke for the active application; it is sent
                        ' before Me.Close, while this search form is still open.
                        SendKeys.Send("{TAB}")

                    ' Same steps as the branch above, aimed at this form's txt_Filial and
                    ' lbl_Filial. Here the Case string matches the form reference by name, which
                    ' is not true of every branch below.
                    Case "frm_Materiais_Atualiza_Estoque_Minimo_Filial" '1
                        frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Filial.Text = frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Materiais_Atualiza_Estoque_Minimo_Filial.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Filial.Text = Mid(frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Filial.Text, 1, Len(frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' This caller names its field ed_Filial rather than txt_Filial, so the
                    ' branches can't share one routine without knowing each form's control names.
                    Case "frm_Rel_Compras"
                        frm_Rel_Compras.ed_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Rel_Compras.ed_Filial.Text = frm_Rel_Compras.ed_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Rel_Compras.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Rel_Compras.ed_Filial.Text = Mid(frm_Rel_Compras.ed_Filial.Text, 1, Len(frm_Rel_Compras.ed_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Compras.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' After this branch, ed_Filial holds codes separated by semicolons, with no
                    ' separator at either end.
                    Case "frm_Rel_NFe" '2
                        frm_Rel_NFe.ed_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Rel_NFe.ed_Filial.Text = frm_Rel_NFe.ed_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Rel_NFe.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Rel_NFe.ed_Filial.Text = Mid(frm_Rel_NFe.ed_Filial.Text, 1, Len(frm_Rel_NFe.ed_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_NFe.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' The target field is txt_Filial here; the label is lbl_Filial, the name most
                    ' destination forms share.
                    Case "frm_Ordem_Producao_Impressao_Coletiva"
                        frm_Ordem_Producao_Impressao_Coletiva.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Ordem_Producao_Impressao_Coletiva.txt_Filial.Text = frm_Ordem_Producao_Impressao_Coletiva.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Ordem_Producao_Impressao_Coletiva.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Ordem_Producao_Impressao_Coletiva.txt_Filial.Text = Mid(frm_Ordem_Producao_Impressao_Coletiva.txt_Filial.Text, 1, Len(frm_Ordem_Producao_Impressao_Coletiva.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Producao_Impressao_Coletiva.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Order matters in each branch: the trim must follow the loop, and
                    ' Provider_Erro and the Tab key must follow the trim, so they act on the final
                    ' text.
                    Case "frm_Materiais_Conferencia_Estoque"
                        frm_Materiais_Conferencia_Estoque.ed_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Materiais_Conferencia_Estoque.ed_Filial.Text = frm_Materiais_Conferencia_Estoque.ed_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Materiais_Conferencia_Estoque.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Materiais_Conferencia_Estoque.ed_Filial.Text = Mid(frm_Materiais_Conferencia_Estoque.ed_Filial.Text, 1, Len(frm_Materiais_Conferencia_Estoque.ed_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Conferencia_Estoque.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Every named branch reads the grid column CD_FILIAL by name, so the grid's
                    ' data must expose a column with exactly that name or the cell lookup throws.
                    Case "frm_Rel_Materiais" '4
                        frm_Rel_Materiais.ed_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Rel_Materiais.ed_Filial.Text = frm_Rel_Materiais.ed_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Rel_Materiais.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Rel_Materiais.ed_Filial.Text = Mid(frm_Rel_Materiais.ed_Filial.Text, 1, Len(frm_Rel_Materiais.ed_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' The field receives only the joined list; the number of chosen branches is
                    ' not stored anywhere.
                    Case "frm_Rel_Faturamento" '7
                        frm_Rel_Faturamento.ed_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Rel_Faturamento.ed_Filial.Text = frm_Rel_Faturamento.ed_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Rel_Faturamento.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Rel_Faturamento.ed_Filial.Text = Mid(frm_Rel_Faturamento.ed_Filial.Text, 1, Len(frm_Rel_Faturamento.ed_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' The financial, fiscal and accounting report branches below have this exact
                    ' shape, so a change to the separator or the trim must be made in each of
                    ' them.
                    Case "frm_Rel_Financeiro" '9
                        frm_Rel_Financeiro.ed_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Rel_Financeiro.ed_Filial.Text = frm_Rel_Financeiro.ed_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Rel_Financeiro.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Rel_Financeiro.ed_Filial.Text = Mid(frm_Rel_Financeiro.ed_Filial.Text, 1, Len(frm_Rel_Financeiro.ed_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Fiscal report branch: same ed_Filial and lbl_Filial pair as the financial
                    ' branch above.
                    Case "frm_Rel_Fiscal" '9
                        frm_Rel_Fiscal.ed_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Rel_Fiscal.ed_Filial.Text = frm_Rel_Fiscal.ed_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Rel_Fiscal.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Rel_Fiscal.ed_Filial.Text = Mid(frm_Rel_Fiscal.ed_Filial.Text, 1, Len(frm_Rel_Fiscal.ed_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Fiscal.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Rel_Contabil" '9
                        frm_Rel_Contabil.ed_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Rel_Contabil.ed_Filial.Text = frm_Rel_Contabil.ed_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Rel_Contabil.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Rel_Contabil.ed_Filial.Text = Mid(frm_Rel_Contabil.ed_Filial.Text, 1, Len(frm_Rel_Contabil.ed_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' A field that held one code before now holds the whole list, because it is
                    ' cleared and rebuilt.
                    Case "frm_Recalcula_Estoque" '9
                        frm_Recalcula_Estoque.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Recalcula_Estoque.txt_Filial.Text = frm_Recalcula_Estoque.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Recalcula_Estoque.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Recalcula_Estoque.txt_Filial.Text = Mid(frm_Recalcula_Estoque.txt_Filial.Text, 1, Len(frm_Recalcula_Estoque.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Recalcula_Estoque.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Writes txt_Filial and lbl_Filial on the title settlement form, with the same
                    ' trim and Tab steps.
                    Case "frm_Financeiro_Baixa_Titulos"
                        frm_Financeiro_Baixa_Titulos.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Financeiro_Baixa_Titulos.txt_Filial.Text = frm_Financeiro_Baixa_Titulos.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Financeiro_Baixa_Titulos.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Financeiro_Baixa_Titulos.txt_Filial.Text = Mid(frm_Financeiro_Baixa_Titulos.txt_Filial.Text, 1, Len(frm_Financeiro_Baixa_Titulos.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' The & operator converts each cell value to text with the default string
                    ' conversion, so codes appear unpadded, just as the grid holds them.
                    Case "frm_Historico_Clientes" '10
                        frm_Historico_Clientes.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Historico_Clientes.txt_Filial.Text = frm_Historico_Clientes.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Historico_Clientes.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Historico_Clientes.txt_Filial.Text = Mid(frm_Historico_Clientes.txt_Filial.Text, 1, Len(frm_Historico_Clientes.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Historico_Clientes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Same conversion and separator handling as the client history branch above,
                    ' aimed at the supplier history form.
                    Case "frm_Historico_Fornecedor" '11
                        frm_Historico_Fornecedor.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Historico_Fornecedor.txt_Filial.Text = frm_Historico_Fornecedor.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Historico_Fornecedor.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Historico_Fornecedor.txt_Filial.Text = Mid(frm_Historico_Fornecedor.txt_Filial.Text, 1, Len(frm_Historico_Fornecedor.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Historico_Fornecedor.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Check settlement caller; its field is txt_Filial and it gets the same
                    ' trimmed list.
                    Case "frm_Financeiro_Cheques_Emitidos_Baixas" '11
                        frm_Financeiro_Cheques_Emitidos_Baixas.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Financeiro_Cheques_Emitidos_Baixas.txt_Filial.Text = frm_Financeiro_Cheques_Emitidos_Baixas.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Financeiro_Cheques_Emitidos_Baixas.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Financeiro_Cheques_Emitidos_Baixas.txt_Filial.Text = Mid(frm_Financeiro_Cheques_Emitidos_Baixas.txt_Filial.Text, 1, Len(frm_Financeiro_Cheques_Emitidos_Baixas.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Emitidos_Baixas.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Unlike the others, this branch writes the label lbl_Filiais and does not
                    ' call Provider_Erro, so only the text, the label and the Tab keystroke change
                    ' for this caller.
                    Case "frm_Contratos_Gestao_Gerar_Nota_Fiscal"
                        frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_Filial.Text = frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Contratos_Gestao_Gerar_Nota_Fiscal.lbl_Filiais.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        ' The last separator is trimmed here, before the Tab keystroke is queued.
                        frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_Filial.Text = Mid(frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_Filial.Text, 1, Len(frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_Filial.Text) - 1)  '12
                        SendKeys.Send("{TAB}")

                    ' Same steps again, writing txt_Filial and lbl_Filial on the minimum stock
                    ' warning form.
                    Case "frm_Aviso_Estoque_Minimo" '13
                        frm_Aviso_Estoque_Minimo.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Aviso_Estoque_Minimo.txt_Filial.Text = frm_Aviso_Estoque_Minimo.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Aviso_Estoque_Minimo.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Aviso_Estoque_Minimo.txt_Filial.Text = Mid(frm_Aviso_Estoque_Minimo.txt_Filial.Text, 1, Len(frm_Aviso_Estoque_Minimo.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Aviso_Estoque_Minimo.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' This form names its controls txtFilial and lblFilial, without underscores;
                    ' the steps are otherwise the same.
                    Case "frm_Carteira" '14
                        frm_Carteira.txtFilial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Carteira.txtFilial.Text = frm_Carteira.txtFilial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Carteira.lblFilial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Carteira.txtFilial.Text = Mid(frm_Carteira.txtFilial.Text, 1, Len(frm_Carteira.txtFilial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Carteira.txtFilial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Uses the same txtFilial and lblFilial naming as the branch above.
                    Case "frm_Forma_Pagamento" '14
                        frm_Forma_Pagamento.txtFilial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Forma_Pagamento.txtFilial.Text = frm_Forma_Pagamento.txtFilial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Forma_Pagamento.lblFilial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Forma_Pagamento.txtFilial.Text = Mid(frm_Forma_Pagamento.txtFilial.Text, 1, Len(frm_Forma_Pagamento.txtFilial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Forma_Pagamento.txtFilial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' The key and the target differ: frm_Chamou must hold
                    ' frm_Financeiro_Manutencao_Filial, but the controls written belong to
                    ' frm_Financeiro_Manutencao.
                    Case "frm_Financeiro_Manutencao_Filial"
                        frm_Financeiro_Manutencao.ed_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Financeiro_Manutencao.ed_Filial.Text = frm_Financeiro_Manutencao.ed_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Financeiro_Manutencao.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Financeiro_Manutencao.ed_Filial.Text = Mid(frm_Financeiro_Manutencao.ed_Filial.Text, 1, Len(frm_Financeiro_Manutencao.ed_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Manutencao.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frmAcertoFinanceiroPesquisaTitulosCheques" '1
                        frmAcertoFinanceiroPesquisaTitulosCheques.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frmAcertoFinanceiroPesquisaTitulosCheques.txt_Filial.Text = frmAcertoFinanceiroPesquisaTitulosCheques.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                            End If
                        Next
                        ' Set after the loop rather than inside it, so this caller's label shows
                        ' the multiple-selection text even when no row was selected.
                        frmAcertoFinanceiroPesquisaTitulosCheques.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                        frmAcertoFinanceiroPesquisaTitulosCheques.txt_Filial.Text = Mid(frmAcertoFinanceiroPesquisaTitulosCheques.txt_Filial.Text, 1, Len(frmAcertoFinanceiroPesquisaTitulosCheques.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroPesquisaTitulosCheques.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Painel_Gerencial"
                        frm_Painel_Gerencial.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Painel_Gerencial.txt_Filial.Text = frm_Painel_Gerencial.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Painel_Gerencial.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Painel_Gerencial.txt_Filial.Text = Mid(frm_Painel_Gerencial.txt_Filial.Text, 1, Len(frm_Painel_Gerencial.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Painel_Gerencial.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' The key frm_Volumetria reaches the form reference frmVolumetria; the
                    ' frm_Chamou string and the form name differ by an underscore.
                    Case "frm_Volumetria"
                        frmVolumetria.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frmVolumetria.txt_Filial.Text = frmVolumetria.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frmVolumetria.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frmVolumetria.txt_Filial.Text = Mid(frmVolumetria.txt_Filial.Text, 1, Len(frmVolumetria.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frmVolumetria.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' The key frm_ControleEntrega writes to ed_Filial and lbl_Filial of
                    ' frmControleEntrega.
                    Case "frm_ControleEntrega"
                        frmControleEntrega.ed_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frmControleEntrega.ed_Filial.Text = frmControleEntrega.ed_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frmControleEntrega.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frmControleEntrega.ed_Filial.Text = Mid(frmControleEntrega.ed_Filial.Text, 1, Len(frmControleEntrega.ed_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frmControleEntrega.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' As in the branch above, the key carries an underscore that the form
                    ' reference frmControleEntregaMontagemCarga lacks.
                    Case "frm_ControleEntregaMontagemCarga"
                        frmControleEntregaMontagemCarga.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frmControleEntregaMontagemCarga.txt_Filial.Text = frmControleEntregaMontagemCarga.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frmControleEntregaMontagemCarga.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frmControleEntregaMontagemCarga.txt_Filial.Text = Mid(frmControleEntregaMontagemCarga.txt_Filial.Text, 1, Len(frmControleEntregaMontagemCarga.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frmControleEntregaMontagemCarga.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' The key frm_ControleEntregaConferencia reaches
                    ' frmControleEntregaConferenciaCarga, whose name has a word the key lacks.
                    Case "frm_ControleEntregaConferencia"
                        frmControleEntregaConferenciaCarga.txt_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frmControleEntregaConferenciaCarga.txt_Filial.Text = frmControleEntregaConferenciaCarga.txt_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frmControleEntregaConferenciaCarga.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frmControleEntregaConferenciaCarga.txt_Filial.Text = Mid(frmControleEntregaConferenciaCarga.txt_Filial.Text, 1, Len(frmControleEntregaConferenciaCarga.txt_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frmControleEntregaConferenciaCarga.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Last named caller; it fills ed_Filial and lbl_Filial on the purchase
                    ' suggestion form.
                    Case "frm_Compras_Sugestao"
                        frm_Compras_Sugestao.ed_Filial.Text = ""
                        For Sequencia = 0 To dgv_Pesquisa.RowCount - 1
                            If dgv_Pesquisa.Rows(Sequencia).Selected = True Then
                                frm_Compras_Sugestao.ed_Filial.Text = frm_Compras_Sugestao.ed_Filial.Text & dgv_Pesquisa.Rows(Sequencia).Cells("CD_FILIAL").Value & ";"
                                frm_Compras_Sugestao.lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                            End If
                        Next
                        frm_Compras_Sugestao.ed_Filial.Text = Mid(frm_Compras_Sugestao.ed_Filial.Text, 1, Len(frm_Compras_Sugestao.ed_Filial.Text) - 1)
                        Call Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Sugestao.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Fallback for unlisted callers: no form is touched, and the result travels
                    ' through shared variables instead.
                    Case Else
                        ' In this branch Codigo_Pesquisado is set to -1 while the flag below is
                        ' raised; the actual codes go into codigos_Pesquisados.
                        Codigo_Pesquisado = -1
                        SelecionouRegistroPesquisa = True
                        ' Uses LINQ over the selected rows in grid index order, joined by
                        ' String.Join, which puts separators only between items. Codes 1, 3 and 7
                        ' give "1;3;7" without a trim step. With no selected row the result is an
                        ' empty string and no exception is raised, unlike the named branches.
                        codigos_Pesquisados = String.Join(";", dgv_Pesquisa.Rows.Cast(Of DataGridViewRow).Where(Function(linha) linha.Selected).Select(Function(linha) linha.Cells("CD_FILIAL").Value))

                End Select

                ' Reached once any branch finishes without an exception; the search closes whether
                ' the result went to a form field or to the shared variables.
                Me.Close()
            End If

        Catch ex As Exception
            ' Passes Trata_Erros the exception message, this method's name taken through
            ' reflection, and this form's Name. The form is not closed, so the user stays on the
            ' search.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
