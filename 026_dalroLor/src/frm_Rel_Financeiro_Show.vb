' Starts a financial report from the filter controls on this form. Relatorio clears the shared
' formula, shows a status message and runs Formata_Campos. It then copies the dates, model index,
' interest, fine and delinquency values onto frm_Principal and records the print style and the
' form's name in shared variables. A two-level Select on the report and layout combo texts does
' three things: it sets frm_Chamou to a prefix of the form name plus a report suffix, sets
' Ds_Formula_Relatorio to a Crystal Reports selection formula on a temporary table, and passes a
' layout file and a title to Centra_Relatorio. frm_Chamou is cleared when the dispatch ends, and
' exceptions go to Trata_Erros.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each report branch assigns frm_Chamou and Ds_Formula_Relatorio before it calls
    ''' Centra_Relatorio. Any new branch should keep those assignments ahead of the call, so the
    ''' shared values hold the current request when it runs.
    ''' </summary>
    Private Sub Relatorio()
        ' One Try covers every step. A failure at any point, including inside Formata_Campos or
        ' Centra_Relatorio, skips the steps after it and goes straight to the Catch at the end.
        Try

            ' The formula is cleared first. A report or layout text that matches no Case below
            ' then leaves it empty, instead of keeping the filter from the previous run.
            Ds_Formula_Relatorio = ""

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' DoEvents lets the message loop repaint the status bar before the configuration work
            ' below holds the UI thread. Without it the message may not appear until Relatorio
            ' returns.
            Call Application.DoEvents()

            ' Formata_Campos runs before any text box is read. The values copied to frm_Principal
            ' below are therefore the ones left after it has processed the fields.
            Call Formata_Campos()

            ' Trim is used only for the test. A name that is empty or only spaces is stored as an
            ' empty string, and any other value is copied unchanged, surrounding spaces included.
            If Trim(Ds_Nome_Relatorio) <> "" Then
                frm_Principal.Ds_Nome_Relatorio = Ds_Nome_Relatorio
            Else
                frm_Principal.Ds_Nome_Relatorio = ""
            End If

            ' The dates, interest, fine and delinquency values are copied as raw text. This method
            ' does not parse or validate them, so a blank or malformed entry reaches frm_Principal
            ' exactly as typed.
            frm_Principal.Dt_Inicial_Relatorios = txt_DtInicial.Text
            frm_Principal.Dt_Final_Relatorios = txt_DtFinal.Text
            ' The stored value is the position, not the text. Reordering the items in cmb_Modelo
            ' changes what the number means, and with no selection the ComboBox gives -1.
            frm_Principal.X_Sintetico_Relatorios = cmb_Modelo.SelectedIndex
            frm_Principal.Pr_Juros_Relatorios = txt_Pr_Juros.Text
            frm_Principal.Pr_Multa_Relatorios = txt_Pr_Multa.Text
            frm_Principal.Nr_Grau_Inadimplencia_Relatorios = txt_NrGrau_Inadimplencia.Text
            ' The bulletin number is reset for every report. Only the Extrato Conta Corrente
            ' branch sets it again, so no other report sees a number left from an earlier run.
            frm_Principal.Nr_Boletim = ""

            ' nomeRelatorioEdoc and frm_Chamou_Relatorio both get the form's own name. frm_Chamou,
            ' set inside each branch, gets a report-specific name built from it.
            nomeRelatorioEdoc = Me.Name

            ' Only the exact text "Gráfico" gives style 1. Any other text, including an empty
            ' selection, gives style 2.
            If cmb_Modo_Impressao.Text = "Gráfico" Then
                Imp_Estilo = 1
            Else
                Imp_Estilo = 2
            End If

            frm_Chamou_Relatorio = Me.Name

            ' Dispatch uses the visible combo text, so each Case string must match an item of
            ' cmb_Relatorio character for character. A renamed or retyped item falls through to
            ' Case Else and no report is opened.
            Select Case cmb_Relatorio.Text

                Case "Livro Duplicatas a Receber"
                    ' Mid(Me.Name, 1, 18) keeps at most the first 18 characters of the form name,
                    ' and a shorter name is used whole. For a name such as frm_Rel_Financeiro,
                    ' exactly 18 characters, the result is frm_Rel_Financeiro_Duplicatas_AReceber.
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Duplicatas_AReceber"

                    ' The filter is a Crystal Reports selection formula with Codigo_Usuario
                    ' concatenated as the right-hand side, unquoted. With a user code of 7 the
                    ' text becomes
                    ' {SRE_TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_DUPLICATAS.CD_USUARIO} = 7, so
                    ' only that user's rows of the temporary table are selected.
                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_DUPLICATAS.CD_USUARIO} = " & Codigo_Usuario

                    ' Only the "Padrão" layout is handled here. Any other layout text leaves
                    ' frm_Chamou and the formula assigned but calls nothing.
                    Select Case cmb_Layout.Text
                        Case "Padrão"

                            ' Every call in this method passes the .lay file name, the form's
                            ' caption and a spaced title, followed by the same three values:
                            ' Nothing, an empty string and 0.
                            Call Centra_Relatorio("rel_Financeiro_Livro_Duplicatas_AReceber.lay", Me.Text, "L I V R O  R E G I S T R O  D U P L I C A T A S  A  R E C E B E R", Nothing, "", 0)

                    End Select
                Case "Livro Duplicatas a Receber - Adiantamentos"
                    ' This branch and the "a Pagar - Adiantamentos" branch filter the same
                    ' temporary table. They differ only in the caller suffix, the layout file and
                    ' the title.
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Duplicatas_AReceber_Adiantamentos"

                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_LIVRO_DUPLICATAS_ADIANTAMENTOS.CD_USUARIO} = " & Codigo_Usuario

                    ' No layout test is made here, so this book opens whatever cmb_Layout shows.
                    Call Centra_Relatorio("rel_Financeiro_Livro_Duplicatas_AReceber_Adiantamentos.lay", Me.Text, "L I V R O  R E G I S T R O  D U P L I C A T A S  A  R E C E B E R - A D I A N T A M E N T O S", Nothing, "", 0)

                Case "Razão Duplicatas a Receber"
                    ' Both layouts below share this caller suffix and this formula.
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Razao_Duplicatas_AReceber"

                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_CONTAS_ARECEBER_LIVRO_RAZAO_DUPLICATAS.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Padrão"
                            Call Centra_Relatorio("rel_Financeiro_Livro_Razao_Duplicatas_AReceber.lay", Me.Text, "R A Z Ã O  D U P L I C A T A S  A  R E C E B E R", Nothing, "", 0)
                        ' "Simplificado" reuses the "Padrão" title and changes only the .lay file.
                        Case "Simplificado"
                            Call Centra_Relatorio("rel_Financeiro_Livro_Razao_Duplicatas_AReceber_Simplificado.lay", Me.Text, "R A Z Ã O  D U P L I C A T A S  A  R E C E B E R", Nothing, "", 0)
                    End Select

                Case "Livro Duplicatas a Pagar"
                    ' The payable-side book mirrors the receivable one: one formula table and a
                    ' single "Padrão" layout.
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Duplicatas_APagar"

                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_DUPLICATAS.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Padrão"
                            Call Centra_Relatorio("rel_Financeiro_Livro_Duplicatas_APagar.lay", Me.Text, "L I V R O  R E G I S T R O  D U P L I C A T A S  A  P A G A R", Nothing, "", 0)
                    End Select
                Case "Livro Duplicatas a Pagar - Adiantamentos"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Duplicatas_APagar_Adiantamentos"

                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_LIVRO_DUPLICATAS_ADIANTAMENTOS.CD_USUARIO} = " & Codigo_Usuario

                    ' As on the receivable side, the adiantamentos book is opened without checking
                    ' cmb_Layout.
                    Call Centra_Relatorio("rel_Financeiro_Livro_Duplicatas_APagar_Adiantamentos.lay", Me.Text, "L I V R O  R E G I S T R O  D U P L I C A T A S  A  P A G A R - A D I A N T A M E N T O S", Nothing, "", 0)


                Case "Razão Duplicatas a Pagar"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Razao_Duplicatas_APagar"

                    ' Both layouts below filter the payable razão table set here.
                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_CONTAS_APAGAR_LIVRO_RAZAO_DUPLICATAS.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Padrão"
                            Call Centra_Relatorio("rel_Financeiro_Livro_Razao_Duplicatas_APagar.lay", Me.Text, "R A Z Ã O  D U P L I C A T A S  A  P A G A R", Nothing, "", 0)
                        Case "Simplificado"
                            ' The simplified payable razão keeps the full title; only the file
                            ' changes.
                            Call Centra_Relatorio("rel_Financeiro_Livro_Razao_Duplicatas_APagar_Simplificado.lay", Me.Text, "R A Z Ã O  D U P L I C A T A S  A  P A G A R", Nothing, "", 0)
                    End Select

                Case "Adiantamentos"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Adiantamentos"

                    ' This formula uses SRE_TMP_ENTIDADES_ADIANTAMENTOS rather than a
                    ' SRE_TMP_FINANCEIRO_ table. Both layouts below depend on it.
                    Ds_Formula_Relatorio = "{SRE_TMP_ENTIDADES_ADIANTAMENTOS.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Entidade"
                            Call Centra_Relatorio("rel_Financeiro_Adiantamentos_Entidade.lay", Me.Text, "Relatório de Adiantamentos por Entidade.", Nothing, "", 0)
                        Case "Recebimentos"
                            Call Centra_Relatorio("rel_Financeiro_Adiantamentos_Entidade.lay", Me.Text, "Relatório de Adiantamentos por Entidade.", Nothing, "", 0)
                    End Select

                Case "Extrato Bancário"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Extrato_Bancario"

                    ' Both bank statement layouts filter this table by the current user.
                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_EXTRATO_BANCARIO.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Data"

                            ' The "Data" layout text selects the _Data file.
                            Call Centra_Relatorio("rel_Financeiro_Extrato_Bancario_Data.lay", Me.Text, "Relatório de Contas a Receber por Data.", Nothing, "", 0)

                        Case "Conta Corrente"

                            ' The "Conta Corrente" layout text selects the _Conta_Corrente file
                            ' over the same filtered rows.
                            Call Centra_Relatorio("rel_Financeiro_Extrato_Bancario_Conta_Corrente.lay", Me.Text, "Relatório de Contas a Receber por Conta Corrente.", Nothing, "", 0)


                    End Select


                Case "Contas a Receber"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Contas_AReceber"

                    ' Most Contas a Receber layouts keep this formula. The Conta Gerencial and
                    ' Centro de Custo cases below replace it before their calls.
                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_CONTAS_ARECEBER.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Cliente"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Cliente.lay", Me.Text, "Relatório de Contas a Receber por Cliente.", Nothing, "", 0)

                        Case "Vendedor"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Vendedor.lay", Me.Text, "Relatório de Contas a Receber por Vendedor.", Nothing, "", 0)

                        Case "Data de Vencimento"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Data_Vencimento.lay", Me.Text, "Relatório de Contas a Receber por Data de Vencimento.", Nothing, "", 0)

                        Case "Carteira"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Carteira.lay", Me.Text, "Relatório de Contas a Receber por Carteira.", Nothing, "", 0)

                        Case "Carteira Mod2"

                            ' The Mod2 variants, here and for Carteira Parc. and Forma Pagto.,
                            ' reuse the title of their base layout and change only the .lay file.
                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Carteira_Mod2.lay", Me.Text, "Relatório de Contas a Receber por Carteira.", Nothing, "", 0)

                        Case "Carteira Parc."

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Carteira_Parcela.lay", Me.Text, "Relatório de Contas a Receber por Carteira Parcela.", Nothing, "", 0)

                        Case "Carteira Parc. Mod2"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Carteira_Parcela_Mod2.lay", Me.Text, "Relatório de Contas a Receber por Carteira Parcela.", Nothing, "", 0)

                        Case "Forma de Pagamento"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Forma_Pagamento.lay", Me.Text, "Relatório de Contas a Receber por Forma de Pagamento.", Nothing, "", 0)

                        Case "Forma Pagto. Mod2"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Forma_Pagamento_Mod2.lay", Me.Text, "Relatório de Contas a Receber por Forma de Pagamento.", Nothing, "", 0)

                        Case "Tipo Entidade"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Tipo_Entidade.lay", Me.Text, "Relatório de Contas a Receber por Tipo de Entidade.", Nothing, "", 0)

                        Case "Região"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Regiao.lay", Me.Text, "Relatório de Contas a Receber por Região.", Nothing, "", 0)

                        Case "Convênios"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Cobranca_Convenios.lay", Me.Text, "Relatório de Contas a Receber por Convênios.", Nothing, "", 0)

                        Case "Despesa Cartão"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Despesa_Cartao.lay", Me.Text, "Relatório de Contas a Receber - Despesa Cartão.", Nothing, "", 0)

                        Case "Carta Cobrança"
                            ' The two Carta Cobrança layouts pick the Modelo1 and Modelo2 files
                            ' and share one title.
                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Carta_Cobranca_Modelo1.lay", Me.Text, "Relatório de Contas a Receber - Carta Cobrança.", Nothing, "", 0)

                        Case "Carta Cobrança - Mod2"
                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Carta_Cobranca_Modelo2.lay", Me.Text, "Relatório de Contas a Receber - Carta Cobrança.", Nothing, "", 0)

                        Case "Conta Gerencial"
                            ' This case overwrites the Contas a Receber formula with one on
                            ' SRE_TMP_CUSTOS, so its layout is filtered on a different table.
                            ' frm_Chamou keeps the _Contas_AReceber suffix.
                            Ds_Formula_Relatorio = "{SRE_TMP_CUSTOS.CD_USUARIO} = " & Codigo_Usuario
                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Conta_Gerencial.lay", Me.Text, "Relatório de Contas a Receber por Conta Gerencial.", Nothing, "", 0)
                        Case "Centro de Custo"
                            ' Centro de Custo makes the same overwrite to SRE_TMP_CUSTOS as Conta
                            ' Gerencial, just before its own call.
                            Ds_Formula_Relatorio = "{SRE_TMP_CUSTOS.CD_USUARIO} = " & Codigo_Usuario
                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Centro_Custo.lay", Me.Text, "Relatório de Contas a Receber por Centro de Custo.", Nothing, "", 0)
                    End Select

                Case "Contas a Receber - Posição"
                    ' Here the formula is assigned before frm_Chamou. The order does not matter
                    ' because both are plain assignments finished before Centra_Relatorio runs.
                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_TITULOS_ARECEBER_POSICAO.CD_USUARIO} = " & Codigo_Usuario

                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Contas_AReceber_Posicao"

                    ' Four position layouts, all over the
                    ' SRE_TMP_FINANCEIRO_TITULOS_ARECEBER_POSICAO filter.
                    Select Case cmb_Layout.Text
                        Case "Cliente"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Posicao_Cliente.lay", Me.Text, "Relatório de Posição Contas a Receber por Cliente.", Nothing, "", 0)

                        Case "Data de Vencimento"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Posicao_Data_Vencimento.lay", Me.Text, "Relatório de Posição Contas a Receber por Data de Vencimento.", Nothing, "", 0)

                        Case "Data de Emissão"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Posicao_Data_Emissao.lay", Me.Text, "Relatório de Posição Contas a Receber por Data de Emissão.", Nothing, "", 0)

                        Case "Tipo Entidade"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Posicao_Tipo_Entidade.lay", Me.Text, "Relatório de Posição Contas a Receber por Tipo de Entidade.", Nothing, "", 0)

                    End Select

                Case "Contas a Receber - Juros"
                    ' This branch uses the same formula table as Contas a Receber but its own
                    ' caller suffix, _Contas_AReceber_Juros, and only the "Cliente" layout.
                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_CONTAS_ARECEBER.CD_USUARIO} = " & Codigo_Usuario

                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Contas_AReceber_Juros"

                    Select Case cmb_Layout.Text
                        Case "Cliente"

                            Call Centra_Relatorio("rel_Financeiro_Contas_AReceber_Juros_Cliente.lay", Me.Text, "Relatório de Contas a Receber - Juros por Cliente.", Nothing, "", 0)
                    End Select

                Case "Contas a Pagar - Juros"
                    ' The payable interest report filters the Contas a Pagar table and accepts
                    ' only the "Fornecedor" layout.
                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_CONTAS_APAGAR.CD_USUARIO} = " & Codigo_Usuario

                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Contas_APagar_Juros"

                    Select Case cmb_Layout.Text
                        Case "Fornecedor"

                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Juros_Fornecedor.lay", Me.Text, "Relatório de Contas a Pagar - Juros por Fornecedor.", Nothing, "", 0)
                    End Select

                Case "Fluxo de Caixa Previsto"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Fluxo_Caixa_Previsto"

                    ' All four cash flow layouts below share this formula and the
                    ' _Fluxo_Caixa_Previsto caller suffix.
                    Ds_Formula_Relatorio = "{TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Data de Vencimento"

                            Call Centra_Relatorio("rel_Financeiro_Fluxo_Caixa_Previsto.lay", Me.Text, "Relatório de Fluxo de Caixa.", Nothing, "", 0)

                        Case "Projeções"

                            Call Centra_Relatorio("rel_Financeiro_Fluxo_Caixa_Previsto_Projecoes.lay", Me.Text, "Relatório de Fluxo de Caixa - Com Projeções.", Nothing, "", 0)

                        Case "Carteira"
                            Call Centra_Relatorio("rel_Financeiro_Fluxo_Caixa_Previsto_Carteira.lay", Me.Text, "Relatório de Fluxo de Caixa por Carteira.", Nothing, "", 0)

                        Case "Carteira - Mod2"
                            ' "Carteira - Mod2" needs the hyphen and spaces exactly, unlike the
                            ' "Carteira Mod2" text used under Contas a Receber.
                            Call Centra_Relatorio("rel_Financeiro_Fluxo_Caixa_Previsto_Carteira_Mod2.lay", Me.Text, "Relatório de Fluxo de Caixa por Carteira - Modelo 2.", Nothing, "", 0)
                    End Select
                Case "Fluxo de Caixa Posições"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Fluxo_Caixa_Posicao"

                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO.CD_USUARIO} = " & Codigo_Usuario

                    ' No layout test is made here, so the Posições file always opens for this
                    ' report.
                    Call Centra_Relatorio("rel_Financeiro_Fluxo_Caixa_Previsto_Posicoes.lay", Me.Text, "Relatório de Fluxo de Caixa - Com Posições.", Nothing, "", 0)

                Case "Fluxo de Caixa Realizado"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Fluxo_Caixa_Realizado"

                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_FLUXO_CAIXA_REALIZADO.CD_USUARIO} = " & Codigo_Usuario

                    ' Only "Data de Pagamento" is recognised for the realised cash flow.
                    Select Case cmb_Layout.Text
                        Case "Data de Pagamento"

                            Call Centra_Relatorio("rel_Financeiro_Fluxo_Caixa_Realizado_Data_Pagamento.lay", Me.Text, "Relatório de Fluxo de Caixa - Data de Pagamento.", Nothing, "", 0)

                    End Select

                Case "Fluxo de Caixa Previsto x Realizado"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Fluxo_Caixa_Realizado"

                    Ds_Formula_Relatorio = "{TMP_FINANCEIRO_FLUXO_CAIXA_PREVISTO_REALIZADO.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        ' The layout text here is the plural "Centro de Custos". The Contas and
                        ' Pgtos. branches use other spellings, so each combo item must match its
                        ' own branch.
                        Case "Centro de Custos"

                            Call Centra_Relatorio("rel_Financeiro_Fluxo_Caixa_Previsto_Realizado_Centro_Custo.lay", Me.Text, "Relatório de Fluxo de Caixa - Centro de Custos.", Nothing, "", 0)

                    End Select

                Case "Extrato Conta Corrente"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Extrato_Conta_Corrente"

                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE.CD_USUARIO} = " & Codigo_Usuario

                    ' IsNumeric filters the bulletin box. A number-like entry such as 125 is
                    ' passed on as typed, while an empty box or text such as abc leaves Nr_Boletim
                    ' at the empty value set at the top.
                    If IsNumeric(txt_NrBoletim.Text) Then
                        frm_Principal.Nr_Boletim = txt_NrBoletim.Text
                    Else
                        frm_Principal.Nr_Boletim = ""
                    End If

                    ' All seven layouts below share the extrato filter and the bulletin number set
                    ' just above.
                    Select Case cmb_Layout.Text
                        Case "Conta Corrente"

                            Call Centra_Relatorio("rel_Financeiro_Extrato_Conta_Corrente.lay", Me.Text, "Relatório de Extrato de Conta Corrente.", Nothing, "", 0)

                        Case "Conta Corrente Layout 2"

                            Call Centra_Relatorio("rel_Financeiro_Extrato_Conta_Corrente_Layout_2.lay", Me.Text, "Relatório de Extrato de Conta Corrente Layout 2.", Nothing, "", 0)
                        Case "Conta Corrente Layout 3"
                            Call Centra_Relatorio("rel_Financeiro_Extrato_Conta_Corrente_Layout_3.lay", Me.Text, "Relatório de Extrato de Conta Corrente Layout 3.", Nothing, "", 0)
                        Case "Conta Corrente Layout 4"
                            Call Centra_Relatorio("rel_Financeiro_Extrato_Conta_Corrente_Layout_4.lay", Me.Text, "Relatório de Extrato de Conta Corrente Layout 4.", Nothing, "", 0)

                        Case "Movimento Conta Contábil"
                            Call Centra_Relatorio("rel_Financeiro_Extrato_Mov_Conta_Ctb.lay", Me.Text, "Relatório de Extrato de Conta Contábil", Nothing, "", 0)

                        Case "Forma de Pagamento"

                            Call Centra_Relatorio("rel_Financeiro_Extrato_Conta_Corrente_Forma_Pagamento.lay", Me.Text, "Relatório de Extrato de Conta Corrente por Forma de Pagamento.", Nothing, "", 0)

                        Case "Carteira"
                            Call Centra_Relatorio("rel_Financeiro_Extrato_Conta_Corrente_Carteira.lay", Me.Text, "Relatório de Extrato de Conta Corrente por Carteira.", Nothing, "", 0)
                    End Select

                Case "Conferência Caixa"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Conferencia_Caixa"

                    ' This filters the same extrato table as Extrato Conta Corrente. Nr_Boletim is
                    ' not set here, so it keeps the empty value from the top of the method.
                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_EXTRATO_CONTA_CORRENTE.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Forma de Pagamento"
                            Call Centra_Relatorio("rel_Financeiro_Conferencia_Caixa_Forma_Pagamento.lay", Me.Text, "Relatório de Conferência Caixa por Forma de Pagamento.", Nothing, "", 0)
                    End Select

                Case "Projeções"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Projecoes"

                    ' The projection layouts below all filter TMP_FINANCEIRO_PROJECOES by the
                    ' current user.
                    Ds_Formula_Relatorio = "{TMP_FINANCEIRO_PROJECOES.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Data de Vencimento"

                            Call Centra_Relatorio("rel_Financeiro_Projecoes_Data_Vencimento.lay", Me.Text, "Relatório de Projeção Financeira - Por Data de Vencimento.", Nothing, "", 0)

                        Case "Entidade"

                            Call Centra_Relatorio("rel_Financeiro_Projecoes_Entidade.lay", Me.Text, "Relatório de Projeção Financeira - Por Entidade.", Nothing, "", 0)

                        Case "Vendedor"

                            Call Centra_Relatorio("rel_Financeiro_Projecoes_Vendedor.lay", Me.Text, "Relatório de Projeção Financeira - Por Vendedor.", Nothing, "", 0)

                        Case "Previsto x Realizado"

                            Call Centra_Relatorio("rel_Financeiro_Projecoes_Previsto_Realizado.lay", Me.Text, "Relatório de Projeção Financeira - Previsto x Realizado.", Nothing, "", 0)

                    End Select

                Case "Contas a Pagar"
                    ' Most Contas a Pagar layouts use this formula. Conta Gerencial and Centro de
                    ' Custo replace it below.
                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_CONTAS_APAGAR.CD_USUARIO} = " & Codigo_Usuario

                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Contas_APagar"

                    Select Case cmb_Layout.Text
                        Case "Carteira"
                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Carteira.lay", Me.Text, "Relatório de Contas a Pagar por Carteira.", Nothing, "", 0)

                        Case "Fornecedor"

                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Fornecedor.lay", Me.Text, "Relatório de Contas a Pagar por Fornecedor.", Nothing, "", 0)

                        Case "Data de Vencimento"

                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Data_Vencimento.lay", Me.Text, "Relatório de Contas a Pagar por Data de Vencimento.", Nothing, "", 0)

                        Case "Data de Emissão"

                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Data_Emissao.lay", Me.Text, "Relatório de Contas a Pagar por Data de Emissão.", Nothing, "", 0)

                        Case "Data de Lançamento"

                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Data_Lancamento.lay", Me.Text, "Relatório de Contas a Pagar por Data de Lançamento.", Nothing, "", 0)

                        Case "Tipo Entidade"
                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Tipo_Entidade.lay", Me.Text, "Relatório de Contas a Pagar por Tipo de Entidade.", Nothing, "", 0)
                        Case "Conta Gerencial"
                            ' As on the receivable side, the Conta Gerencial layout switches the
                            ' filter to SRE_TMP_CUSTOS before its call.
                            Ds_Formula_Relatorio = "{SRE_TMP_CUSTOS.CD_USUARIO} = " & Codigo_Usuario
                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Conta_Gerencial.lay", Me.Text, "Relatório de Contas a Pagar por Conta Gerencial.", Nothing, "", 0)
                        Case "Centro de Custo"
                            ' Centro de Custo also switches the filter to SRE_TMP_CUSTOS.
                            Ds_Formula_Relatorio = "{SRE_TMP_CUSTOS.CD_USUARIO} = " & Codigo_Usuario
                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Centro_Custo.lay", Me.Text, "Relatório de Contas a Pagar por Centro de Custo.", Nothing, "", 0)
                    End Select

                Case "Contas a Pagar - Moeda"

                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_CONTAS_APAGAR.CD_USUARIO} = " & Codigo_Usuario

                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Contas_APagar"

                    ' Only the "Moeda" layout opens a report in this branch.
                    Select Case cmb_Layout.Text
                        Case "Moeda"
                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Moeda.lay", Me.Text, "Relatório de Contas a Pagar por Moeda.", Nothing, "", 0)
                    End Select
                Case "Contas a Pagar - Posição"
                    ' The payable position layouts filter their own table,
                    ' SRE_TMP_FINANCEIRO_CONTAS_APAGAR_POSICAO.
                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_CONTAS_APAGAR_POSICAO.CD_USUARIO} = " & Codigo_Usuario

                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Contas_APagar_Posicao"

                    Select Case cmb_Layout.Text

                        Case "Fornecedor"
                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Posicao_Fornecedor.lay", Me.Text, "Relatório de Posição Contas a Pagar por Fornecedor.", Nothing, "", 0)

                        Case "Data de Vencimento"

                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Posicao_Data_Vencimento.lay", Me.Text, "Relatório de Posição Contas a Pagar por Data de Vencimento.", Nothing, "", 0)

                        Case "Data de Emissão"

                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Posicao_Data_Emissao.lay", Me.Text, "Relatório de Posição Contas a Pagar por Data de Emissão.", Nothing, "", 0)

                        Case "Tipo Entidade"

                            Call Centra_Relatorio("rel_Financeiro_Contas_APagar_Posicao_Tipo_Entidade.lay", Me.Text, "Relatório de Posição Contas a Pagar por Tipo de Entidade.", Nothing, "", 0)

                    End Select

                Case "Pagamentos"
                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_PAGAMENTOS.CD_USUARIO} = " & Codigo_Usuario

                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Pagamentos"

                    ' Seven payment layouts, all over the SRE_TMP_FINANCEIRO_PAGAMENTOS filter.
                    ' The title strings are passed exactly as written, upper-case ones included.
                    Select Case cmb_Layout.Text

                        Case "Fornecedor"

                            Call Centra_Relatorio("rel_Financeiro_Pagamentos_Fornecedor.lay", Me.Text, "RELATÓRIO DE PAGAMENTOS POR FORNECEDOR.", Nothing, "", 0)

                        Case "Data de Pagamento"

                            Call Centra_Relatorio("rel_Financeiro_Pagamentos_Data_Pagamento.lay", Me.Text, "RELATÓRIO DE PAGAMENTOS POR DATA DE PAGAMENTO.", Nothing, "", 0)

                        Case "Conta Contábil"

                            Call Centra_Relatorio("rel_Financeiro_Pagamentos_Conta_Contabil.lay", Me.Text, "RELATÓRIO DE PAGAMENTOS POR CONTA CONTÁBIL.", Nothing, "", 0)

                        Case "Carteira"

                            Call Centra_Relatorio("rel_Financeiro_Pagamentos_Carteira.lay", Me.Text, "RELATÓRIO DE PAGAMENTOS POR CARTEIRA.", Nothing, "", 0)

                        Case "Moeda"

                            Call Centra_Relatorio("rel_Financeiro_Pagamentos_Moeda.lay", Me.Text, "RELATÓRIO DE PAGAMENTOS POR MOEDA.", Nothing, "", 0)

                        Case "Descontos"

                            Call Centra_Relatorio("rel_Financeiro_Pagamentos_Descontos.lay", Me.Text, "Relatório de Pagamentos - Descontos.", Nothing, "", 0)

                        Case "Juros"

                            Call Centra_Relatorio("rel_Financeiro_Pagamentos_Juros.lay", Me.Text, "Relatório de Pagamentos - Juros.", Nothing, "", 0)

                    End Select

                Case "Recebimentos"
                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_RECEBIMENTOS.CD_USUARIO} = " & Codigo_Usuario

                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Recebimentos"

                    ' Nine receipt layouts share the recebimentos filter set above.
                    Select Case cmb_Layout.Text

                        Case "Cliente"

                            Call Centra_Relatorio("rel_Financeiro_Recebimentos_Cliente.lay", Me.Text, "Relatório de Recebimentos por Cliente.", Nothing, "", 0)

                        Case "Data de Recebimento"

                            Call Centra_Relatorio("rel_Financeiro_Recebimentos_Data_Recebimento.lay", Me.Text, "Relatório de Recebimentos por Data de Recebimento.", Nothing, "", 0)

                        Case "Carteira"

                            Call Centra_Relatorio("rel_Financeiro_Recebimentos_Carteira.lay", Me.Text, "Relatório de Recebimentos por Carteira.", Nothing, "", 0)

                        Case "Moeda"

                            Call Centra_Relatorio("rel_Financeiro_Recebimentos_Moeda.lay", Me.Text, "Relatório de Recebimentos por Moeda.", Nothing, "", 0)

                        Case "Conta Contábil"

                            Call Centra_Relatorio("rel_Financeiro_Recebimentos_Conta_Contabil.lay", Me.Text, "Relatório de Recebimentos por Conta Contábil.", Nothing, "", 0)

                        Case "Região"

                            Call Centra_Relatorio("rel_Financeiro_Recebimentos_Regiao.lay", Me.Text, "Relatório de Recebimentos por Região.", Nothing, "", 0)

                        Case "Descontos"

                            Call Centra_Relatorio("rel_Financeiro_Recebimentos_Descontos.lay", Me.Text, "Relatório de Recebimentos - Descontos.", Nothing, "", 0)

                        Case "Juros"

                            Call Centra_Relatorio("rel_Financeiro_Recebimentos_Juros.lay", Me.Text, "Relatório de Recebimentos - Juros.", Nothing, "", 0)

                        Case "Convênios"

                            Call Centra_Relatorio("rel_Financeiro_Recebimentos_Cobranca_Convenios.lay", Me.Text, "Relatório de Recebimentos - Convênios.", Nothing, "", 0)

                        Case "Quitação de Débitos Anual"
                            ' This layout opens a file outside the rel_Financeiro_Recebimentos_
                            ' family but still uses the recebimentos formula assigned for this
                            ' branch.
                            Call Centra_Relatorio("rel_Financeiro_Declaracao_Quitacao_Debito.lay",
                                                  Me.Text,
                                                  "Relatório de Quitação de Débitos - Anual",
                                                  Nothing,
                                                  "",
                                                  0)

                    End Select

                Case "Pgtos. Receb."

                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS.CD_USUARIO} = " & Codigo_Usuario
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Pagamentos_Recebimentos"

                    Select Case cmb_Layout.Text
                        Case "Cliente"
                            Call Centra_Relatorio("rel_Financeiro_Pagamentos_Recebimentos_Cliente.lay", Me.Text, "Relatório de Pagamentos / Recebimentos por Cliente.", Nothing, "", 0)

                        Case "Data"
                            Call Centra_Relatorio("rel_Financeiro_Pagamentos_Recebimentos_Data.lay", Me.Text, "Relatório de Pagamentos / Recebimentos por Data.", Nothing, "", 0)

                        Case "Centro Custo"
                            ' The cost-centre layout replaces the combined payments/receipts
                            ' formula with the _CUSTOS table before its call. "Cliente" and "Data"
                            ' keep the original.
                            Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_PAGAMENTOS_RECEBIMENTOS_CUSTOS.CD_USUARIO} = " & Codigo_Usuario
                            Call Centra_Relatorio("rel_Financeiro_Pagamentos_Recebimentos_CentroCusto.lay", Me.Text, "Relatório de Pagamentos / Recebimentos por Centro de Custo / Competência.", Nothing, "", 0)

                    End Select

                Case "Cheques Emitidos"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Cheques_Emitidos"

                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_CHEQUES_EMITIDOS.CD_USUARIO} = " & Codigo_Usuario

                    ' The three issued-cheque layouts share the
                    ' SRE_TMP_FINANCEIRO_CHEQUES_EMITIDOS filter.
                    Select Case cmb_Layout.Text

                        Case "Data de Lançamento"

                            Call Centra_Relatorio("rel_Financeiro_Cheques_Emitidos_DtEmissao.lay", Me.Text, "Relatório de Cheques Emitidos por Data de Emissão.", Nothing, "", 0)

                        Case "Entidade"

                            Call Centra_Relatorio("rel_Financeiro_Cheques_Emitidos_Cliente.lay", Me.Text, "Relatório de Cheques Emitidos por Entidade.", Nothing, "", 0)

                        Case "Data Bom Para"

                            Call Centra_Relatorio("rel_Financeiro_Cheques_Emitidos_DtBom_Para.lay", Me.Text, "Relatório de Cheques Emitidos por Data Bom Para.", Nothing, "", 0)

                    End Select

                Case "Cheques Recebidos"

                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Cheques_Recebidos"

                    Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_CHEQUES_RECEBIDOS.CD_USUARIO} = " & Codigo_Usuario

                    ' The received-cheque layouts share one filter. "Data Bom Para - Mov." needs
                    ' the exact abbreviation to match.
                    Select Case cmb_Layout.Text

                        Case "Data de Lançamento"
                            Call Centra_Relatorio("rel_Financeiro_Cheques_Recebidos_DtEmissao.lay", Me.Text, "Relatório de Cheques Recebidos por Data de Emissão.", Nothing, "", 0)

                        Case "Entidade"
                            Call Centra_Relatorio("rel_Financeiro_Cheques_Recebidos_Cliente.lay", Me.Text, "Relatório de Cheques Recebidos por Entidade.", Nothing, "", 0)

                        Case "Data Bom Para"
                            Call Centra_Relatorio("rel_Financeiro_Cheques_Recebidos_DtBom_Para.lay", Me.Text, "Relatório de Cheques Recebidos por Data Bom Para.", Nothing, "", 0)

                        Case "Data Bom Para - Mov."
                            Call Centra_Relatorio("rel_Financeiro_Cheques_Recebidos_DtBom_Para_Movimentacao.lay", Me.Text, "Relatório de Cheques Recebidos por Data Bom Para - Movimentação.", Nothing, "", 0)
                    End Select

                Case "Balancete Gerencial"
                    frm_Chamou = Mid(Me.Name, 1, 18) & "_Balancete_Gerencial"

                    Ds_Formula_Relatorio = "{SRE_TMP_BALANCETE_GERENCIAL.CD_USUARIO} = " & Codigo_Usuario

                    ' Only the "Empresa" layout opens the balancete.
                    Select Case cmb_Layout.Text
                        Case "Empresa"
                            Call Centra_Relatorio("rel_Financeiro_Balancete_Gerencial.lay",
                                                  Me.Text,
                                                  "Balancete Gerencial.",
                                                  Nothing,
                                                  "",
                                                  0)
                    End Select

                ' An unrecognised report name opens nothing. Ds_Formula_Relatorio stays as cleared
                ' at the top, and execution continues to the reset below.
                Case Else

            End Select

            ' Cleared after the dispatch so the report-specific caller name does not remain set
            ' once Relatorio returns normally.
            frm_Chamou = ""

        Catch ex As Exception

            ' The error text is extended with "Natureza Do Evento:" and the method name from
            ' reflection, which resolves to Relatorio. The form name is passed as the second
            ' argument and Nothing as the third.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
