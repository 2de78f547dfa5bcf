' Handles the confirm step of a branch lookup grid. When the user picks a row in dgv_Pesquisa,
' Selecionar sends that row's CD_FILIAL code and DS_FILIAL description back to the screen that
' opened the lookup. That screen is known only by the string in Variaveis.frm_Chamou, which a
' Select Case maps to a default form instance and its code box and label. Deactivated rows are
' refused unless the caller is the company selection screen or a key starting with frm_Rel.
' Several callers accept multiple rows through Multi_Selecao, and a few only receive the code in a
' Variaveis field; the lookup then closes itself.
Imports Mivorio.Empresarial

Partial Public Class frm_PesqFilial
    Inherits Form

#Region " Métodos"

    ''' <summary>
    ''' Runs when a row is to be confirmed. It returns no value: it reads the grid,
    ''' Variaveis.frm_Chamou and a few fields of this form, and writes into other forms and shared
    ''' Variaveis fields. The order of steps is fixed: guard on the row count, optional deactivation
    ''' check, status message, set SelecionouRegistroPesquisa, dispatch on the caller key, then
    ''' close. Any exception along the way lands in the Catch and leaves this form open.
    ''' </summary>
    Private Sub Selecionar()

        ' The whole body is wrapped, so a failure in any caller's branch is reported through
        ' Procedures.Trata_Erros instead of escaping to whoever called Selecionar. Such a failure
        ' could be a column name not present in the grid, or a cell value that cannot be converted
        ' for a Text assignment. Because Me.Close sits inside the Try after the Select, a failure
        ' also keeps the lookup open.
        Try

            ' With an empty grid nothing happens at all: no message, no flag, no write into the
            ' caller and no Close, so the lookup simply stays on screen. Every later read of
            ' CurrentRow in this method comes only after this check has found at least one row.
            If Me.dgv_Pesquisa.RowCount > 0 Then
                ' The deactivation check is skipped for two kinds of caller: the company selection
                ' key, matched exactly, and any key whose first seven characters are frm_Rel. For
                ' example, frm_Rel_Fiscal gives Mid(..., 1, 7) = "frm_Rel" and skips the check.
                ' frmRelatorioMater gives "frmRela" and is checked.
                ' frm_Materiais_Conferencia_Estoque, which calls the report helpers further down,
                ' gives "frm_Mat" and is still checked.
                If Variaveis.frm_Chamou <> "frm_Empresa_Selecao" AndAlso Mid(Variaveis.frm_Chamou, 1, 7) <> "frm_Rel" Then
                    ' Only the exact text "Não" in X_ATIVA_PESQUISA blocks the selection; any
                    ' other content in that cell lets the row through. The test reads CurrentRow,
                    ' the row holding the cell cursor, which is also the row every single-row
                    ' branch below reads from.
                    If Me.dgv_Pesquisa.CurrentRow.Cells("X_ATIVA_PESQUISA").Value = "Não" Then
                        MsgBox("Filial Selecionada está Desativada!" & vbNewLine & "Para Reativá-la Verifique as Configurações da Filial." & vbNewLine & "[Menu / Gerenciador Empresa / Cadastro de Filiais].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        ' The method leaves here before SelecionouRegistroPesquisa is set and
                        ' before Me.Close. The lookup therefore stays open with its grid intact,
                        ' the caller receives nothing, and the user can pick another branch.
                        Exit Sub
                    End If
                End If
                ' The status text is written before any work, so it shows while the caller's
                ' controls are updated. Nothing in this method resets it: a normal run closes the
                ' form, and after an exception the text stays as set.
                Me.st_Pesquisa.Text = "Aguarde... Selecionando Dados."
                ' Application.DoEvents processes pending window messages. This lets the status
                ' strip repaint with the new text before the dispatch below, which runs
                ' synchronously on the same UI thread.
                Application.DoEvents()

                ' The flag is raised before the Select, so it ends up True on every path past the
                ' deactivation check. That includes a matched caller, a caller key with no
                ' matching Case, and a branch that throws; in the last case the form stays open
                ' with the flag already set.
                Variaveis.SelecionouRegistroPesquisa = True

                ' Dispatch is by exact string match on the caller key, and there is no Case Else.
                ' A key that matches nothing writes into no form, yet the flag is set and the form
                ' still closes. Each target such as frm_Pedidos is a form class name used as its
                ' VB default instance, so values land in that default instance. Renaming a form,
                ' or changing the key a caller stores, makes its Case silently unreachable rather
                ' than a compile error, because the key is only a string.
                Select Case Variaveis.frm_Chamou

                    ' The key ends in "Relatorio", while the form it fills is
                    ' frm_Configuracoes_Mivorio_EDoc_Relatorios.
                    Case "frm_Configuracoes_Mivorio_EDoc_Relatorio"
                        ' This branch shows the pattern most cases repeat. The code cell goes into
                        ' the caller's code box and the description cell into the label beside it.
                        ' The code box is then passed to Procedures.Provider_Erro, and a TAB is
                        ' sent. The cell values are Object and are converted to String by the Text
                        ' assignment; a value that cannot be converted raises an exception that
                        ' goes to the Catch.
                        frm_Configuracoes_Mivorio_EDoc_Relatorios.txtFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Configuracoes_Mivorio_EDoc_Relatorios.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        ' Procedures.Provider_Erro receives the main form's ErrorProvider, the box
                        ' just filled and an empty message. It is called only after the new code
                        ' is already in the box. The same frm_Principal.ErrorProvider instance is
                        ' used by every case in this method, whatever form the box belongs to.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Configuracoes_Mivorio_EDoc_Relatorios.txtFilial, "", ErrorIconAlignment.MiddleLeft)
                        ' SendKeys.Send queues the keystroke without waiting for it to be
                        ' processed, unlike SendWait, so the TAB is handled after this method has
                        ' carried on to Me.Close. The keystroke goes to whichever window is active
                        ' when it is processed, not to a control named here.
                        SendKeys.Send("{TAB}")

                    Case "frmConfiguracoesEdocClientes"
                        ' This key has no underscores and matches the class name exactly, so a
                        ' caller that stored an underscored spelling would fall through the Select
                        ' with no write at all. The code box is txtFilial while the label is
                        ' lbl_Filial; both names must stay as the form declares them.
                        frmConfiguracoesEdocClientes.txtFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frmConfiguracoesEdocClientes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmConfiguracoesEdocClientes.txtFilial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Filial"
                        ' This caller gets no control writes and no TAB: the branch code is only
                        ' stored in Variaveis.Codigo_Pesquisado, and the form then closes. For
                        ' example, confirming a row whose CD_FILIAL is 3 leaves Codigo_Pesquisado
                        ' holding 3 for the caller to read after the lookup returns. The
                        ' description is not passed on.
                        Variaveis.Codigo_Pesquisado = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value

                    Case "frm_Custos_Desdobramentos"
                        ' Like most cases, this one uses the txt_Filial and lbl_Filial pair. Other
                        ' callers name their code box ed_Filial, txtFilial or
                        ' txt_Filial_Permissao, so a new Case must name the controls its caller
                        ' really declares. A wrong control name fails at compile time against the
                        ' form class, unlike a wrong key string.
                        frm_Custos_Desdobramentos.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Custos_Desdobramentos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Custos_Desdobramentos.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Modelo_Baixa_Titulos"
                        ' Single-row only: even if several rows are selected, this branch reads
                        ' just CurrentRow, and the other selected rows are ignored without any
                        ' message.
                        frm_Modelo_Baixa_Titulos.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Modelo_Baixa_Titulos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Modelo_Baixa_Titulos.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Here multi-selection is allowed. txt_Relatorio and lbl_Relatorio receive
                    ' control names as strings before the row-count test, so they hold
                    ' "txt_Filial" and "lbl_Filial" whichever branch runs next. With two or more
                    ' selected rows Multi_Selecao is called. With zero or one, the single-row
                    ' branch writes from CurrentRow as in the common pattern.
                    Case "frm_Painel_Gerencial"
                        Me.txt_Relatorio = "txt_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        ' SelectedRows counts only whole selected rows, so a single row, or a
                        ' selection of cells without whole rows, gives 0 or 1 and takes the
                        ' CurrentRow branch. For example, selecting three full rows gives 3 and
                        ' calls Multi_Selecao, while clicking one row gives 1 and writes that row
                        ' directly. The test omits Me. but refers to the same grid field.
                        If dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Painel_Gerencial.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Painel_Gerencial.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Painel_Gerencial.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    ' The key frm_Volumetria differs from the form it fills, frmVolumetria. The
                    ' caller must therefore store the underscored key, while the writes go to the
                    ' class without underscores. Otherwise this branch follows the multi-selection
                    ' pattern, setting the two control-name fields first.
                    Case "frm_Volumetria"
                        Me.txt_Relatorio = "txt_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frmVolumetria.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frmVolumetria.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmVolumetria.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    ' The company selection caller is exempt from the deactivation check above, so
                    ' a branch whose X_ATIVA_PESQUISA is "Não" can still be chosen here. Besides
                    ' the usual code box and label, this case stores the branch code in
                    ' Variaveis.Codigo_Filial and a second code taken from the same row in another
                    ' Variaveis field.
                    Case "frm_Empresa_Selecao"
                        frm_Empresa_Selecao.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Empresa_Selecao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        ' Codigo_Filial receives the same CD_FILIAL value that was just put into
                        ' txt_Filial, so the text box and the variable hold the same branch once
                        ' this case ends.
                        Variaveis.Codigo_Filial = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Empresa_Selecao.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        ' A non-numeric or empty CD_EMPRESA_MIVORIO becomes 0, so the variable
                        ' always receives a number. For example, "15" gives 15, and a blank or
                        ' DBNull cell gives 0.
                        If IsNumeric(Me.dgv_Pesquisa.CurrentRow.Cells("CD_EMPRESA_MIVORIO").Value) Then
                            Variaveis.Codigo_Empresa_Mivorio_Tributario = Me.dgv_Pesquisa.CurrentRow.Cells("CD_EMPRESA_MIVORIO").Value
                        Else
                            Variaveis.Codigo_Empresa_Mivorio_Tributario = 0
                        End If
                        ' The TAB is sent only after Codigo_Filial and
                        ' Codigo_Empresa_Mivorio_Tributario are set, so both variables hold the
                        ' new branch before focus moves in the calling screen.
                        SendKeys.Send("{TAB}")

                    ' Follows the multi-selection pattern with the txt_Filial and lbl_Filial
                    ' strings, the same values the frm_Painel_Gerencial and frm_Volumetria cases
                    ' use. Its key begins with "frm_Mat", so deactivated branches are refused
                    ' before reaching here.
                    Case "frm_Materiais_Manutencao_Estoque_Auditado"
                        Me.txt_Relatorio = "txt_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Materiais_Manutencao_Estoque_Auditado.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Materiais_Manutencao_Estoque_Auditado.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Manutencao_Estoque_Auditado.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    ' Single-row pattern: the code box and label are written from CurrentRow, then
                    ' Provider_Erro and the TAB follow. The key starts with "frm_Gra", so the
                    ' deactivation check has already run.
                    Case "frm_Grade_Tributaria_Duplicar_Filial"
                        frm_Grade_Tributaria_Duplicar_Filial.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Grade_Tributaria_Duplicar_Filial.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Grade_Tributaria_Duplicar_Filial.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Single-row only. If the user had several rows selected, only the row under
                    ' the cell cursor reaches this form.
                    Case "frm_Contratos_Manutencao"
                        frm_Contratos_Manutencao.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Contratos_Manutencao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Contratos_Manutencao.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Configuracoes_Periodo_Contabil"
                        frm_Configuracoes_Periodo_Contabil.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Configuracoes_Periodo_Contabil.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Configuracoes_Periodo_Contabil.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Renegociacao"
                        frm_Financeiro_Renegociacao.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Renegociacao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Renegociacao.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' This caller allows multi-selection but, unlike the frm_Painel_Gerencial
                    ' case, does not set txt_Relatorio or lbl_Relatorio first. Those fields
                    ' therefore keep whatever values this form instance already holds when
                    ' Multi_Selecao runs.
                    Case "frm_Compras_Sugestao"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            ' The code box of this caller is ed_Filial. The control written and
                            ' the control passed to Provider_Erro are the same box, as elsewhere
                            ' in this method.
                            frm_Compras_Sugestao.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Compras_Sugestao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Sugestao.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Materiais_Almoxarifado"
                        frm_Materiais_Almoxarifado.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Materiais_Almoxarifado.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Almoxarifado.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Multi-selection caller that sets the control-name fields to "txt_Filial" and
                    ' "lbl_Filial" before the row-count test. Its key begins with "frm_Mat", so
                    ' deactivated branches are refused.
                    Case "frm_Materiais_Atualiza_Estoque_Minimo_Filial"
                        Me.txt_Relatorio = "txt_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        If dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Materiais_Atualiza_Estoque_Minimo_Filial.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Atualiza_Estoque_Minimo_Filial.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    ' Multi-selection is allowed without setting the control-name fields. In the
                    ' single-row branch the description goes to lbl_Filiais, a plural label name
                    ' that no other case uses.
                    Case "frm_Contratos_Gestao_Gerar_Nota_Fiscal"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Contratos_Gestao_Gerar_Nota_Fiscal.lbl_Filiais.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    ' Single-row pattern with txt_Filial and lbl_Filial.
                    Case "frm_Entidades_Filiais_Permitidas"
                        frm_Entidades_Filiais_Permitidas.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Entidades_Filiais_Permitidas.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Entidades_Filiais_Permitidas.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Impressao_Coletiva_Notas_Fiscais"
                        frm_Impressao_Coletiva_Notas_Fiscais.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Impressao_Coletiva_Notas_Fiscais.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Impressao_Coletiva_Notas_Fiscais.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Montagem_Cargas_Detalhamento"
                        frm_Montagem_Cargas_Detalhamento.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Montagem_Cargas_Detalhamento.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Montagem_Cargas_Detalhamento.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Materiais_Promocao"
                        frm_Materiais_Promocao.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Materiais_Promocao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Promocao.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Materiais_FCI"
                        frm_Materiais_FCI.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Materiais_FCI.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_FCI.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' This and the next few callers name the code box ed_Filial. The label is
                    ' still lbl_Filial.
                    Case "frm_Filial_Metas"
                        frm_Filial_Metas.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Filial_Metas.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Filial_Metas.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Materiais_SubGrupo_Metas"
                        frm_Materiais_SubGrupo_Metas.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Materiais_SubGrupo_Metas.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_SubGrupo_Metas.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Filial_Metas_Comissao"
                        frm_Filial_Metas_Comissao.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Filial_Metas_Comissao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Filial_Metas_Comissao.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Entidades_Metas"
                        frm_Entidades_Metas.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Entidades_Metas.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Entidades_Metas.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Servicos_Aliquota_ISS_Filial"
                        frm_Servicos_Aliquota_ISS_Filial.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Servicos_Aliquota_ISS_Filial.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Servicos_Aliquota_ISS_Filial.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Consulta_Estoque_Almoxarifado"
                        frm_Consulta_Estoque_Almoxarifado.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Consulta_Estoque_Almoxarifado.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Consulta_Estoque_Almoxarifado.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Consulta_Documentos_Fiscais"
                        frm_Consulta_Documentos_Fiscais.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Consulta_Documentos_Fiscais.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Consulta_Documentos_Fiscais.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Agrupamento_Fatura"
                        frm_Financeiro_Agrupamento_Fatura.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Agrupamento_Fatura.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Agrupamento_Fatura.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Pedidos_Faturamento_Agrupado"
                        frm_Pedidos_Faturamento_Agrupado.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Pedidos_Faturamento_Agrupado.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Faturamento_Agrupado.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Compras_Solicitacao_Transferencias"
                        frm_Compras_Solicitacao_Transferencias.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Compras_Solicitacao_Transferencias.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Solicitacao_Transferencias.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' This key does not name a form: it is frm_Compras_Solicitacao_Transferencias
                    ' plus _Destino. It fills the destination code box and label on the same form
                    ' that the previous case fills. One form can thus use the lookup for two
                    ' different boxes by storing two different keys in Variaveis.frm_Chamou.
                    Case "frm_Compras_Solicitacao_Transferencias_Destino"
                        frm_Compras_Solicitacao_Transferencias.txt_Filial_Destino.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Compras_Solicitacao_Transferencias.lbl_Filial_Destino.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Solicitacao_Transferencias.txt_Filial_Destino, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' frm_Notas_Faturamento_Dinamico and frm_Outras_Notas_Dinamico are separate
                    ' keys from frm_Notas_Faturamento and frm_Outras_Notas further down. The
                    ' dynamic forms use txt_Filial, while the other two use ed_Filial.
                    Case "frm_Notas_Faturamento_Dinamico"
                        frm_Notas_Faturamento_Dinamico.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Notas_Faturamento_Dinamico.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_Dinamico.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Outras_Notas_Dinamico"
                        frm_Outras_Notas_Dinamico.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Outras_Notas_Dinamico.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Outras_Notas_Dinamico.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Ordem_Servico_Agrupamento"
                        frm_Ordem_Servico_Agrupamento.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Ordem_Servico_Agrupamento.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Servico_Agrupamento.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Materiais_Localizacao_Filial"
                        frm_Materiais_Localizacao_Filial.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Materiais_Localizacao_Filial.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Localizacao_Filial.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Materiais_Estoque_Minimo_Filial"
                        frm_Materiais_Estoque_Minimo_Filial.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Materiais_Estoque_Minimo_Filial.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Estoque_Minimo_Filial.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Single-row pattern. The key starts with "frm_Not", so a deactivated branch
                    ' is stopped by the check before this write happens.
                    Case "frm_NotaFiscal_Entrada"
                        frm_NotaFiscal_Entrada.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_NotaFiscal_Entrada.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Historico_Materiais"
                        frm_Historico_Materiais.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Historico_Materiais.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Historico_Materiais.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' ed_Filial caller, single-row only.
                    Case "frm_Pedidos_Rapido"
                        frm_Pedidos_Rapido.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Pedidos_Rapido.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Rapido.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Materiais_Contagem_Estoque"
                        frm_Materiais_Contagem_Estoque.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Materiais_Contagem_Estoque.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Contagem_Estoque.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Nfe_Inutilizacao"
                        frm_Nfe_Inutilizacao.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Nfe_Inutilizacao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Nfe_Inutilizacao.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Rateio_Custos"
                        frm_Rateio_Custos.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Rateio_Custos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rateio_Custos.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_NFe_Gerenciamento"
                        frm_NFe_Gerenciamento.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_NFe_Gerenciamento.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_NFe_Gerenciamento.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_NFe_Armazena_XML"
                        frm_NFe_Armazena_XML.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_NFe_Armazena_XML.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_NFe_Armazena_XML.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Cheques_Emitidos"
                        frm_Financeiro_Cheques_Emitidos.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Cheques_Emitidos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Emitidos.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Grade_Tributaria_Manutencao"
                        frm_Grade_Tributaria_Manutencao.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Grade_Tributaria_Manutencao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Grade_Tributaria_Manutencao.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Grade_Tributaria_Itens"
                        frm_Grade_Tributaria_Itens.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Grade_Tributaria_Itens.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Grade_Tributaria_Itens.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Lancamentos_Diarios"
                        frm_Financeiro_Lancamentos_Diarios.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Lancamentos_Diarios.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Lancamentos_Diarios.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Custos_Orcados"
                        frm_Custos_Orcados.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Custos_Orcados.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Custos_Orcados.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Receita_Realizar"
                        frm_Receita_Realizar.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Receita_Realizar.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Receita_Realizar.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Notas_Faturamento"
                        frm_Notas_Faturamento.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Notas_Faturamento.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Notas_Faturamento_Simplificado"
                        frm_Notas_Faturamento_Simplificado.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Notas_Faturamento_Simplificado.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_Simplificado.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Notas_Faturamento_NFSe"
                        frm_Notas_Faturamento_NFSe.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Notas_Faturamento_NFSe.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_NFSe.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' ed_Filial and lbl_Filial caller, single-row only.
                    Case "frm_NFSe_WebServices"
                        frm_NFSe_WebServices.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_NFSe_WebServices.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_NFSe_WebServices.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Conta_Corrente_Transferencias"
                        frm_Financeiro_Conta_Corrente_Transferencias.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Conta_Corrente_Transferencias.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Conta_Corrente_Transferencias.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Outras_Notas"
                        frm_Outras_Notas.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Outras_Notas.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Outras_Notas.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' The key frm_Financeiro_Manutencao_Filial fills frm_Financeiro_Manutencao, so
                    ' the _Filial suffix exists only in the key string. Multi-selection is
                    ' accepted here without setting the control-name fields.
                    Case "frm_Financeiro_Manutencao_Filial"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Financeiro_Manutencao.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Financeiro_Manutencao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Manutencao.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    ' Another key and form mismatch: the key lacks the _Filial_ part of the form
                    ' it fills, frm_Filial_Configuracoes_Importar_Folha_Pagamento.
                    ' frm_Importar_Folha_Pagamento further down is a separate Case that fills a
                    ' different form.
                    Case "frm_Configuracoes_Importar_Folha_Pagamento"
                        frm_Filial_Configuracoes_Importar_Folha_Pagamento.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Filial_Configuracoes_Importar_Folha_Pagamento.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Filial_Configuracoes_Importar_Folha_Pagamento.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Titulos_APagar"
                        frm_Financeiro_Titulos_APagar.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Titulos_APagar.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Titulos_APagar.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Conta_Corrente"
                        frm_Financeiro_Conta_Corrente.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Conta_Corrente.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Conta_Corrente.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Requisicao"
                        frm_Requisicao.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Requisicao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Requisicao.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Requisicao_Simplificada"
                        frm_Requisicao_Simplificada.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Requisicao_Simplificada.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Requisicao_Simplificada.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Orcamentos"
                        frm_Orcamentos.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Orcamentos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Orcamentos.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Compras_Ordem_Compra"
                        frm_Compras_Ordem_Compra.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Compras_Ordem_Compra.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Ordem_Compra.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Correcao_Apontamentos_Estoque"
                        frm_Correcao_Apontamentos_Estoque.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        ' The description label on this form is lab_Filial rather than lbl_Filial.
                        frm_Correcao_Apontamentos_Estoque.lab_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Correcao_Apontamentos_Estoque.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Cheques_Recebidos"
                        frm_Financeiro_Cheques_Recebidos.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Cheques_Recebidos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Recebidos.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' The frm_Usuario_Final case further down fills these same two controls of
                    ' frm_Usuario_Email, so both keys lead to identical writes.
                    Case "frm_Usuario_Email"
                        frm_Usuario_Email.txtFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Usuario_Email.lblFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Usuario_Email.txtFilial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Multi-selection is accepted without setting the control-name fields. The
                    ' single-row path uses txt_Filial and lbl_Filial.
                    Case "frm_Financeiro_Cheques_Emitidos_Baixas"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Financeiro_Cheques_Emitidos_Baixas.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Financeiro_Cheques_Emitidos_Baixas.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Emitidos_Baixas.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Financeiro_Cheques_Recebidos_Baixas"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Financeiro_Cheques_Recebidos_Baixas.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Financeiro_Cheques_Recebidos_Baixas.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Recebidos_Baixas.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Vendedor"
                        frm_Vendedor.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Vendedor.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Vendedor.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Single-row pattern. The next case, frm_Financeiro_DDA_Arquivo_Remessa, has
                    ' the same shape on its own form.
                    Case "frm_Financeiro_Boletos_Arquivo_Remessa"
                        frm_Financeiro_Boletos_Arquivo_Remessa.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Boletos_Arquivo_Remessa.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Boletos_Arquivo_Remessa.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_DDA_Arquivo_Remessa"
                        frm_Financeiro_DDA_Arquivo_Remessa.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_DDA_Arquivo_Remessa.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_DDA_Arquivo_Remessa.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_NFe_Configuracoes"
                        frm_NFe_Configuracoes.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_NFe_Configuracoes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_NFe_Configuracoes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Notas_Faturamento_Configuracoes"
                        frm_Notas_Faturamento_Configuracoes.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Notas_Faturamento_Configuracoes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Notas_Faturamento_Configuracoes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Requisicao_Configuracoes"
                        frm_Requisicao_Configuracoes.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Requisicao_Configuracoes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Requisicao_Configuracoes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_NFSe_Configuracoes"
                        frm_NFSe_Configuracoes.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_NFSe_Configuracoes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_NFSe_Configuracoes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Projecoes"
                        frm_Financeiro_Projecoes.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Projecoes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Projecoes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' frm_PDV_Impressoras uses txt_Filial, while frm_PDV_Configuracoes further
                    ' down uses ed_Filial, so the two PDV cases are not interchangeable.
                    Case "frm_PDV_Impressoras"
                        frm_PDV_Impressoras.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_PDV_Impressoras.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_PDV_Impressoras.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Recibos_Impressao_Coletiva"
                        frm_Financeiro_Recibos_Impressao_Coletiva.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Recibos_Impressao_Coletiva.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Recibos_Impressao_Coletiva.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Controle_Entrega"
                        frm_Controle_Entrega.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Controle_Entrega.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Controle_Entrega.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Recibos"
                        frm_Financeiro_Recibos.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Recibos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Recibos.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Ordem_Producao"
                        frm_Ordem_Producao.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Ordem_Producao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Producao.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Pedidos"
                        frm_Pedidos.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Pedidos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Tabela_Precos"
                        frm_Tabela_Precos.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Tabela_Precos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Tabela_Precos.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Importar_Folha_Pagamento"
                        frm_Importar_Folha_Pagamento.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Importar_Folha_Pagamento.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_Folha_Pagamento.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Conciliacao"
                        frm_Financeiro_Conciliacao.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Conciliacao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Conciliacao.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Conciliacao_Extrato_Manual"
                        frm_Financeiro_Conciliacao_Extrato_Manual.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Conciliacao_Extrato_Manual.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Conciliacao_Extrato_Manual.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Usuarios_Acessos"
                        frm_Usuarios_Acessos.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Usuarios_Acessos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Usuarios_Acessos.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' For the permission callers, the target boxes are txt_Filial_Permissao and
                    ' lbl_Filial_Permissao. frm_Usuarios_Acessos and frm_Usuarios_Grupo_Acessos
                    ' use the plain txt_Filial pair instead, and the user and group variants
                    ' mirror each other.
                    Case "frm_Usuarios_Acessos_Filiais"
                        frm_Usuarios_Acessos_Filiais.txt_Filial_Permissao.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Usuarios_Acessos_Filiais.lbl_Filial_Permissao.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Usuarios_Acessos_Filiais.txt_Filial_Permissao, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Usuarios_Grupo_Acessos"
                        frm_Usuarios_Grupo_Acessos.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Usuarios_Grupo_Acessos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Usuarios_Grupo_Acessos.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Usuarios_Grupo_Acessos_Filiais"
                        frm_Usuarios_Grupo_Acessos_Filiais.txt_Filial_Permissao.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Usuarios_Grupo_Acessos_Filiais.lbl_Filial_Permissao.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Usuarios_Grupo_Acessos_Filiais.txt_Filial_Permissao, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_PDV_Configuracoes"
                        frm_PDV_Configuracoes.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_PDV_Configuracoes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_PDV_Configuracoes.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Filial_Serie_NF"
                        frm_Filial_Serie_NF.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Filial_Serie_NF.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Filial_Serie_NF.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Contabil_Lancamentos_CTB"
                        frm_Contabil_Lancamentos_CTB.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Contabil_Lancamentos_CTB.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Contabil_Lancamentos_CTB.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Pedidos_Impressao_Coletiva"
                        frm_Pedidos_Impressao_Coletiva.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Pedidos_Impressao_Coletiva.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Impressao_Coletiva.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Financeiro_Boletos_Impressao_Coletiva"
                        frm_Financeiro_Boletos_Impressao_Coletiva.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Boletos_Impressao_Coletiva.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Boletos_Impressao_Coletiva.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' frm_Consulta_Estoque is a distinct key from
                    ' frm_Consulta_Estoque_Almoxarifado above. Each fills its own form's
                    ' txt_Filial box.
                    Case "frm_Consulta_Estoque"
                        frm_Consulta_Estoque.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Consulta_Estoque.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Consulta_Estoque.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Email_Configuracao"
                        frm_Email_Configuracao.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Email_Configuracao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Email_Configuracao.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Recalcula_Lancamentos_Contabeis"
                        frm_Recalcula_Lancamentos_Contabeis.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Recalcula_Lancamentos_Contabeis.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Recalcula_Lancamentos_Contabeis.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Recalcula_Ressarcimento_ICMS_ST"
                        frm_Recalcula_Ressarcimento_ICMS_ST.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Recalcula_Ressarcimento_ICMS_ST.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Recalcula_Ressarcimento_ICMS_ST.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Accepts several rows through Multi_Selecao without setting the control-name
                    ' fields. Its neighbours frm_Recalcula_Lancamentos_Contabeis and
                    ' frm_Recalcula_Ressarcimento_ICMS_ST are single-row only. The key starts with
                    ' "frm_Rec", so deactivated branches are refused.
                    Case "frm_Recalcula_Estoque"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Recalcula_Estoque.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Recalcula_Estoque.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Recalcula_Estoque.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Financeiro_Impressao_Coletiva_Duplicata"
                        frm_Financeiro_Impressao_Coletiva_Duplicata.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Financeiro_Impressao_Coletiva_Duplicata.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Impressao_Coletiva_Duplicata.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Compras_Configuracoes"
                        frm_Compras_Configuracoes.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Compras_Configuracoes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Compras_Configuracoes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Pedidos_Configuracoes"
                        frm_Pedidos_Configuracoes.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Pedidos_Configuracoes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Pedidos_Configuracoes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Orcamentos_Configuracoes"
                        frm_Orcamentos_Configuracoes.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Orcamentos_Configuracoes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Orcamentos_Configuracoes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Orcamentos_Configuracoes_Origem_Transferencia"
                        ' As with the transfer destination case, this key extends an existing form
                        ' name. It fills the transfer-origin code box and label of
                        ' frm_Orcamentos_Configuracoes, while the frm_Orcamentos_Configuracoes
                        ' case just above fills that form's txt_Filial box.
                        frm_Orcamentos_Configuracoes.txt_filialOrigemTransferencia.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Orcamentos_Configuracoes.lbl_filialOrigemTransferencia.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Orcamentos_Configuracoes.txt_filialOrigemTransferencia, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Contrato_Venda_Padrao"
                        frm_Contrato_Venda_Padrao.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Contrato_Venda_Padrao.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Contrato_Venda_Padrao.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Ordem_Servico_Configuracoes"
                        frm_Ordem_Servico_Configuracoes.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Ordem_Servico_Configuracoes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Servico_Configuracoes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' This key writes into frm_Usuario_Email, not into a form named after the key,
                    ' so it produces exactly the same result as the frm_Usuario_Email case.
                    Case "frm_Usuario_Final"
                        frm_Usuario_Email.txtFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Usuario_Email.lblFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Usuario_Email.txtFilial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_PreVenda_Configuracoes"
                        frm_PreVenda_Configuracoes.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_PreVenda_Configuracoes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_PreVenda_Configuracoes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Materiais_ICMS_Empresa_Filial"
                        frm_Materiais_ICMS_Empresa_Filial.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Materiais_ICMS_Empresa_Filial.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_ICMS_Empresa_Filial.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    ' Multi-selection caller without control-name fields. The
                    ' frm_Historico_Clientes and frm_Historico_Fornecedor cases below share this
                    ' shape, while frm_Historico_Materiais earlier is single-row only.
                    Case "frm_Financeiro_Baixa_Titulos"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Financeiro_Baixa_Titulos.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Financeiro_Baixa_Titulos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Historico_Clientes"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Historico_Clientes.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Historico_Clientes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Historico_Clientes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Historico_Fornecedor"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Historico_Fornecedor.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Historico_Fornecedor.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Historico_Fornecedor.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    ' Sets the control-name fields to "txt_Filial" and "lbl_Filial" before
                    ' branching, like the frm_Painel_Gerencial case.
                    Case "frm_Ordem_Producao_Impressao_Coletiva"
                        Me.txt_Relatorio = "txt_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        If dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Ordem_Producao_Impressao_Coletiva.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Ordem_Producao_Impressao_Coletiva.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Producao_Impressao_Coletiva.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    ' Report callers add a second step. With two or more rows, Multi_Selecao runs
                    ' first and Multi_Selecao_Relatorios second. With one row, the single-row
                    ' writes happen, then Selecionar_Relatorios, and only then the TAB. The
                    ' control-name fields are set to "ed_Filial", the box these forms use. Because
                    ' the key starts with frm_Rel, deactivated branches are accepted here.
                    Case "frm_Rel_Compras"
                        Me.txt_Relatorio = "ed_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                            ' Called without arguments, after Multi_Selecao and only in the
                            ' multi-row branch. The single-row branch calls Selecionar_Relatorios
                            ' instead.
                            Multi_Selecao_Relatorios()
                        Else
                            frm_Rel_Compras.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Rel_Compras.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Compras.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            ' Selecionar_Relatorios runs after the code box, the label and the
                            ' Provider_Erro call are done, and before the TAB is queued. Anything
                            ' it reads from the report form therefore already shows the new
                            ' branch.
                            Call Selecionar_Relatorios()
                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Rel_NFe"
                        Me.txt_Relatorio = "ed_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                            Multi_Selecao_Relatorios()
                        Else
                            frm_Rel_NFe.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Rel_NFe.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_NFe.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            Call Selecionar_Relatorios()
                            SendKeys.Send("{TAB}")
                        End If

                    ' This caller uses the report pattern, yet its key begins with "frm_Mat"
                    ' rather than "frm_Rel". Unlike the frm_Rel_* cases, it still goes through the
                    ' deactivation check before reaching here.
                    Case "frm_Materiais_Conferencia_Estoque"
                        Me.txt_Relatorio = "ed_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                            Multi_Selecao_Relatorios()
                        Else
                            frm_Materiais_Conferencia_Estoque.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Materiais_Conferencia_Estoque.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Conferencia_Estoque.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            Call Selecionar_Relatorios()
                            SendKeys.Send("{TAB}")
                        End If

                    ' The key frm_Importacao_Financeira_Filial fills frm_Importacao_Financeira.
                    ' This case is single-row only.
                    Case "frm_Importacao_Financeira_Filial"
                        frm_Importacao_Financeira.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Importacao_Financeira.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Importacao_Financeira.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                    Case "frm_Rel_Materiais"
                        Me.txt_Relatorio = "ed_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                            Multi_Selecao_Relatorios()
                        Else
                            frm_Rel_Materiais.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Rel_Materiais.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            ' This is the only report case that also copies the chosen code into
                            ' Variaveis.codigos_Pesquisados, and it does so only on the single-row
                            ' path. The multi-row path does not touch that variable in this
                            ' method.
                            Variaveis.codigos_Pesquisados = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            Call Selecionar_Relatorios()
                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Rel_Faturamento"
                        Me.txt_Relatorio = "ed_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                            Multi_Selecao_Relatorios()
                        Else
                            frm_Rel_Faturamento.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Rel_Faturamento.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            Call Selecionar_Relatorios()
                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Rel_Financeiro"
                        Me.txt_Relatorio = "ed_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                            Multi_Selecao_Relatorios()
                        Else
                            frm_Rel_Financeiro.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Rel_Financeiro.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            Call Selecionar_Relatorios()
                            SendKeys.Send("{TAB}")
                        End If

                    ' Same report pattern as frm_Rel_Compras, with the ed_Filial and lbl_Filial
                    ' names.
                    Case "frm_Rel_Fiscal"
                        Me.txt_Relatorio = "ed_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                            Multi_Selecao_Relatorios()
                        Else
                            frm_Rel_Fiscal.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Rel_Fiscal.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Fiscal.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            Call Selecionar_Relatorios()
                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Rel_Contabil"
                        Me.txt_Relatorio = "ed_Filial"
                        Me.lbl_Relatorio = "lbl_Filial"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                            Multi_Selecao_Relatorios()
                        Else
                            frm_Rel_Contabil.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Rel_Contabil.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            Call Selecionar_Relatorios()
                            SendKeys.Send("{TAB}")
                        End If

                    ' Multi-selection without control-name fields. The key starts with "frm_Avi",
                    ' so the deactivation check applies.
                    Case "frm_Aviso_Estoque_Minimo"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Aviso_Estoque_Minimo.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Aviso_Estoque_Minimo.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Aviso_Estoque_Minimo.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    ' This key has no frm_ prefix. Its first seven characters are "Declara", so
                    ' the deactivation check applies. The controls are txtFilial and lblFilial.
                    Case "DeclaracaoImportacaoView"
                        DeclaracaoImportacaoView.txtFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        DeclaracaoImportacaoView.lblFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, DeclaracaoImportacaoView.txtFilial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")
                    ' frm_Carteira and the frm_Forma_Pagamento case after it accept several rows
                    ' and use the txtFilial and lblFilial names. They do not set the control-name
                    ' fields.
                    Case "frm_Carteira"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Carteira.txtFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Carteira.lblFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Carteira.txtFilial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    Case "frm_Forma_Pagamento"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frm_Forma_Pagamento.txtFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frm_Forma_Pagamento.lblFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Forma_Pagamento.txtFilial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")

                        End If
                    ' The cases from here on have no blank lines between them. VB Select Case
                    ' never falls through, so each Case still runs alone and ends at the next Case
                    ' line.
                    Case "frmAcertoFinanceiro"
                        frmAcertoFinanceiro.txtFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frmAcertoFinanceiro.lblFilial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiro.txtFilial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")
                    ' Multi-selection caller with txt_Filial and lbl_Filial. The two
                    ' frmAcertoFinanceiro cases after it are single-row only.
                    Case "frmAcertoFinanceiroPesquisaTitulosCheques"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frmAcertoFinanceiroPesquisaTitulosCheques.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frmAcertoFinanceiroPesquisaTitulosCheques.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroPesquisaTitulosCheques.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If
                    Case "frmAcertoFinanceiroChequesRecebidos"
                        frmAcertoFinanceiroChequesRecebidos.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frmAcertoFinanceiroChequesRecebidos.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroChequesRecebidos.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")
                    Case "frmAcertoFinanceiroTitulosTerceiros"
                        frmAcertoFinanceiroTitulosTerceiros.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frmAcertoFinanceiroTitulosTerceiros.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroTitulosTerceiros.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")
                    ' Like frm_Filial and frm_Materiais_NBS_Estado, this caller only receives the
                    ' code in Variaveis.Codigo_Pesquisado, with no control writes and no TAB. Its
                    ' key starts with "frmRela", not "frm_Rel", so the deactivation check is not
                    ' skipped.
                    Case "frmRelatorioMater"
                        Variaveis.Codigo_Pesquisado = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                    Case "frm_Materiais_CME_Empresa"
                        frm_Materiais_CME_Empresa.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_Materiais_CME_Empresa.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_CME_Empresa.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")
                    ' The key frm_ControleEntrega is distinct from frm_Controle_Entrega handled
                    ' earlier. That one fills frm_Controle_Entrega and is single-row, while this
                    ' one fills frmControleEntrega and allows multi-selection. Both write
                    ' ed_Filial.
                    Case "frm_ControleEntrega"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frmControleEntrega.ed_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frmControleEntrega.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmControleEntrega.ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If
                    ' The underscored key fills the class without underscores,
                    ' frmControleEntregaMontagemCarga. Multi-selection is allowed without
                    ' control-name fields.
                    Case "frm_ControleEntregaMontagemCarga"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frmControleEntregaMontagemCarga.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frmControleEntregaMontagemCarga.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmControleEntregaMontagemCarga.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")

                        End If
                    ' The key ends in Conferencia, while the filled form is
                    ' frmControleEntregaConferenciaCarga.
                    Case "frm_ControleEntregaConferencia"
                        If Me.dgv_Pesquisa.SelectedRows.Count > 1 Then
                            Multi_Selecao()
                        Else
                            frmControleEntregaConferenciaCarga.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                            frmControleEntregaConferenciaCarga.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frmControleEntregaConferenciaCarga.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                            SendKeys.Send("{TAB}")
                        End If

                    ' Code-only caller: just Variaveis.Codigo_Pesquisado is set, with no control
                    ' writes and no TAB.
                    Case "frm_Materiais_NBS_Estado"
                        Variaveis.Codigo_Pesquisado = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value

                    ' Single-row pattern with txt_Filial and lbl_Filial.
                    Case "frm_DCe_Configuracoes"
                        frm_DCe_Configuracoes.txt_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value
                        frm_DCe_Configuracoes.lbl_Filial.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, frm_DCe_Configuracoes.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")

                End Select

                ' Reached after any Case, after no Case matching, and after a multi-row branch. It
                ' is skipped when the deactivation check exits early or when a branch throws, so
                ' in those two situations the lookup stays on screen.
                Me.Close()
            End If

        Catch ex As Exception
            ' The error is passed on as the exception message plus a line naming the current
            ' method, which GetCurrentMethod reports as Selecionar, along with this form's Name.
            ' Nothing is rethrown, so whoever called Selecionar never sees the failure directly.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region


End Class
