' Copies the CME row picked in the search grid back into whichever form opened the search.
' Selecionar reads the caller key from the shared Variaveis.frm_Chamou, and a Select Case maps
' each key to one target form's code text box and description label, filling them from the CD_CME
' and DS_CME cells of the grid's current row. Most branches then call Provider_Erro on the filled
' field with an empty message and queue a Tab keystroke. Some branches first run
' Verifica_Permissao_Natureza, switch dependent accounting controls on or off, query TBL_CME, or
' hand a multi-row selection to the multi-selection helpers. A key with no Case gets the selected
' codes as a semicolon-joined string in codigos_Pesquisados and sets SelecionouRegistroPesquisa;
' the search form then closes unless an early exit or exception intervenes.
#Region "Imports..."
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
#End Region

Partial Public Class frm_PesqCME
    Inherits System.Windows.Forms.Form

#Region "Metodos..."
    ''' <summary>
    ''' Confirms the choice made in dgv_Pesquisa. Single-row branches read CurrentRow, the row
    ''' holding the grid's focus cell, not the set of selected rows. Target forms are reached
    ''' through their Visual Basic default instances, so values only appear on screen when the
    ''' caller is that default instance. The method returns without closing the form when the grid
    ''' is empty or a permission check fails.
    ''' </summary>
    Private Sub Selecionar()

        ' Any exception raised by the grid, a target form or the database jumps to the handler at
        ' the end. That skips Me.Close, so the search form stays open after a failure.
        Try

            ' An empty grid has no row to copy. Leaving here keeps the form open and leaves the
            ' status line unchanged.
            If Me.dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            ' The wait message appears before any branch work starts. It stays visible if the
            ' method exits early at a permission check.
            Me.st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            ' DoEvents processes pending window messages, so the status text is painted before the
            ' slower branches run on the UI thread, such as the database lookup or the loops over
            ' selected rows.
            Application.DoEvents()

            ' frm_Chamou holds a key naming the caller. For forms with several CME fields, a
            ' suffix names the field: frm_Materiais_CME_FUF and frm_Materiais_CME_DUF both target
            ' frm_Materiais but fill different controls. A key without its own Case falls through
            ' to Case Else.
            Select Case Variaveis.frm_Chamou
                Case "frm_CME"
                    ' For frm_CME itself the code goes only into the shared
                    ' Variaveis.Codigo_Pesquisado. No control is written, no error mark is touched
                    ' and no Tab is sent before the form closes.
                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                Case "frm_NotaFiscal_Entrada_Itens"
                    ' The permission check runs before anything is written. When it returns False,
                    ' the caller's fields keep their previous values and this form stays open.
                    If Verifica_Permissao_Natureza() = False Then Exit Sub
                    ' The code goes into the text box and the description into the label beside
                    ' it. Nearly every branch below follows this same pairing.
                    frm_NotaFiscal_Entrada_Itens.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_NotaFiscal_Entrada_Itens.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    ' The chosen row's X_INFORMAR_CONTA_CTB_ENTRADAS cell is compared with the
                    ' text SIM. Only that value unlocks the accounting account and history inputs
                    ' on the note-item form; any other value locks them.
                    If dgv_Pesquisa.CurrentRow.Cells("X_INFORMAR_CONTA_CTB_ENTRADAS").Value = "SIM" Then
                        ' The label, text box, search button and description label of the account
                        ' and of the history are enabled together, so the user can either type or
                        ' search each of them.
                        frm_NotaFiscal_Entrada_Itens.lab_Conta_Contabil.Enabled = True
                        frm_NotaFiscal_Entrada_Itens.txt_Conta_Contabil.Enabled = True
                        frm_NotaFiscal_Entrada_Itens.btn_Conta_Contabil.Enabled = True
                        frm_NotaFiscal_Entrada_Itens.lbl_Conta_Contabil.Enabled = True
                        frm_NotaFiscal_Entrada_Itens.lab_Historico.Enabled = True
                        frm_NotaFiscal_Entrada_Itens.txt_Historico.Enabled = True
                        frm_NotaFiscal_Entrada_Itens.btn_Historico.Enabled = True
                        frm_NotaFiscal_Entrada_Itens.lbl_Historico.Enabled = True

                        ' Both newly enabled text boxes get required-field messages at once. For
                        ' this nature the user is told that the account and history must be
                        ' filled.
                        Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Itens.txt_Conta_Contabil, "Para Essa Natureza é Obrigatório Informar a Conta de Destino.", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Itens.txt_Historico, "Para Essa Natureza é Obrigatório Informar o Histórico Contábil.", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' With any other flag value, the same eight controls are disabled,
                        ' mirroring the enabled set above.
                        frm_NotaFiscal_Entrada_Itens.lab_Conta_Contabil.Enabled = False
                        frm_NotaFiscal_Entrada_Itens.txt_Conta_Contabil.Enabled = False
                        frm_NotaFiscal_Entrada_Itens.btn_Conta_Contabil.Enabled = False
                        frm_NotaFiscal_Entrada_Itens.lbl_Conta_Contabil.Enabled = False
                        frm_NotaFiscal_Entrada_Itens.lab_Historico.Enabled = False
                        frm_NotaFiscal_Entrada_Itens.txt_Historico.Enabled = False
                        frm_NotaFiscal_Entrada_Itens.btn_Historico.Enabled = False
                        frm_NotaFiscal_Entrada_Itens.lbl_Historico.Enabled = False

                        ' Provider_Erro is called on the same two text boxes with empty messages,
                        ' in place of the required-field texts used when the flag is SIM.
                        Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Itens.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Itens.txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The tax situation text feeds the CST label. A DBNull value shows as CST:
                    ' ---, so the label never ends at the bare prefix; a row holding 040 would
                    ' show CST: 040.
                    If IsDBNull(dgv_Pesquisa.CurrentRow.Cells("DS_SITTRIBUTARIA").Value) = False Then
                        frm_NotaFiscal_Entrada_Itens.lbl_CST.Text = "CST: " & dgv_Pesquisa.CurrentRow.Cells("DS_SITTRIBUTARIA").Value
                    Else
                        frm_NotaFiscal_Entrada_Itens.lbl_CST.Text = "CST: " & "---"
                    End If
                    ' Provider_Erro is called for txt_CME with an empty message now that the field
                    ' holds a code taken from the list.
                    Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Itens.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    ' SendKeys.Send queues a Tab for the window with focus and does not wait for
                    ' it to be handled. Focus therefore moves on from the field just filled once
                    ' the calling form is active again.
                    SendKeys.Send("{TAB}")
                Case "frm_Entidades_Configuracao_Impostos_CME_Entradas"
                    ' The tax configuration caller receives only its entry FUF pair. There is no
                    ' permission check.
                    frm_Entidades_Configuracao_Impostos.txt_CME_Entradas_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Entidades_Configuracao_Impostos.lbl_CME_Entradas_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Entidades_Configuracao_Impostos.txt_CME_Entradas_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' This branch copies the pair and applies the same CST label fallback as the
                ' note-item branch. It has no permission check and does not toggle the account and
                ' history controls.
                Case "frm_NotaFiscal_Entrada_Importacao_Contagem"
                    frm_NotaFiscal_Entrada_Importacao_Contagem.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_NotaFiscal_Entrada_Importacao_Contagem.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Importacao_Contagem.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    ' The DBNull test keeps this label at CST: --- when the row has no tax
                    ' situation.
                    If IsDBNull(dgv_Pesquisa.CurrentRow.Cells("DS_SITTRIBUTARIA").Value) = False Then
                        frm_NotaFiscal_Entrada_Importacao_Contagem.lbl_CST.Text = "CST: " & dgv_Pesquisa.CurrentRow.Cells("DS_SITTRIBUTARIA").Value
                    Else
                        frm_NotaFiscal_Entrada_Importacao_Contagem.lbl_CST.Text = "CST: " & "---"
                    End If
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_NFSe_NotaFiscal_Entrada"
                    ' The plain NFSe entry import key fills the main nature fields of
                    ' frm_Importar_NFSe_NotaFiscal_Entrada.
                    frm_Importar_NFSe_NotaFiscal_Entrada.txtNaturezaEstoque.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFSe_NotaFiscal_Entrada.lblNaturezaEstoque.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFSe_NotaFiscal_Entrada.txtNaturezaEstoque, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_NFSe_NotaFiscal_Entrada_Retido"
                    ' The _Retido key targets the same import form as the previous key but fills
                    ' its separate retained nature pair.
                    frm_Importar_NFSe_NotaFiscal_Entrada.txtNaturezaEstoqueRetido.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFSe_NotaFiscal_Entrada.lblNaturezaEstoqueRetido.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFSe_NotaFiscal_Entrada.txtNaturezaEstoqueRetido, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_NFSe"
                    ' frm_Importar_NFSe has a single nature pair, txtNaturezaEstoque and
                    ' lblNaturezaEstoque.
                    frm_Importar_NFSe.txtNaturezaEstoque.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFSe.lblNaturezaEstoque.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFSe.txtNaturezaEstoque, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Compras_Ordem_Compra_Itens"
                    ' Purchase-order items pass the same permission gate as note items before any
                    ' field is written.
                    If Verifica_Permissao_Natureza() = False Then Exit Sub
                    frm_Compras_Ordem_Compra_Itens.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Compras_Ordem_Compra_Itens.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Ordem_Compra_Itens.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Materiais_Fornecedor"
                    ' frm_Materiais_Fornecedor stores the choice in its txt_CME_NFE and
                    ' lbl_CME_NFE controls rather than a plain txt_CME.
                    frm_Materiais_Fornecedor.txt_CME_NFE.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Materiais_Fornecedor.lbl_CME_NFE.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Fornecedor.txt_CME_NFE, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_NFe_Produtos_Semelhantes"
                    ' For this caller the target is a grid, not a text box. The code and
                    ' description go straight into the CD_CME and DS_CME cells of that form's
                    ' current row, and no error mark is touched.
                    frm_Importar_NFe_Produtos_Semelhantes.dgv_NFe.CurrentRow.Cells("CD_CME").Value = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFe_Produtos_Semelhantes.dgv_NFe.CurrentRow.Cells("DS_CME").Value = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    SendKeys.Send("{TAB}")
                Case "frm_Tipo_Orcamento"
                    ' frm_Tipo_Orcamento receives the code and description only. Unlike its
                    ' neighbours, this branch does not call Provider_Erro.
                    frm_Tipo_Orcamento.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Tipo_Orcamento.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_NFe_Produtos_Semelhantes_Multiplo"
                    ' The multiple variant applies the single row picked here to every selected
                    ' row of the other form's dgv_NFe. With 6 rows and rows 0, 2 and 5 selected, i
                    ' runs from 0 to 5 and only those three rows are written. With no rows
                    ' selected, nothing is written but the form still closes.
                    For i As Long = 0 To frm_Importar_NFe_Produtos_Semelhantes.dgv_NFe.RowCount - 1
                        If frm_Importar_NFe_Produtos_Semelhantes.dgv_NFe.Rows(i).Selected = True Then
                            frm_Importar_NFe_Produtos_Semelhantes.dgv_NFe.Rows(i).Cells("CD_CME").Value = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                            frm_Importar_NFe_Produtos_Semelhantes.dgv_NFe.Rows(i).Cells("DS_CME").Value = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                        End If
                    Next
                    ' One Tab is sent after the loop, not one per written row.
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFe_CME_DUF"
                    ' The _CME_DUF, _CME_FUF and plain frm_Importar_NFe keys all target
                    ' frm_Importar_NFe. Each one fills a different pair of controls.
                    frm_Importar_NFe.txt_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFe.lbl_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe.txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_NFe_CME_FUF"
                    frm_Importar_NFe.txt_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFe.lbl_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe.txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFe"
                    ' The plain key fills the main txt_CME and lbl_CME pair of frm_Importar_NFe.
                    frm_Importar_NFe.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFe.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_CTe"
                    ' The CTe import screen has one CME pair and no permission check.
                    frm_Importar_CTe.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_CTe.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_CTe.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Simulador_Venda"
                    ' The simulator receives the choice in its txt_CME_Saidas_FUF pair; no other
                    ' field on it is touched.
                    frm_Simulador_Venda.txt_CME_Saidas_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Simulador_Venda.lbl_CME_Saidas_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Simulador_Venda.txt_CME_Saidas_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Contratos_Gestao_Gerar_Nota_Fiscal"
                    ' The contract invoice generator receives a single CME pair; its error mark is
                    ' passed an empty message.
                    frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Contratos_Gestao_Gerar_Nota_Fiscal.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Tipo_Documentos"
                    ' frm_Tipo_Documentos has three CME pairs. The plain key, _Transferencia and
                    ' _Cupom_Referenciado each select one of them.
                    frm_Tipo_Documentos.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Tipo_Documentos.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Tipo_Documentos.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Atualiza_CME_Item", "frm_Atualiza_CME_Item_NFO"
                    ' Both keys of this Case, frm_Atualiza_CME_Item and frm_Atualiza_CME_Item_NFO,
                    ' write into frm_Atualiza_CME_Item, so the _NFO suffix changes nothing here.
                    frm_Atualiza_CME_Item.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Atualiza_CME_Item.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Atualiza_CME_Item.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Tipo_Documentos_Transferencia"
                    ' The _Transferencia key fills txt_CME_Transferencia and lbl_CME_Transferencia
                    ' on frm_Tipo_Documentos.
                    frm_Tipo_Documentos.txt_CME_Transferencia.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Tipo_Documentos.lbl_CME_Transferencia.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Tipo_Documentos.txt_CME_Transferencia, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Tipo_Documentos_Cupom_Referenciado"
                    ' The _Cupom_Referenciado key fills the third pair on the same form.
                    frm_Tipo_Documentos.txt_CME_Cupom_Referenciado.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Tipo_Documentos.lbl_CME_Cupom_Referenciado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Tipo_Documentos.txt_CME_Cupom_Referenciado, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_Lancamentos"
                    ' The plain frm_Importar_Lancamentos key is permission-checked. The _Servicos
                    ' key further down writes into the same form's service pair without that
                    ' check.
                    If Verifica_Permissao_Natureza() = False Then Exit Sub
                    frm_Importar_Lancamentos.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_Lancamentos.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_Lancamentos.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_Conferencia_Estoque"
                    ' Permission-checked keys in this Select are NotaFiscal_Entrada_Itens,
                    ' Compras_Ordem_Compra_Itens, Importar_Lancamentos,
                    ' Importar_Conferencia_Estoque, Notas_Faturamento_Itens,
                    ' Notas_Faturamento_Servicos, Outras_Notas_Itens and Outras_Notas_Servicos. A
                    ' new caller that needs the check gets the same guard as the first statement
                    ' of its Case.
                    If Verifica_Permissao_Natureza() = False Then Exit Sub
                    frm_Importar_Conferencia_Estoque.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_Conferencia_Estoque.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_Conferencia_Estoque.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Notas_Faturamento_Itens"
                    ' Billing note items are gated by the permission check before their pair is
                    ' filled.
                    If Verifica_Permissao_Natureza() = False Then Exit Sub
                    frm_Notas_Faturamento_Itens.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Notas_Faturamento_Itens.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_Itens.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Notas_Faturamento_Servicos"
                    ' Billing note services follow the same gate and the same pair pattern as the
                    ' items branch above.
                    If Verifica_Permissao_Natureza() = False Then Exit Sub
                    frm_Notas_Faturamento_Servicos.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Notas_Faturamento_Servicos.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_Servicos.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_NFe_NotaFiscal_Entrada_CME_DUF"
                    ' The NFe entry import has DUF and FUF pairs here. Its main CME pair is
                    ' handled further down, where the branch also runs a database lookup.
                    frm_Importar_NFe_NotaFiscal_Entrada.txt_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFe_NotaFiscal_Entrada.lbl_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_NotaFiscal_Entrada.txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_NFe_Outras_Notas_CME_DUF"
                    ' frm_Importar_NFe_Outras_Notas has DUF, FUF and plain keys, and each fills
                    ' its own pair.
                    frm_Importar_NFe_Outras_Notas.txt_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFe_Outras_Notas.lbl_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_Outras_Notas.txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_NFe_NotaFiscal_Entrada_CME_FUF"
                    frm_Importar_NFe_NotaFiscal_Entrada.txt_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFe_NotaFiscal_Entrada.lbl_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_NotaFiscal_Entrada.txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_NFe_Outras_Notas_CME_FUF"
                    frm_Importar_NFe_Outras_Notas.txt_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFe_Outras_Notas.lbl_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_Outras_Notas.txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Materiais_CME_FUF"
                    ' frm_Materiais, frm_Materiais_CME_Empresa, frm_Servicos,
                    ' frm_Materiais_SubGrupo and frm_Filial use the _CME_FUF and _CME_DUF suffixes
                    ' to choose between two pairs. frm_Materiais_Manutencao has only the DUF key
                    ' in this Select.
                    frm_Materiais.txt_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Materiais.lbl_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais.txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Materiais_CME_DUF"
                    frm_Materiais.txt_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Materiais.lbl_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais.txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Materiais_Manutencao_CME_DUF"
                    frm_Materiais_Manutencao.txt_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Materiais_Manutencao.lbl_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Manutencao.txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Materiais_CME_Empresa_CME_FUF"
                    frm_Materiais_CME_Empresa.txt_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Materiais_CME_Empresa.lbl_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_CME_Empresa.txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Materiais_CME_Empresa_CME_DUF"
                    frm_Materiais_CME_Empresa.txt_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Materiais_CME_Empresa.lbl_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_CME_Empresa.txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Grade_Tributaria_Manutencao_CME_Simples_Remessa"
                    ' frm_Grade_Tributaria_Manutencao has three keys. _CME_Saidas and
                    ' _CME_Entradas fill the controls ending in _Saidas_FUF and _Entradas_FUF,
                    ' even though the keys carry no FUF suffix.
                    frm_Grade_Tributaria_Manutencao.txt_CME_Simples_Remessa.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Grade_Tributaria_Manutencao.lbl_CME_Simples_Remessa.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Grade_Tributaria_Manutencao.txt_CME_Simples_Remessa, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Grade_Tributaria_Manutencao_CME_Saidas"
                    frm_Grade_Tributaria_Manutencao.txt_CME_Saidas_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Grade_Tributaria_Manutencao.lbl_CME_Saidas_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Grade_Tributaria_Manutencao.txt_CME_Saidas_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Grade_Tributaria_Manutencao_CME_Entradas"
                    frm_Grade_Tributaria_Manutencao.txt_CME_Entradas_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Grade_Tributaria_Manutencao.lbl_CME_Entradas_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Grade_Tributaria_Manutencao.txt_CME_Entradas_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Grade_Tributaria_Itens_CME_Simples_Remessa"
                    ' frm_Grade_Tributaria_Itens repeats the three-key mapping of the maintenance
                    ' form above.
                    frm_Grade_Tributaria_Itens.txt_CME_Simples_Remessa.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Grade_Tributaria_Itens.lbl_CME_Simples_Remessa.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Grade_Tributaria_Itens.txt_CME_Simples_Remessa, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Grade_Tributaria_Itens_CME_Saidas"
                    frm_Grade_Tributaria_Itens.txt_CME_Saidas_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Grade_Tributaria_Itens.lbl_CME_Saidas_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Grade_Tributaria_Itens.txt_CME_Saidas_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Grade_Tributaria_Itens_CME_Entradas"
                    frm_Grade_Tributaria_Itens.txt_CME_Entradas_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Grade_Tributaria_Itens.lbl_CME_Entradas_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Grade_Tributaria_Itens.txt_CME_Entradas_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Servicos_CME_FUF"
                    frm_Servicos.txt_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Servicos.lbl_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Servicos.txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Servicos_CME_DUF"
                    frm_Servicos.txt_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Servicos.lbl_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Servicos.txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Materiais_SubGrupo_CME_FUF"
                    frm_Materiais_SubGrupo.txt_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Materiais_SubGrupo.lbl_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_SubGrupo.txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Materiais_SubGrupo_CME_DUF"
                    frm_Materiais_SubGrupo.txt_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Materiais_SubGrupo.lbl_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_SubGrupo.txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Filial_CME_FUF"
                    ' frm_Filial has three CME pairs: FUF, DUF and the purchase-order import pair
                    ' below.
                    frm_Filial.txt_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Filial.lbl_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Filial_CME_DUF"
                    frm_Filial.txt_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Filial.lbl_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Filial_CME_Imp_Ordem_Entrada"
                    ' Key frm_Filial_CME_Imp_Ordem_Entrada fills txt_Cme_Imp_Ord_Compra. The key
                    ' and control names differ, so the target must be read here rather than
                    ' derived from the key.
                    frm_Filial.txt_Cme_Imp_Ord_Compra.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Filial.lbl_Cme_Imp_Ord_Compra.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Cme_Imp_Ord_Compra, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Outras_Notas_Itens"
                    If Verifica_Permissao_Natureza() = False Then Exit Sub
                    ' Other-notes items are permission-checked like billing items.
                    frm_Outras_Notas_Itens.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Outras_Notas_Itens.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Outras_Notas_Itens.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Outras_Notas_Servicos"
                    If Verifica_Permissao_Natureza() = False Then Exit Sub
                    ' Other-notes services carry the same guard as their items counterpart.
                    frm_Outras_Notas_Servicos.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Outras_Notas_Servicos.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Outras_Notas_Servicos.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Usuarios_Acessos"
                    ' The user and group access screens receive a CME the same way as data-entry
                    ' screens, without a permission check.
                    frm_Usuarios_Acessos.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Usuarios_Acessos.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Usuarios_Acessos.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Usuarios_Grupo_Acessos"
                    frm_Usuarios_Grupo_Acessos.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Usuarios_Grupo_Acessos.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Usuarios_Grupo_Acessos.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Pedidos_Servicos"
                    ' Order screens, meaning service, exchange item, item and quick orders, each
                    ' have one txt_CME and lbl_CME pair and no permission check.
                    frm_Pedidos_Servicos.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Pedidos_Servicos.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Servicos.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_NotaFiscal_Entrada_Imposto_Retido"
                    ' The retained-tax entry screen has one pair and no permission check.
                    frm_NotaFiscal_Entrada_Imposto_Retido.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_NotaFiscal_Entrada_Imposto_Retido.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Imposto_Retido.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_NFe_Outras_Notas"
                    frm_Importar_NFe_Outras_Notas.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFe_Outras_Notas.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_Outras_Notas.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_NFe_NotaFiscal_Entrada"
                    ' Besides copying the grid values, this branch reads the chosen CME again from
                    ' TBL_CME. The result decides whether the import form's account and history
                    ' inputs can be used.
                    frm_Importar_NFe_NotaFiscal_Entrada.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFe_NotaFiscal_Entrada.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_NotaFiscal_Entrada.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    ' The Tab is only queued, and Send does not wait for it, so the lookup below
                    ' still finishes within this call before the form closes.
                    SendKeys.Send("{TAB}")

                    ' A new Recordset is created for each selection and closed at the end of the
                    ' branch, so no recordset is kept between picks.
                    Dim rc As New ADODB.Recordset
                    With rc
                        ' The query runs on the application-wide connection ConexaoBd.CnBanco
                        ' rather than on a connection of its own.
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' A client-side cursor makes RecordCount report the number of rows
                        ' actually fetched, which the zero test below relies on. A server-side
                        ' forward-only cursor can report -1 instead.
                        .CursorLocation = CursorLocationEnum.adUseClientBatch
                        ' The filter keeps only the selected code, CD_TRANSACAO = 1 and the
                        ' current company. With code 102 and Variaveis.Codigo_Empresa = 3, the
                        ' text ends WHERE CD_CME = 102 AND (CD_TRANSACAO = 1) AND (CD_EMPRESA =
                        ' 3).
                        Dim SQL As String = "SELECT DS_CME, " & _
                        "X_INFORMAR_CONTA_CTB_ENTRADAS " & _
                        "FROM DBO.TBL_CME " & _
                        "WHERE CD_CME = " & dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value & " " & _
                        "AND (CD_TRANSACAO = 1) " & _
                        "AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"

                        ' Abrir_RecordSet receives this method's name and the form's name along
                        ' with rc and the query. The lines that follow read RecordCount and
                        ' Fields, so rc must be open when it returns.
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name,
                                            Me.Name, 0, rc, SQL)

                        SQL = String.Empty   ' libera memoria //

                        ' When no row matches, for example because the code exists only under
                        ' another company or CD_TRANSACAO, all eight account and history controls
                        ' are disabled.
                        If .RecordCount = 0 Then
                            frm_Importar_NFe_NotaFiscal_Entrada.lab_Conta_Contabil.Enabled = False
                            frm_Importar_NFe_NotaFiscal_Entrada.txt_Conta_Contabil.Enabled = False
                            frm_Importar_NFe_NotaFiscal_Entrada.lbl_Conta_Contabil.Enabled = False
                            frm_Importar_NFe_NotaFiscal_Entrada.btn_Conta_Contabil.Enabled = False

                            frm_Importar_NFe_NotaFiscal_Entrada.lab_Historico.Enabled = False
                            frm_Importar_NFe_NotaFiscal_Entrada.txt_Historico.Enabled = False
                            frm_Importar_NFe_NotaFiscal_Entrada.lbl_Historico.Enabled = False
                            frm_Importar_NFe_NotaFiscal_Entrada.btn_Historico.Enabled = False
                        Else

                            ' When a row is found, the label is overwritten with DS_CME from the
                            ' database, replacing the grid description written a few lines
                            ' earlier.
                            frm_Importar_NFe_NotaFiscal_Entrada.lbl_CME.Text = .Fields("DS_CME").Value

                            ' Here the flag field is tested against True. True enables the eight
                            ' controls and any other value disables them. Unlike the note-item
                            ' branch, no required-field messages are set.
                            If .Fields("X_INFORMAR_CONTA_CTB_ENTRADAS").Value = True Then

                                frm_Importar_NFe_NotaFiscal_Entrada.lab_Conta_Contabil.Enabled = True
                                frm_Importar_NFe_NotaFiscal_Entrada.txt_Conta_Contabil.Enabled = True
                                frm_Importar_NFe_NotaFiscal_Entrada.lbl_Conta_Contabil.Enabled = True
                                frm_Importar_NFe_NotaFiscal_Entrada.btn_Conta_Contabil.Enabled = True

                                frm_Importar_NFe_NotaFiscal_Entrada.lab_Historico.Enabled = True
                                frm_Importar_NFe_NotaFiscal_Entrada.txt_Historico.Enabled = True
                                frm_Importar_NFe_NotaFiscal_Entrada.lbl_Historico.Enabled = True
                                frm_Importar_NFe_NotaFiscal_Entrada.btn_Historico.Enabled = True
                            Else
                                frm_Importar_NFe_NotaFiscal_Entrada.lab_Conta_Contabil.Enabled = False
                                frm_Importar_NFe_NotaFiscal_Entrada.txt_Conta_Contabil.Enabled = False
                                frm_Importar_NFe_NotaFiscal_Entrada.lbl_Conta_Contabil.Enabled = False
                                frm_Importar_NFe_NotaFiscal_Entrada.btn_Conta_Contabil.Enabled = False

                                frm_Importar_NFe_NotaFiscal_Entrada.lab_Historico.Enabled = False
                                frm_Importar_NFe_NotaFiscal_Entrada.txt_Historico.Enabled = False
                                frm_Importar_NFe_NotaFiscal_Entrada.lbl_Historico.Enabled = False
                                frm_Importar_NFe_NotaFiscal_Entrada.btn_Historico.Enabled = False

                            End If
                        End If

                        ' Close runs after both outcomes. Setting rc to Nothing afterwards drops
                        ' this method's reference to the COM object.
                        .Close()
                    End With
                    rc = Nothing

                Case "frm_Pedidos_Troca_Item"
                    ' The exchange item screen has a single CME pair.
                    frm_Pedidos_Troca_Item.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Pedidos_Troca_Item.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Troca_Item.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Pedidos_Itens"
                    frm_Pedidos_Itens.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Pedidos_Itens.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Itens.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Pedidos_Rapido"
                    frm_Pedidos_Rapido.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Pedidos_Rapido.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Rapido.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Notas_Faturamento_Configuracoes"
                    ' Only txt_CME_Padrao_Contratos and its label are filled on
                    ' frm_Notas_Faturamento_Configuracoes.
                    frm_Notas_Faturamento_Configuracoes.txt_CME_Padrao_Contratos.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Notas_Faturamento_Configuracoes.lbl_CME_Padrao_Contratos.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_Configuracoes.txt_CME_Padrao_Contratos, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_Lancamentos_Servicos"
                    ' The _Servicos variant of frm_Importar_Lancamentos fills the service pair,
                    ' with no permission check.
                    frm_Importar_Lancamentos.txt_CME_Servico.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_Lancamentos.lbl_CME_Servico.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_Lancamentos.txt_CME_Servico, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_CME_Devolucao"
                    ' The _Devolucao key writes into frm_CME's txt_CME_Devolucao pair, unlike the
                    ' plain frm_CME key, which uses Codigo_Pesquisado. This lets frm_CME open the
                    ' search for two different targets.
                    frm_CME.txt_CME_Devolucao.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_CME.lbl_CME_Devolucao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_CME.txt_CME_Devolucao, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Rel_Fiscal"
                    ' Report callers store the target control names as text in txt_Relatorio and
                    ' lbl_Relatorio before branching, so both the multi-row and single-row paths
                    ' below find them already set.
                    txt_Relatorio = "txt_CME"
                    lbl_Relatorio = "lbl_CME"
                    ' More than one selected row leads to Multi_Selecao and then
                    ' Multi_Selecao_Relatorios. With one selected row, or none, the single path
                    ' writes CurrentRow directly. The multi path sends no Tab and does not call
                    ' Provider_Erro.
                    If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                        Multi_Selecao_Relatorios()
                    Else
                        frm_Rel_Fiscal.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                        frm_Rel_Fiscal.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Fiscal.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                        ' Selecionar_Relatorios runs after the pair is written and before the Tab,
                        ' in the same order in all three report branches.
                        Selecionar_Relatorios()
                        SendKeys.Send("{TAB}")
                    End If
                Case "frm_Rel_Materiais"
                    ' This report branch has the same structure as frm_Rel_Fiscal and targets
                    ' frm_Rel_Materiais.
                    txt_Relatorio = "txt_CME"
                    lbl_Relatorio = "lbl_CME"
                    If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                        Multi_Selecao_Relatorios()
                    Else
                        frm_Rel_Materiais.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                        frm_Rel_Materiais.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                        Selecionar_Relatorios()
                        SendKeys.Send("{TAB}")
                    End If
                Case "frm_Rel_Compras"
                    ' This report branch has the same structure again and targets frm_Rel_Compras.
                    txt_Relatorio = "txt_CME"
                    lbl_Relatorio = "lbl_CME"
                    If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                        Multi_Selecao_Relatorios()
                    Else
                        frm_Rel_Compras.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                        frm_Rel_Compras.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Compras.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                        Selecionar_Relatorios()
                        SendKeys.Send("{TAB}")
                    End If
                Case "DeclaracaoImportacaoAdicaoItensView"
                    ' The import declaration views use txtNatureza, txtCMEFUF and txtCMEDUF
                    ' naming. The _CME_FUF and _CME_DUF key suffixes map to the latter two on
                    ' DeclaracaoImportacaoImportarView.
                    DeclaracaoImportacaoAdicaoItensView.txtNatureza.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    DeclaracaoImportacaoAdicaoItensView.lblNatureza.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, DeclaracaoImportacaoAdicaoItensView.txtNatureza, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "DeclaracaoImportacaoImportarView_CME_FUF"
                    DeclaracaoImportacaoImportarView.txtCMEFUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    DeclaracaoImportacaoImportarView.lblCMEFUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, DeclaracaoImportacaoImportarView.txtCMEFUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "DeclaracaoImportacaoImportarView_CME_DUF"
                    DeclaracaoImportacaoImportarView.txtCMEDUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    DeclaracaoImportacaoImportarView.lblCMEDUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, DeclaracaoImportacaoImportarView.txtCMEDUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_ICMS_Empresa_Filial_CmeDentroUf"
                    ' The CmeDentroUf key fills txt_CmeDentroUf and lbl_CmeDentroUf on the ICMS
                    ' company branch form.
                    frm_Materiais_ICMS_Empresa_Filial.txt_CmeDentroUf.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Materiais_ICMS_Empresa_Filial.lbl_CmeDentroUf.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_ICMS_Empresa_Filial.txt_CmeDentroUf, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_ControleEntrega"
                    ' Key frm_ControleEntrega writes into the form named frmControleEntrega. A
                    ' multi-row selection calls only Multi_Selecao, without the report helper. A
                    ' single pick writes the pair and sends Tab but does not call Provider_Erro.
                    If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                    Else
                        frmControleEntrega.txt_Natureza.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                        frmControleEntrega.lbl_Natureza.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                        SendKeys.Send("{TAB}")
                    End If

                Case "frm_Importar_NFCom"
                    ' frm_Importar_NFCom, frm_Importar_NFCom_NotaFiscal_Entrada and
                    ' frm_Importar_NFCe follow the three-key pattern of frm_Importar_NFe: the
                    ' plain key fills the main pair, and _CME_DUF and _CME_FUF fill the others.
                    frm_Importar_NFCom.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFCom.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFCom.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFCom_CME_DUF"
                    frm_Importar_NFCom.txt_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFCom.lbl_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFCom.txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFCom_CME_FUF"
                    frm_Importar_NFCom.txt_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFCom.lbl_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFCom.txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFCom_NotaFiscal_Entrada"
                    frm_Importar_NFCom_NotaFiscal_Entrada.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFCom_NotaFiscal_Entrada.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFCom_NotaFiscal_Entrada.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFCom_NotaFiscal_Entrada_CME_DUF"
                    frm_Importar_NFCom_NotaFiscal_Entrada.txt_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFCom_NotaFiscal_Entrada.lbl_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFCom_NotaFiscal_Entrada.txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFCe_CME_DUF"
                    frm_Importar_NFCe.txt_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFCe.lbl_CME_DUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFCe.txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFCe_CME_FUF"
                    frm_Importar_NFCe.txt_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFCe.lbl_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFCe.txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFCom_NotaFiscal_Entrada_CME_FUF"
                    frm_Importar_NFCom_NotaFiscal_Entrada.txt_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFCom_NotaFiscal_Entrada.lbl_CME_FUF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFCom_NotaFiscal_Entrada.txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case "frm_Importar_NFCe"
                    frm_Importar_NFCe.txt_CME.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CME").Value
                    frm_Importar_NFCe.lbl_CME.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CME").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFCe.txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                Case Else
                    ' For any other key, the caller is signalled through the shared
                    ' SelecionouRegistroPesquisa flag rather than through written controls. No Tab
                    ' is sent.
                    SelecionouRegistroPesquisa = True

                    Dim delimitador As String = ";"
                    ' The codes of all selected rows are joined with semicolons in grid order, not
                    ' click order. Rows with codes 7, 15 and 30 give 7;15;30. One row gives its
                    ' code alone with no delimiter, and no selected rows give an empty string.
                    ' Values are converted with ToString, so a DBNull code adds an empty segment.
                    codigos_Pesquisados = String.Join(delimitador, From linha As DataGridViewRow In dgv_Pesquisa.Rows _
                                                                           Where linha.Selected = True _
                                                                           Select linha.Cells("CD_CME").Value)

            End Select

            ' This line is reached for every branch that completes, including Case Else. The two
            ' early Exit Sub returns and any exception bypass it.
            Me.Close()

        Catch ex As Exception
            ' Trata_Erros receives the exception message followed by a Natureza do Evento line
            ' with the method name, plus this form's name. The form stays open afterwards.
            Trata_Erros((ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub
#End Region

End Class
