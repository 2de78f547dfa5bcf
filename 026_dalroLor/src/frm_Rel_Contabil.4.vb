' Shows, hides, enables and clears the report form's filter controls so that only the filters that
' fit the chosen report can be used, and for the "Custos" report also the chosen layout. One
' private method reads cmb_Relatorio.Text, and inside the "Custos" branch also cmb_Layout.Text. It
' calls Procedures.Habilita_Campo on the form and then sets each filter group by hand, with one
' Select Case branch per report. Each filter group is toggled through a panel's Visible flag
' together with the Enabled flag of its label, button and input, and some branches also blank
' inputs and description labels. The flag X_Custos_Parcelas is read in every "Custos" layout to
' decide whether the DtCompetencia_Baixa group is offered. Errors are passed to Trata_Erros and
' swallowed, so a failure leaves the form in whatever partly configured state it had reached.
Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frm_Rel_Contabil
    Inherits Form

#Region "Procedimentos Privados"
    ''' <summary>
    ''' Configures the filter area for the current report and layout. The result reflects the two
    ''' combo texts only at the moment of the call, so a later change to either shows up only when
    ''' this method runs again. A control that a branch does not mention keeps whatever state it had
    ''' before, whether that came from Habilita_Campo or from an earlier call. This makes the
    ''' branches uneven: for example, the "Custos" Case Else layout never touches Panel1 or the
    ''' Entidade group.
    ''' </summary>
    Private Sub Configura_Filtros()

        ' Any exception from here on is caught below. Assignments made before the failing line
        ' stay in effect, because nothing undoes them.
        Try

            ' This runs before every per-report assignment. For each control a branch below sets,
            ' the branch's value replaces whatever this call left. Controls the branch skips keep
            ' what this call, or earlier state, left them with.
            Procedures.Habilita_Campo(1, Me)

            ' Matching is an exact string comparison against the combo text. Under Option Compare
            ' Binary, the Visual Basic default, it is case- and accent-sensitive, so "Razao" would
            ' not select the "Razão" branch. There is no Case Else, so an empty or unknown text
            ' leaves only the effect of Habilita_Campo.
            Select Case cmb_Relatorio.Text

                ' In the "Custos" report, pnl_DespesaDRE is shown here, but both budget layouts
                ' below hide it again. It therefore ends up visible only in the Case Else layout.
                Case "Custos"
                    pnl_DespesaDRE.Visible = True
                    ' pnlTipoDataDre is shown only by the "DRE" branch; every other report hides
                    ' it.
                    pnlTipoDataDre.Visible = False

                    ' The "Custos" report has three layouts. The first two set the same filters
                    ' and differ only in the relabelling the accumulated one does. Any other
                    ' layout text, including an empty one, falls into Case Else, which has the
                    ' widest set of filters.
                    Select Case cmb_Layout.Text
                        ' Worked case: with X_Custos_Parcelas True, this layout ends with the
                        ' Filial, Centro_Custo, Conta_Gerencial, DtCompetencia and
                        ' DtCompetencia_Baixa groups visible. Every other group set here ends
                        ' hidden, including pnl_DespesaDRE, which was shown a few lines earlier.
                        Case "Orçado Realizado"

                            ' pnl_Obra is hidden here. txt_Obra keeps its text in this layout,
                            ' whereas the four non-"Custos" reports blank both txt_Obra and
                            ' lbl_Obra.
                            pnl_Obra.Visible = False
                            ' Every branch only disables the SerieNF button and input and never
                            ' hides them. Only the "Custos" Case Else layout enables them.
                            btn_SerieNF.Enabled = False
                            txt_SerieNF.Enabled = False


                            ' btn_Obra and txt_Obra are hidden directly as well as through
                            ' pnl_Obra. The Case Else layout sets all three visible again.
                            btn_Obra.Visible = False
                            txt_Obra.Visible = False

                            'alt 01.2016
                            pnl_Origem.Visible = False
                            ' ckd_Origem is disabled, but its checked items are left as they were.
                            ' By contrast, the Case Else layout checks them all and the other
                            ' reports uncheck them all.
                            ckd_Origem.Enabled = False

                            ' Both Exibir_Somente_* groups are offered only in the "Custos" Case
                            ' Else layout; every other branch hides and disables them.
                            pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Visible = False
                            lab_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = False
                            cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = False

                            pnl_Exibir_Somente_Centros_Custo_Analiticas.Visible = False
                            lab_Exibir_Somente_Centros_Custo_Analiticas.Enabled = False
                            cmb_Exibir_Somente_Centros_Custo_Analiticas.Enabled = False

                            'fim - alt 01.2016

                            'Ocultar CG Sem Movimento
                            pnl_Gerar_Movimento_Conta_Sintetica.Visible = False
                            ' The Gerar_Movimento_Conta_Sintetica group is shown only by the
                            ' "Balancete" branch; every other branch hides it, including both
                            ' budget layouts.
                            lab_Gerar_Movimento_Conta_Sintetica.Enabled = False
                            cmb_Gerar_Movimento_Conta_Sintetica.Enabled = False
                            'fim - Ocultar CG Sem Movimento

                            'alt 10.2016
                            pnl_Veiculo.Visible = False
                            ' The Veiculo group is hidden, but txt_Veiculo keeps its text in the
                            ' budget layouts. The non-"Custos" reports also blank it.
                            btn_Veiculo.Enabled = False
                            lab_Veiculo.Enabled = False
                            txt_Veiculo.Enabled = False
                            'fim - alt 10.2016

                            'alt 11.2016
                            pnl_Metodo_Totalizacao.Visible = False
                            ' Metodo_Totalizacao is offered only in the "Custos" Case Else layout.
                            lab_Metodo_Totalizacao.Enabled = False
                            cmb_Metodo_Totalizacao.Enabled = False

                            ' The DtCompetencia group is shown in all three "Custos" layouts and
                            ' hidden in every other report.
                            pnl_DtCompetencia.Visible = True
                            lab_DtCompetencia.Enabled = True
                            txt_DtCompetencia.Enabled = True

                            ' X_Custos_Parcelas decides the DtCompetencia_Baixa group the same way
                            ' in each "Custos" layout: True shows and enables it, and False hides
                            ' and disables it. Outside the "Custos" report the group is hidden
                            ' whatever the flag holds.
                            If X_Custos_Parcelas Then
                                pnl_DtCompetencia_Baixa.Visible = True
                                lab_DtCompetencia_Baixa.Enabled = True
                                txt_DtCompetencia_Baixa.Enabled = True
                            Else
                                pnl_DtCompetencia_Baixa.Visible = False
                                lab_DtCompetencia_Baixa.Enabled = False
                                txt_DtCompetencia_Baixa.Enabled = False
                            End If

                            'fim - alt 11.2016

                            'alt 01.2017 - Ocultar CG Sem Movimento
                            pnl_Exibir_Filtro_Utilizado.Visible = False
                            ' Exibir_Filtro_Utilizado is hidden in both budget layouts and in
                            ' "DRE". It is shown in the "Custos" Case Else layout and in
                            ' "Balancete", "Razão" and "Lançamentos Contábeis".
                            lab_Exibir_Filtro_Utilizado.Enabled = False
                            cmb_Exibir_Filtro_Utilizado.Enabled = False

                            ' Both Ocultar_* groups appear only in the "Custos" Case Else layout;
                            ' every other branch hides and disables them.
                            pnl_Ocultar_Sem_Movimento.Visible = False
                            lab_Ocultar_Sem_Movimento.Enabled = False
                            cmb_Ocultar_Sem_Movimento.Enabled = False

                            pnl_Ocultar_CG_Sem_Movimento.Visible = False
                            lab_Ocultar_CG_Sem_Movimento.Enabled = False
                            cmb_Ocultar_CG_Sem_Movimento.Enabled = False

                            ' Every branch of every listed report shows and enables the Filial
                            ' group, so it is the one filter always available once a known report
                            ' is chosen.
                            pnl_Filial.Visible = True
                            btn_Filial.Enabled = True
                            lab_Filial.Enabled = True
                            ed_Filial.Enabled = True

                            ' Centro_Custo is offered in all three "Custos" layouts. The other
                            ' reports hide it and blank txt_Centro_Custo.
                            pnl_Centro_Custo.Visible = True
                            btn_Centro_Custo.Enabled = True
                            lab_Centro_Custo.Enabled = True
                            txt_Centro_Custo.Enabled = True

                            ' Conta_Contabil is hidden for "Custos", and txt_Conta_Contabil is
                            ' blanked. This way no value typed under "Balancete" or "Razão" stays
                            ' in a field the user can no longer see.
                            pnl_Conta_Contabil.Visible = False
                            btn_Conta_Contabil.Enabled = False
                            lab_Conta_Contabil.Enabled = False
                            txt_Conta_Contabil.Enabled = False

                            txt_Conta_Contabil.Text = ""

                            ' Conta_Gerencial is the account filter for "Custos". "Balancete",
                            ' "Razão", "DRE" and "Lançamentos Contábeis" all hide it and blank
                            ' txt_Conta_Gerencial.
                            pnl_Conta_Gerencial.Visible = True
                            btn_Conta_Gerencial.Enabled = True
                            lab_Conta_Gerencial.Enabled = True
                            txt_Conta_Gerencial.Enabled = True

                            ' Every branch in this method hides Conta_Corrente, Carteira and
                            ' FrPagto. The "Custos" and "Balancete" branches blank only their lbl_
                            ' description labels. "Razão", "DRE" and "Lançamentos Contábeis" also
                            ' blank the txt_ inputs.
                            pnl_Conta_Corrente.Visible = False
                            btn_Conta_Corrente.Enabled = False
                            lab_Conta_Corrente.Enabled = False
                            txt_Conta_Corrente.Enabled = False

                            lbl_Conta_Corrente.Text = ""

                            pnl_Carteira.Visible = False
                            btn_Carteira.Enabled = False
                            lab_Carteira.Enabled = False
                            txt_Carteira.Enabled = False

                            lbl_Carteira.Text = ""

                            pnl_FrPagto.Visible = False
                            btn_FrPagto.Enabled = False
                            lab_FrPagto.Enabled = False
                            txt_FrPagto.Enabled = False

                            lbl_FrPagto.Text = ""

                            ' The Conta_Credito, Conta_Debito and Historico panels are shown only
                            ' for "Lançamentos Contábeis".
                            pnl_Conta_Credito.Visible = False
                            pnl_Conta_Debito.Visible = False
                            pnl_Historico.Visible = False
                            ' This replaces the True set at the top of the "Custos" branch, so the
                            ' budget layouts end with pnl_DespesaDRE hidden.
                            pnl_DespesaDRE.Visible = False

                            ' Panel1 is changed only by the two budget layouts. No other branch
                            ' touches it, so after switching away its state depends on what came
                            ' before.
                            Panel1.Visible = False

                            ' The Entidade group is hidden and blanked in both budget layouts. The
                            ' "Custos" Case Else layout does not touch it at all.
                            pnl_Entidade.Visible = False
                            btn_Entidade.Enabled = False
                            lab_Entidade.Enabled = False
                            txt_Entidade.Enabled = False

                            txt_Entidade.Text = ""

                        ' The accumulated budget layout offers the same filter set as the plain
                        ' one, but it first renames and moves the three date labels.
                        Case "Orçado Realizado - Acumulado"

                            ' Location is in pixels, relative to the label's parent container.
                            ' Nothing in this method restores the original texts or positions.
                            ' Once this layout has been chosen, later calls for other layouts or
                            ' reports leave these three labels as set here.
                            lab_DtInicial.Text = "Competência Incial"
                            lab_DtInicial.Location = New System.Drawing.Point(163, 7)

                            lab_DtFinal.Text = "Competência Final"
                            lab_DtFinal.Location = New System.Drawing.Point(166, 31)

                            lab_DtCompetencia.Text = "Data Competência Análise"
                            lab_DtCompetencia.Location = New System.Drawing.Point(128, 7)


                            ' From here the branch repeats the plain budget layout line for line,
                            ' so a change to one of the two usually belongs in the other as well.
                            pnl_Obra.Visible = False
                            btn_SerieNF.Enabled = False
                            txt_SerieNF.Enabled = False


                            btn_Obra.Visible = False
                            txt_Obra.Visible = False

                            'alt 01.2016
                            pnl_Origem.Visible = False
                            ckd_Origem.Enabled = False

                            pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Visible = False
                            lab_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = False
                            cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = False

                            pnl_Exibir_Somente_Centros_Custo_Analiticas.Visible = False
                            lab_Exibir_Somente_Centros_Custo_Analiticas.Enabled = False
                            cmb_Exibir_Somente_Centros_Custo_Analiticas.Enabled = False

                            'fim - alt 01.2016

                            'Ocultar CG Sem Movimento
                            pnl_Gerar_Movimento_Conta_Sintetica.Visible = False
                            lab_Gerar_Movimento_Conta_Sintetica.Enabled = False
                            cmb_Gerar_Movimento_Conta_Sintetica.Enabled = False
                            'fim - Ocultar CG Sem Movimento


                            'alt 10.2016
                            pnl_Veiculo.Visible = False
                            btn_Veiculo.Enabled = False
                            lab_Veiculo.Enabled = False
                            txt_Veiculo.Enabled = False
                            'fim - alt 10.2016

                            'alt 11.2016
                            pnl_Metodo_Totalizacao.Visible = False
                            lab_Metodo_Totalizacao.Enabled = False
                            cmb_Metodo_Totalizacao.Enabled = False

                            pnl_DtCompetencia.Visible = True
                            lab_DtCompetencia.Enabled = True
                            txt_DtCompetencia.Enabled = True

                            ' This follows the same X_Custos_Parcelas rule as the plain budget
                            ' layout.
                            If X_Custos_Parcelas Then
                                pnl_DtCompetencia_Baixa.Visible = True
                                lab_DtCompetencia_Baixa.Enabled = True
                                txt_DtCompetencia_Baixa.Enabled = True
                            Else
                                pnl_DtCompetencia_Baixa.Visible = False
                                lab_DtCompetencia_Baixa.Enabled = False
                                txt_DtCompetencia_Baixa.Enabled = False
                            End If

                            'fim - alt 11.2016

                            'alt 01.2017 - Ocultar CG Sem Movimento
                            pnl_Exibir_Filtro_Utilizado.Visible = False
                            lab_Exibir_Filtro_Utilizado.Enabled = False
                            cmb_Exibir_Filtro_Utilizado.Enabled = False

                            pnl_Ocultar_Sem_Movimento.Visible = False
                            lab_Ocultar_Sem_Movimento.Enabled = False
                            cmb_Ocultar_Sem_Movimento.Enabled = False


                            pnl_Ocultar_CG_Sem_Movimento.Visible = False
                            lab_Ocultar_CG_Sem_Movimento.Enabled = False
                            cmb_Ocultar_CG_Sem_Movimento.Enabled = False


                            pnl_Filial.Visible = True
                            btn_Filial.Enabled = True
                            lab_Filial.Enabled = True
                            ed_Filial.Enabled = True

                            pnl_Centro_Custo.Visible = True
                            btn_Centro_Custo.Enabled = True
                            lab_Centro_Custo.Enabled = True
                            txt_Centro_Custo.Enabled = True

                            pnl_Conta_Contabil.Visible = False
                            btn_Conta_Contabil.Enabled = False
                            lab_Conta_Contabil.Enabled = False
                            txt_Conta_Contabil.Enabled = False

                            txt_Conta_Contabil.Text = ""

                            pnl_Conta_Gerencial.Visible = True
                            btn_Conta_Gerencial.Enabled = True
                            lab_Conta_Gerencial.Enabled = True
                            txt_Conta_Gerencial.Enabled = True

                            pnl_Conta_Corrente.Visible = False
                            btn_Conta_Corrente.Enabled = False
                            lab_Conta_Corrente.Enabled = False
                            txt_Conta_Corrente.Enabled = False

                            lbl_Conta_Corrente.Text = ""

                            pnl_Carteira.Visible = False
                            btn_Carteira.Enabled = False
                            lab_Carteira.Enabled = False
                            txt_Carteira.Enabled = False

                            lbl_Carteira.Text = ""

                            pnl_FrPagto.Visible = False
                            btn_FrPagto.Enabled = False
                            lab_FrPagto.Enabled = False
                            txt_FrPagto.Enabled = False

                            lbl_FrPagto.Text = ""

                            pnl_Conta_Credito.Visible = False
                            pnl_Conta_Debito.Visible = False
                            pnl_Historico.Visible = False
                            pnl_DespesaDRE.Visible = False

                            Panel1.Visible = False

                            pnl_Entidade.Visible = False
                            btn_Entidade.Enabled = False
                            lab_Entidade.Enabled = False
                            txt_Entidade.Enabled = False

                            txt_Entidade.Text = ""
                        ' Any other "Custos" layout gets the broadest filter set. It offers the
                        ' Obra, SerieNF, Origem, Exibir_Somente_*, Veiculo, Metodo_Totalizacao,
                        ' DtCompetencia, Exibir_Filtro_Utilizado, Ocultar_*, Filial, Centro_Custo
                        ' and Conta_Gerencial groups.
                        Case Else

                            ' This is the only place in the method where the SerieNF pair is
                            ' enabled.
                            btn_SerieNF.Enabled = True
                            txt_SerieNF.Enabled = True


                            btn_Obra.Visible = True
                            pnl_Obra.Visible = True
                            txt_Obra.Visible = True

                            'alt 01.2016
                            pnl_Origem.Visible = True
                            ckd_Origem.Enabled = True
                            ' Re-checks every Origem item each time this layout is configured,
                            ' discarding any unchecking the user did before. With an empty list
                            ' the loop's end bound is -1, so the body never runs.
                            For i = 0 To ckd_Origem.Items.Count - 1
                                ckd_Origem.SetItemChecked(i, True)
                            Next

                            pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Visible = True
                            lab_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = True
                            cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = True

                            pnl_Exibir_Somente_Centros_Custo_Analiticas.Visible = True
                            lab_Exibir_Somente_Centros_Custo_Analiticas.Enabled = True
                            cmb_Exibir_Somente_Centros_Custo_Analiticas.Enabled = True

                            'fim - alt 01.2016

                            'Ocultar CG Sem Movimento
                            pnl_Gerar_Movimento_Conta_Sintetica.Visible = False
                            ' Gerar_Movimento_Conta_Sintetica stays hidden even in this widest
                            ' layout.
                            lab_Gerar_Movimento_Conta_Sintetica.Enabled = False
                            cmb_Gerar_Movimento_Conta_Sintetica.Enabled = False
                            'fim = Ocultar CG Sem Movimento

                            'alt 10.2016
                            pnl_Veiculo.Visible = True
                            btn_Veiculo.Enabled = True
                            lab_Veiculo.Enabled = True
                            txt_Veiculo.Enabled = True
                            'fim - alt 10.2016

                            'alt 11.2016
                            pnl_Metodo_Totalizacao.Visible = True
                            lab_Metodo_Totalizacao.Enabled = True
                            cmb_Metodo_Totalizacao.Enabled = True

                            ' The DtCompetencia label keeps the text and position the accumulated
                            ' layout gave it if that layout ran earlier, because nothing here
                            ' resets them.
                            pnl_DtCompetencia.Visible = True
                            lab_DtCompetencia.Enabled = True
                            txt_DtCompetencia.Enabled = True

                            If X_Custos_Parcelas Then
                                pnl_DtCompetencia_Baixa.Visible = True
                                lab_DtCompetencia_Baixa.Enabled = True
                                txt_DtCompetencia_Baixa.Enabled = True
                            Else
                                pnl_DtCompetencia_Baixa.Visible = False
                                lab_DtCompetencia_Baixa.Enabled = False
                                txt_DtCompetencia_Baixa.Enabled = False
                            End If

                            'fim - alt 11.2016

                            'alt 01.2017 - Ocultar CG Sem Movimento
                            pnl_Exibir_Filtro_Utilizado.Visible = True
                            lab_Exibir_Filtro_Utilizado.Enabled = True
                            cmb_Exibir_Filtro_Utilizado.Enabled = True

                            pnl_Ocultar_Sem_Movimento.Visible = True
                            lab_Ocultar_Sem_Movimento.Enabled = True
                            cmb_Ocultar_Sem_Movimento.Enabled = True

                            pnl_Ocultar_CG_Sem_Movimento.Visible = True 'Requisito 16186
                            lab_Ocultar_CG_Sem_Movimento.Enabled = True
                            cmb_Ocultar_CG_Sem_Movimento.Enabled = True

                            pnl_Filial.Visible = True
                            btn_Filial.Enabled = True
                            lab_Filial.Enabled = True
                            ed_Filial.Enabled = True

                            pnl_Centro_Custo.Visible = True
                            btn_Centro_Custo.Enabled = True
                            lab_Centro_Custo.Enabled = True
                            txt_Centro_Custo.Enabled = True

                            pnl_Conta_Contabil.Visible = False
                            btn_Conta_Contabil.Enabled = False
                            lab_Conta_Contabil.Enabled = False
                            txt_Conta_Contabil.Enabled = False

                            txt_Conta_Contabil.Text = ""

                            pnl_Conta_Gerencial.Visible = True
                            btn_Conta_Gerencial.Enabled = True
                            lab_Conta_Gerencial.Enabled = True
                            txt_Conta_Gerencial.Enabled = True

                            pnl_Conta_Corrente.Visible = False
                            btn_Conta_Corrente.Enabled = False
                            lab_Conta_Corrente.Enabled = False
                            txt_Conta_Corrente.Enabled = False

                            lbl_Conta_Corrente.Text = ""

                            pnl_Carteira.Visible = False
                            btn_Carteira.Enabled = False
                            lab_Carteira.Enabled = False
                            txt_Carteira.Enabled = False

                            lbl_Carteira.Text = ""

                            pnl_FrPagto.Visible = False
                            btn_FrPagto.Enabled = False
                            lab_FrPagto.Enabled = False
                            txt_FrPagto.Enabled = False

                            lbl_FrPagto.Text = ""

                            ' Unlike the budget layouts, this one does not hide pnl_DespesaDRE,
                            ' Panel1 or the Entidade group. pnl_DespesaDRE therefore keeps the
                            ' True set at the top of the branch, and the other two keep their
                            ' previous state.
                            pnl_Conta_Credito.Visible = False
                            pnl_Conta_Debito.Visible = False
                            pnl_Historico.Visible = False
                    End Select

                ' "Balancete" offers the Filial, Conta_Contabil, Gerar_Movimento_Conta_Sintetica
                ' and Exibir_Filtro_Utilizado groups. Everything else set here is hidden, and most
                ' hidden inputs are blanked.
                Case "Balancete"

                    btn_SerieNF.Enabled = False
                    txt_SerieNF.Enabled = False
                    pnl_DespesaDRE.Visible = False
                    pnlTipoDataDre.Visible = False

                    btn_Obra.Visible = False
                    pnl_Obra.Visible = False
                    txt_Obra.Visible = False

                    ' The Obra input and its label are blanked in each non-"Custos" report, so no
                    ' earlier choice survives while the group is hidden.
                    txt_Obra.Text = ""
                    lbl_Obra.Text = ""

                    'alt 01.2016
                    pnl_Origem.Visible = False
                    ckd_Origem.Enabled = False
                    ' All Origem items are unchecked, the reverse of the "Custos" Case Else
                    ' layout.
                    For i = 0 To ckd_Origem.Items.Count - 1
                        ckd_Origem.SetItemChecked(i, False)
                    Next

                    pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Visible = False
                    lab_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = False
                    cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = False

                    pnl_Exibir_Somente_Centros_Custo_Analiticas.Visible = False
                    lab_Exibir_Somente_Centros_Custo_Analiticas.Enabled = False
                    cmb_Exibir_Somente_Centros_Custo_Analiticas.Enabled = False

                    'fim - alt 01.2016

                    'Ocultar CG Sem Movimento
                    pnl_Gerar_Movimento_Conta_Sintetica.Visible = True
                    ' "Balancete" is the only report that offers this group.
                    lab_Gerar_Movimento_Conta_Sintetica.Enabled = True
                    cmb_Gerar_Movimento_Conta_Sintetica.Enabled = True
                    'fim - Ocultar CG Sem Movimento

                    'alt 10.2016
                    pnl_Veiculo.Visible = False
                    btn_Veiculo.Enabled = False
                    lab_Veiculo.Enabled = False
                    txt_Veiculo.Enabled = False
                    ' txt_Veiculo is blanked in every non-"Custos" report but left intact by the
                    ' two budget layouts.
                    txt_Veiculo.Text = ""
                    'fim - alt 10.2016

                    'alt 11.2016
                    pnl_Metodo_Totalizacao.Visible = False
                    lab_Metodo_Totalizacao.Enabled = False
                    cmb_Metodo_Totalizacao.Enabled = False

                    ' Neither DtCompetencia group is offered outside the "Custos" report, whatever
                    ' X_Custos_Parcelas holds.
                    pnl_DtCompetencia.Visible = False
                    lab_DtCompetencia.Enabled = False
                    txt_DtCompetencia.Enabled = False

                    pnl_DtCompetencia_Baixa.Visible = False
                    lab_DtCompetencia_Baixa.Enabled = False
                    txt_DtCompetencia_Baixa.Enabled = False

                    'fim - alt 11.2016

                    'alt 01.2017 - Ocultar CG Sem Movimento
                    pnl_Exibir_Filtro_Utilizado.Visible = True
                    lab_Exibir_Filtro_Utilizado.Enabled = True
                    cmb_Exibir_Filtro_Utilizado.Enabled = True

                    pnl_Ocultar_Sem_Movimento.Visible = False
                    lab_Ocultar_Sem_Movimento.Enabled = False
                    cmb_Ocultar_Sem_Movimento.Enabled = False

                    pnl_Ocultar_CG_Sem_Movimento.Visible = False ' Requisito 16186
                    lab_Ocultar_CG_Sem_Movimento.Enabled = False
                    cmb_Ocultar_CG_Sem_Movimento.Enabled = False

                    pnl_Filial.Visible = True
                    btn_Filial.Enabled = True
                    lab_Filial.Enabled = True
                    ed_Filial.Enabled = True

                    ' Conta_Contabil is offered only for "Balancete" and "Razão". Neither of them
                    ' blanks its text, so a value typed for one is still there after switching to
                    ' the other.
                    pnl_Conta_Contabil.Visible = True
                    btn_Conta_Contabil.Enabled = True
                    lab_Conta_Contabil.Enabled = True
                    txt_Conta_Contabil.Enabled = True

                    pnl_Entidade.Visible = False
                    btn_Entidade.Enabled = False
                    lab_Entidade.Enabled = False
                    txt_Entidade.Enabled = False

                    txt_Entidade.Text = ""

                    pnl_Centro_Custo.Visible = False
                    btn_Centro_Custo.Enabled = False
                    lab_Centro_Custo.Enabled = False
                    txt_Centro_Custo.Enabled = False

                    ' lbl_Centro_Custo and lbl_Conta_Gerencial are not blanked here, unlike in
                    ' "Razão", "DRE" and "Lançamentos Contábeis", which clear both the input and
                    ' its label.
                    txt_Centro_Custo.Text = ""

                    pnl_Conta_Gerencial.Visible = False
                    btn_Conta_Gerencial.Enabled = False
                    lab_Conta_Gerencial.Enabled = False
                    txt_Conta_Gerencial.Enabled = False

                    txt_Conta_Gerencial.Text = ""

                    pnl_Conta_Corrente.Visible = False
                    btn_Conta_Corrente.Enabled = False
                    lab_Conta_Corrente.Enabled = False
                    txt_Conta_Corrente.Enabled = False

                    lbl_Conta_Corrente.Text = ""

                    pnl_Carteira.Visible = False
                    btn_Carteira.Enabled = False
                    lab_Carteira.Enabled = False
                    txt_Carteira.Enabled = False

                    lbl_Carteira.Text = ""

                    pnl_FrPagto.Visible = False
                    btn_FrPagto.Enabled = False
                    lab_FrPagto.Enabled = False
                    txt_FrPagto.Enabled = False

                    lbl_FrPagto.Text = ""

                    pnl_Conta_Credito.Visible = False
                    pnl_Conta_Debito.Visible = False
                    pnl_Historico.Visible = False

                ' "Razão" offers the Filial, Conta_Contabil, Entidade and Exibir_Filtro_Utilizado
                ' groups. The rest is hidden, and for most hidden groups both the txt_ input and
                ' the lbl_ label are cleared.
                Case "Razão"

                    btn_SerieNF.Enabled = False
                    txt_SerieNF.Enabled = False
                    pnl_DespesaDRE.Visible = False
                    pnlTipoDataDre.Visible = False


                    btn_Obra.Visible = False
                    pnl_Obra.Visible = False
                    txt_Obra.Visible = False

                    txt_Obra.Text = ""
                    lbl_Obra.Text = ""

                    'alt 01.2016
                    pnl_Origem.Visible = False
                    ckd_Origem.Enabled = False
                    For i = 0 To ckd_Origem.Items.Count - 1
                        ckd_Origem.SetItemChecked(i, False)
                    Next

                    pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Visible = False
                    lab_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = False
                    cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = False

                    pnl_Exibir_Somente_Centros_Custo_Analiticas.Visible = False
                    lab_Exibir_Somente_Centros_Custo_Analiticas.Enabled = False
                    cmb_Exibir_Somente_Centros_Custo_Analiticas.Enabled = False

                    'fim - alt 01.2016

                    'Ocultar CG Sem Movimento
                    pnl_Gerar_Movimento_Conta_Sintetica.Visible = False
                    lab_Gerar_Movimento_Conta_Sintetica.Enabled = False
                    cmb_Gerar_Movimento_Conta_Sintetica.Enabled = False
                    'fim - Ocultar CG Sem Movimento

                    'alt 10.2016
                    pnl_Veiculo.Visible = False
                    btn_Veiculo.Enabled = False
                    lab_Veiculo.Enabled = False
                    txt_Veiculo.Enabled = False
                    txt_Veiculo.Text = ""
                    'fim - alt 10.2016

                    'alt 11.2016
                    pnl_Metodo_Totalizacao.Visible = False
                    lab_Metodo_Totalizacao.Enabled = False
                    cmb_Metodo_Totalizacao.Enabled = False

                    pnl_DtCompetencia.Visible = False
                    lab_DtCompetencia.Enabled = False
                    txt_DtCompetencia.Enabled = False

                    pnl_DtCompetencia_Baixa.Visible = False
                    lab_DtCompetencia_Baixa.Enabled = False
                    txt_DtCompetencia_Baixa.Enabled = False

                    'fim - alt 11.2016

                    'alt 01.2017 - Ocultar CG Sem Movimento
                    pnl_Exibir_Filtro_Utilizado.Visible = True
                    lab_Exibir_Filtro_Utilizado.Enabled = True
                    cmb_Exibir_Filtro_Utilizado.Enabled = True

                    pnl_Ocultar_Sem_Movimento.Visible = False
                    lab_Ocultar_Sem_Movimento.Enabled = False
                    cmb_Ocultar_Sem_Movimento.Enabled = False

                    pnl_Ocultar_CG_Sem_Movimento.Visible = False ' Requisito 16186
                    lab_Ocultar_CG_Sem_Movimento.Enabled = False
                    cmb_Ocultar_CG_Sem_Movimento.Enabled = False

                    pnl_Filial.Visible = True
                    btn_Filial.Enabled = True
                    lab_Filial.Enabled = True
                    ed_Filial.Enabled = True

                    pnl_Conta_Contabil.Visible = True
                    btn_Conta_Contabil.Enabled = True
                    lab_Conta_Contabil.Enabled = True
                    txt_Conta_Contabil.Enabled = True

                    pnl_Conta_Corrente.Visible = False
                    btn_Conta_Corrente.Enabled = False
                    lab_Conta_Corrente.Enabled = False
                    txt_Conta_Corrente.Enabled = False

                    ' Here both the input and its description label are blanked, whereas "Custos"
                    ' and "Balancete" clear only the label.
                    txt_Conta_Corrente.Text = ""
                    lbl_Conta_Corrente.Text = ""

                    pnl_Carteira.Visible = False
                    btn_Carteira.Enabled = False
                    lab_Carteira.Enabled = False
                    txt_Carteira.Enabled = False

                    txt_Carteira.Text = ""
                    lbl_Carteira.Text = ""

                    pnl_FrPagto.Visible = False
                    btn_FrPagto.Enabled = False
                    lab_FrPagto.Enabled = False
                    txt_FrPagto.Enabled = False

                    txt_FrPagto.Text = ""
                    lbl_FrPagto.Text = ""

                    ' The Entidade group is offered for "Razão" and "Lançamentos Contábeis".
                    ' Neither branch blanks txt_Entidade, so its value carries between them.
                    pnl_Entidade.Visible = True
                    btn_Entidade.Enabled = True
                    lab_Entidade.Enabled = True
                    txt_Entidade.Enabled = True

                    pnl_Centro_Custo.Visible = False
                    btn_Centro_Custo.Enabled = False
                    lab_Centro_Custo.Enabled = False
                    txt_Centro_Custo.Enabled = False

                    txt_Centro_Custo.Text = ""
                    lbl_Centro_Custo.Text = ""

                    pnl_Conta_Gerencial.Visible = False
                    btn_Conta_Gerencial.Enabled = False
                    lab_Conta_Gerencial.Enabled = False
                    txt_Conta_Gerencial.Enabled = False

                    txt_Conta_Gerencial.Text = ""
                    lbl_Conta_Gerencial.Text = ""

                    pnl_Conta_Credito.Visible = False
                    pnl_Conta_Debito.Visible = False
                    pnl_Historico.Visible = False

                ' "DRE" has the narrowest set: apart from pnlTipoDataDre, only the Filial group is
                ' offered, and even Exibir_Filtro_Utilizado is hidden.
                Case "DRE"

                    btn_SerieNF.Enabled = False
                    txt_SerieNF.Enabled = False
                    pnl_DespesaDRE.Visible = False
                    ' This is the only branch that shows pnlTipoDataDre.
                    pnlTipoDataDre.Visible = True

                    btn_Obra.Visible = False
                    pnl_Obra.Visible = False
                    txt_Obra.Visible = False

                    txt_Obra.Text = ""
                    lbl_Obra.Text = ""

                    'alt 01.2016
                    pnl_Origem.Visible = False
                    ckd_Origem.Enabled = False
                    For i = 0 To ckd_Origem.Items.Count - 1
                        ckd_Origem.SetItemChecked(i, False)
                    Next

                    pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Visible = False
                    lab_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = False
                    cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = False

                    pnl_Exibir_Somente_Centros_Custo_Analiticas.Visible = False
                    lab_Exibir_Somente_Centros_Custo_Analiticas.Enabled = False
                    cmb_Exibir_Somente_Centros_Custo_Analiticas.Enabled = False

                    'fim - alt 01.2016

                    'Ocultar CG Sem Movimento
                    pnl_Gerar_Movimento_Conta_Sintetica.Visible = False
                    lab_Gerar_Movimento_Conta_Sintetica.Enabled = False
                    cmb_Gerar_Movimento_Conta_Sintetica.Enabled = False
                    'fim - Ocultar CG Sem Movimento

                    'alt 10.2016
                    pnl_Veiculo.Visible = False
                    btn_Veiculo.Enabled = False
                    lab_Veiculo.Enabled = False
                    txt_Veiculo.Enabled = False
                    txt_Veiculo.Text = ""
                    'fim - alt 10.2016

                    'alt 11.2016
                    pnl_Metodo_Totalizacao.Visible = False
                    lab_Metodo_Totalizacao.Enabled = False
                    cmb_Metodo_Totalizacao.Enabled = False

                    pnl_DtCompetencia.Visible = False
                    lab_DtCompetencia.Enabled = False
                    txt_DtCompetencia.Enabled = False

                    pnl_DtCompetencia_Baixa.Visible = False
                    lab_DtCompetencia_Baixa.Enabled = False
                    txt_DtCompetencia_Baixa.Enabled = False

                    'fim - alt 11.2016

                    'alt 01.2017 - Ocultar CG Sem Movimento
                    pnl_Exibir_Filtro_Utilizado.Visible = False
                    lab_Exibir_Filtro_Utilizado.Enabled = False
                    cmb_Exibir_Filtro_Utilizado.Enabled = False

                    pnl_Ocultar_Sem_Movimento.Visible = False
                    lab_Ocultar_Sem_Movimento.Enabled = False
                    cmb_Ocultar_Sem_Movimento.Enabled = False

                    pnl_Ocultar_CG_Sem_Movimento.Visible = False
                    lab_Ocultar_CG_Sem_Movimento.Enabled = False
                    cmb_Ocultar_CG_Sem_Movimento.Enabled = False

                    pnl_Filial.Visible = True
                    btn_Filial.Enabled = True
                    lab_Filial.Enabled = True
                    ed_Filial.Enabled = True

                    ' Conta_Contabil and Entidade are hidden here without blanking their inputs.
                    ' Values entered for "Balancete", "Razão" or "Lançamentos Contábeis" stay in
                    ' place for when those reports are chosen again.
                    pnl_Conta_Contabil.Visible = False
                    btn_Conta_Contabil.Enabled = False
                    lab_Conta_Contabil.Enabled = False
                    txt_Conta_Contabil.Enabled = False

                    pnl_Conta_Corrente.Visible = False
                    btn_Conta_Corrente.Enabled = False
                    lab_Conta_Corrente.Enabled = False
                    txt_Conta_Corrente.Enabled = False

                    txt_Conta_Corrente.Text = ""
                    lbl_Conta_Corrente.Text = ""

                    pnl_Carteira.Visible = False
                    btn_Carteira.Enabled = False
                    lab_Carteira.Enabled = False
                    txt_Carteira.Enabled = False

                    txt_Carteira.Text = ""
                    lbl_Carteira.Text = ""

                    pnl_FrPagto.Visible = False
                    btn_FrPagto.Enabled = False
                    lab_FrPagto.Enabled = False
                    txt_FrPagto.Enabled = False

                    txt_FrPagto.Text = ""
                    lbl_FrPagto.Text = ""

                    pnl_Entidade.Visible = False
                    btn_Entidade.Enabled = False
                    lab_Entidade.Enabled = False
                    txt_Entidade.Enabled = False

                    pnl_Centro_Custo.Visible = False
                    btn_Centro_Custo.Enabled = False
                    lab_Centro_Custo.Enabled = False
                    txt_Centro_Custo.Enabled = False

                    txt_Centro_Custo.Text = ""
                    lbl_Centro_Custo.Text = ""

                    pnl_Conta_Gerencial.Visible = False
                    btn_Conta_Gerencial.Enabled = False
                    lab_Conta_Gerencial.Enabled = False
                    txt_Conta_Gerencial.Enabled = False

                    txt_Conta_Gerencial.Text = ""
                    lbl_Conta_Gerencial.Text = ""

                    pnl_Conta_Credito.Visible = False
                    pnl_Conta_Debito.Visible = False
                    pnl_Historico.Visible = False

                ' "Lançamentos Contábeis" is configured like "Razão", except that Conta_Contabil
                ' is hidden and the Conta_Credito, Conta_Debito and Historico panels are shown.
                Case "Lançamentos Contábeis"
                    btn_SerieNF.Enabled = False
                    txt_SerieNF.Enabled = False
                    pnl_DespesaDRE.Visible = False
                    pnlTipoDataDre.Visible = False


                    btn_Obra.Visible = False
                    pnl_Obra.Visible = False
                    txt_Obra.Visible = False

                    txt_Obra.Text = ""
                    lbl_Obra.Text = ""

                    'alt 01.2016
                    pnl_Origem.Visible = False
                    ckd_Origem.Enabled = False
                    For i = 0 To ckd_Origem.Items.Count - 1
                        ckd_Origem.SetItemChecked(i, False)
                    Next

                    pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Visible = False
                    lab_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = False
                    cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.Enabled = False

                    pnl_Exibir_Somente_Centros_Custo_Analiticas.Visible = False
                    lab_Exibir_Somente_Centros_Custo_Analiticas.Enabled = False
                    cmb_Exibir_Somente_Centros_Custo_Analiticas.Enabled = False

                    'fim - alt 01.2016

                    'Ocultar CG Sem Movimento
                    pnl_Gerar_Movimento_Conta_Sintetica.Visible = False
                    lab_Gerar_Movimento_Conta_Sintetica.Enabled = False
                    cmb_Gerar_Movimento_Conta_Sintetica.Enabled = False
                    'fim - Ocultar CG Sem Movimento

                    'alt 10.2016
                    pnl_Veiculo.Visible = False
                    btn_Veiculo.Enabled = False
                    lab_Veiculo.Enabled = False
                    txt_Veiculo.Enabled = False
                    txt_Veiculo.Text = ""
                    'fim - alt 10.2016

                    'alt 11.2016
                    pnl_Metodo_Totalizacao.Visible = False
                    lab_Metodo_Totalizacao.Enabled = False
                    cmb_Metodo_Totalizacao.Enabled = False

                    pnl_DtCompetencia.Visible = False
                    lab_DtCompetencia.Enabled = False
                    txt_DtCompetencia.Enabled = False

                    pnl_DtCompetencia_Baixa.Visible = False
                    lab_DtCompetencia_Baixa.Enabled = False
                    txt_DtCompetencia_Baixa.Enabled = False

                    'fim - alt 11.2016

                    'alt 01.2017 - Ocultar CG Sem Movimento
                    pnl_Exibir_Filtro_Utilizado.Visible = True
                    lab_Exibir_Filtro_Utilizado.Enabled = True
                    cmb_Exibir_Filtro_Utilizado.Enabled = True

                    pnl_Ocultar_Sem_Movimento.Visible = False
                    lab_Ocultar_Sem_Movimento.Enabled = False
                    cmb_Ocultar_Sem_Movimento.Enabled = False

                    pnl_Ocultar_CG_Sem_Movimento.Visible = False
                    lab_Ocultar_CG_Sem_Movimento.Enabled = False
                    cmb_Ocultar_CG_Sem_Movimento.Enabled = False

                    pnl_Filial.Visible = True
                    btn_Filial.Enabled = True
                    lab_Filial.Enabled = True
                    ed_Filial.Enabled = True

                    ' Conta_Contabil is hidden without blanking txt_Conta_Contabil, as in "DRE".
                    pnl_Conta_Contabil.Visible = False
                    btn_Conta_Contabil.Enabled = False
                    lab_Conta_Contabil.Enabled = False
                    txt_Conta_Contabil.Enabled = False

                    pnl_Conta_Corrente.Visible = False
                    btn_Conta_Corrente.Enabled = False
                    lab_Conta_Corrente.Enabled = False
                    txt_Conta_Corrente.Enabled = False

                    txt_Conta_Corrente.Text = ""
                    lbl_Conta_Corrente.Text = ""

                    pnl_Carteira.Visible = False
                    btn_Carteira.Enabled = False
                    lab_Carteira.Enabled = False
                    txt_Carteira.Enabled = False

                    txt_Carteira.Text = ""
                    lbl_Carteira.Text = ""

                    pnl_FrPagto.Visible = False
                    btn_FrPagto.Enabled = False
                    lab_FrPagto.Enabled = False
                    txt_FrPagto.Enabled = False

                    txt_FrPagto.Text = ""
                    lbl_FrPagto.Text = ""

                    ' Entidade stays available here as in "Razão", and its text is not cleared, so
                    ' a value chosen there carries over.
                    pnl_Entidade.Visible = True
                    btn_Entidade.Enabled = True
                    lab_Entidade.Enabled = True
                    txt_Entidade.Enabled = True

                    pnl_Centro_Custo.Visible = False
                    btn_Centro_Custo.Enabled = False
                    lab_Centro_Custo.Enabled = False
                    txt_Centro_Custo.Enabled = False

                    txt_Centro_Custo.Text = ""
                    lbl_Centro_Custo.Text = ""

                    pnl_Conta_Gerencial.Visible = False
                    btn_Conta_Gerencial.Enabled = False
                    lab_Conta_Gerencial.Enabled = False
                    txt_Conta_Gerencial.Enabled = False

                    txt_Conta_Gerencial.Text = ""
                    lbl_Conta_Gerencial.Text = ""

                    ' These three panels are toggled only through Visible; no branch in this
                    ' method changes an Enabled flag or text for them.
                    pnl_Conta_Credito.Visible = True
                    pnl_Conta_Debito.Visible = True
                    pnl_Historico.Visible = True

            End Select

        Catch ex As Exception

            ' Builds the message from the exception text, a line break and the current method's
            ' name taken through reflection, which here is "Configura_Filtros". It then passes the
            ' form's Name and Nothing as the remaining arguments. The exception is not rethrown,
            ' so the caller sees a normal return.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub


#End Region


End Class 'Fim Classe
