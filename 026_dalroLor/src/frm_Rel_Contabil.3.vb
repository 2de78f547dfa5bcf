' Builds and launches accounting and cost reports from the form's selections. Relatorio copies the
' date range, model and competence fields into frm_Principal and sets the shared print style and
' caller names. It then picks a layout file from the report combo and the layout combo, and sets a
' per-user filter formula before calling Centra_Relatorio. Configura_Layout_Combo_Relatorios
' resets the layout and period combos to their first entry for the Custos and Balancete reports,
' which sets the default branch Relatorio later takes. Both methods pass any exception to
' Trata_Erros with the method name appended instead of letting it propagate.
Partial Public Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

    Private Sub Relatorio()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' DoEvents lets the status text repaint before the rest of the report setup runs on
            ' the UI thread.
            Application.DoEvents()

            ' Trim of Nothing or of whitespace yields "", so a blank name is stored in
            ' frm_Principal as an empty string.
            If Trim(Ds_Nome_Relatorio) <> "" Then
                frm_Principal.Ds_Nome_Relatorio = Ds_Nome_Relatorio
            Else
                frm_Principal.Ds_Nome_Relatorio = ""
            End If

            ' The date and competence texts are copied as typed; no parsing or validation happens
            ' here.
            frm_Principal.Dt_Inicial_Relatorios = txt_DtInicial.Text
            frm_Principal.Dt_Final_Relatorios = txt_DtFinal.Text

            ' SelectedIndex is -1 when nothing is chosen, and that value is passed on unchanged.
            frm_Principal.X_Sintetico_Relatorios = cmb_Modelo.SelectedIndex
            frm_Principal.Dt_Competencia_Custo = txt_DtCompetencia.Text
            frm_Principal.Dt_Competencia_Baixa_Custo = txt_DtCompetencia_Baixa.Text

            nomeRelatorioEdoc = Me.Name

            ' Any text other than "Gráfico", including an empty combo, gives style 2.
            If cmb_Modo_Impressao.Text = "Gráfico" Then
                Imp_Estilo = 1
            Else
                Imp_Estilo = 2
            End If

            frm_Chamou_Relatorio = Me.Name

            Select Case cmb_Relatorio.Text

                Case Is = "Lançamentos Contábeis"

                    ' Mid takes the first 16 characters of the form name, so for
                    ' "frm_Rel_Contabil", exactly 16 long, the result is
                    ' "frm_Rel_Contabil_Lctos_Contabeis".
                    frm_Chamou = Mid(Me.Name, 1, 16) & "_Lctos_Contabeis"

                    ' The formula limits the report to rows whose CD_USUARIO matches the current
                    ' user's code. With Codigo_Usuario 7 it reads
                    ' "{SRE_TMP_CONTABIL_LANCAMENTOS_CTB.CD_USUARIO} = 7". A layout text with no
                    ' matching Case sets the formula but calls no report.
                    Ds_Formula_Relatorio = "{SRE_TMP_CONTABIL_LANCAMENTOS_CTB.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case Is = "Data"
                            Centra_Relatorio("rel_Contabil_Lctos_Contabeis_Data.lay", Me.Text, "RELATÓRIO DE LANÇAMENTOS CONTÁBEIS POR DATA.", Nothing, "", 0)
                        Case Is = "Entidade"
                            Centra_Relatorio("rel_Contabil_Lctos_Contabeis_Entidade.lay", Me.Text, "RELATÓRIO DE LANÇAMENTOS CONTÁBEIS POR ENTIDADE.", Nothing, "", 0)
                        Case Is = "Conta Débito"
                            Centra_Relatorio("rel_Contabil_Lctos_Contabeis_Conta_Debito.lay", Me.Text, "RELATÓRIO DE LANÇAMENTOS CONTÁBEIS POR CONTA DÉBITO.", Nothing, "", 0)
                        Case Is = "Conta Crédito"
                            Centra_Relatorio("rel_Contabil_Lctos_Contabeis_Conta_Credito.lay", Me.Text, "RELATÓRIO DE LANÇAMENTOS CONTÁBEIS POR CONTA CRÉDITO.", Nothing, "", 0)
                        Case Is = "Histórico"
                            Centra_Relatorio("rel_Contabil_Lctos_Contabeis_Historico.lay", Me.Text, "RELATÓRIO DE LANÇAMENTOS CONTÁBEIS POR HISTÓRICO.", Nothing, "", 0)
                    End Select

                Case Is = "Custos"

                    ' The caller name and formula set here hold for every Custos layout that does
                    ' not overwrite them below.
                    frm_Chamou = Mid(Me.Name, 1, 16) & "_Custos"

                    Ds_Formula_Relatorio = "{TMP_CUSTOS.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case Is = "Centro de Custos"
                            Centra_Relatorio("rel_Custos_Desdobramento_Centro_Custos.lay", Me.Text, "RELATÓRIO DE CUSTOS POR CENTRO DE CUSTO.", Nothing, "", 0)
                        Case Is = "Veículos"
                            Centra_Relatorio("rel_Custos_Desdobramento_Centro_Custos_Veiculo.lay", Me.Text, "RELATÓRIO DE CUSTOS POR VEÍCULO.", Nothing, "", 0)
                        Case Is = "Conta Gerencial"
                            Centra_Relatorio("rel_Custos_Desdobramento_Conta_Gerencial.lay", Me.Text, "RELATÓRIO DE CUSTOS POR CONTA GERENCIAL.", Nothing, "", 0)
                        Case Is = "Mapa Gerencial"
                            Centra_Relatorio("rel_Custos_Desdobramento_Mapa_Gerencial.lay", Me.Text, "RELATÓRIO DE CUSTOS - MAPA GERENCIAL.", Nothing, "", 0)
                        Case Is = "Classificação"
                            Centra_Relatorio("rel_Custos_Desdobramento_Classificacao.lay", Me.Text, "RELATÓRIO DE CUSTOS - CLASSIFICAÇÃO.", Nothing, "", 0)
                        Case Is = "Centro de Custos Mod2"
                            Centra_Relatorio("rel_Custos_Desdobramento_Centro_Custos_Mod2.lay", Me.Text, "RELATÓRIO DE CUSTOS POR CENTRO DE CUSTO - MODELO 2.", Nothing, "", 0)
                        Case Is = "Conta Gerencial Mod2"
                            Centra_Relatorio("rel_Custos_Desdobramento_Conta_Gerencial_Mod2.lay", Me.Text, "RELATÓRIO DE CUSTOS POR CONTA GERENCIAL - MODELO 2.", Nothing, "", 0)
                        Case Is = "Conta Gerencial Mod3"
                            Centra_Relatorio("rel_Custos_Desdobramento_Conta_Gerencial_Mod3.lay", Me.Text, "RELATÓRIO DE CUSTOS POR CONTA GERENCIAL - MODELO 3.", Nothing, "", 0)
                        Case Is = "Mapa Gerencial Mod2"
                            Centra_Relatorio("rel_Custos_Desdobramento_Mapa_Gerencial_Mod2.lay", Me.Text, "RELATÓRIO DE CUSTOS POR MAPA GERENCIAL - MODELO 2.", Nothing, "", 0)
                        Case Is = "Classificação Mod2"
                            Centra_Relatorio("rel_Custos_Desdobramento_Classificacao_Mod2.lay", Me.Text, "RELATÓRIO DE CUSTOS POR CLASSIFICAÇÃO - MODELO 2.", Nothing, "", 0)

                        ' These cases sit inside the Custos layout Select, so they replace the
                        ' caller suffix and filter table that were set just above.
                        Case "Custos Orcados"
                            frm_Chamou = Mid(Me.Name, 1, 16) & "_CustosOrcados"
                            ' Doubled braces in the interpolated string emit literal braces,
                            ' giving the same form as the concatenated formulas elsewhere.
                            Ds_Formula_Relatorio = $"{{TMP_CUSTOS_ORCADO.CD_USUARIO}} = {Codigo_Usuario}"
                            ' Index 1 picks the layout broken down by management account; any
                            ' other index, including -1, picks the plain one.
                            If Me.cmbMetodoAnalise.SelectedIndex = 1 Then
                                Centra_Relatorio("rel_Custos_Orcados_Custos_Realizado_Conta_Gerencial.lay", Me.Text, "RELATÓRIO DE CUSTOS ORÇADOS X CUSTOS REALIZADOS.", Nothing, "", 0)
                            Else
                                Centra_Relatorio("rel_Custos_Orcados_Custos_Realizado.lay", Me.Text, "RELATÓRIO DE CUSTOS ORÇADOS X CUSTOS REALIZADOS.", Nothing, "", 0)
                            End If
                        Case "Receita Realizar"
                            frm_Chamou = Mid(Me.Name, 1, 16) & "_ReceitaRealizar"
                            Ds_Formula_Relatorio = "{TMP_RECEITA_REALIZAR.CD_USUARIO} = " & Codigo_Usuario
                            If Me.cmbMetodoAnalise.SelectedIndex = 1 Then
                                Centra_Relatorio("rel_Receita_Realizar_Custos_Realizado_Conta_Gerencial.lay", Me.Text, "RELATÓRIO DE RECEITA REALIZAR X CUSTOS REALIZADOS.", Nothing, "", 0)
                            Else
                                Centra_Relatorio("rel_Receita_Realizar_Custos_Realizado.lay", Me.Text, "RELATÓRIO DE RECEITA REALIZAR X CUSTOS REALIZADOS.", Nothing, "", 0)
                            End If

                        ' This case sets neither caller nor formula, so it runs with the "_Custos"
                        ' suffix and the TMP_CUSTOS filter from above. Period index 0 picks the
                        ' overall map, and any other index picks the monthly one.
                        Case Is = "Orçado Realizado"
                            If Me.cmbPeriodo.SelectedIndex = 0 Then
                                Centra_Relatorio("rel_Custos_Mapa_Orcado_Realizado.lay", Me.Text, "RELATÓRIO DE MAPA ORÇADO X REALIZADO.", Nothing, "", 0)
                            Else
                                Centra_Relatorio("rel_Custos_Mapa_Orcado_Realizado_Mensal.lay", Me.Text, "RELATÓRIO DE MAPA ORÇADO X REALIZADO MENSAL.", Nothing, "", 0)
                            End If
                        Case Is = "Orçado Realizado - Acumulado"
                            ' Here the caller is the bare form name, with no suffix.
                            frm_Chamou = Me.Name
                            Ds_Formula_Relatorio = "{TMP_CUSTOS_ORCADO_REALIZADO_ACUMULADO.CD_USUARIO} = " & Codigo_Usuario
                            Centra_Relatorio("rel_Custos_Mapa_Orcado_Realizado_Acumulado.lay", Me.Text, "RELATÓRIO DE MAPA ORÇADO X REALIZADO - ACUMULADO", Nothing, "", 0)
                    End Select

                Case Is = "Balancete"

                    frm_Chamou = Mid(Me.Name, 1, 16) & "_Balancete"

                    Ds_Formula_Relatorio = "{SRE_TMP_BALANCETE.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case Is = "Conta"
                            Centra_Relatorio("rel_Balancete.lay", Me.Text, "RELATÓRIO DE BALANCETE.", Nothing, "", 0)
                        Case Is = "Mensal"
                            Centra_Relatorio("rel_Balancete_Mensal.lay", Me.Text, "RELATÓRIO DE BALANCETE.", Nothing, "", 0)
                    End Select

                Case Is = "Razão"

                    frm_Chamou = Mid(Me.Name, 1, 16) & "_Razao"

                    Ds_Formula_Relatorio = "{SRE_TMP_RAZAO_CONTABIL.CD_USUARIO} = " & Codigo_Usuario

                    Select Case cmb_Layout.Text
                        Case "Conta"
                            Centra_Relatorio("rel_Contabil_Razao.lay", Me.Text, "RELATÓRIO DE RAZÃO CONTÁBIL.", Nothing, "", 0)
                    End Select

                Case Is = "DRE"

                    frm_Chamou = Mid(Me.Name, 1, 16) & "_DRE"

                    Ds_Formula_Relatorio = "{SRE_TMP_CONTABIL_DRE.CD_USUARIO} = " & Codigo_Usuario

                    Centra_Relatorio("rel_Contabil_DRE.lay", Me.Text, "RELATÓRIO CONTÁBIL DRE.", Nothing, "", 0)

            End Select

            ' Reset after the Select whether or not any report was launched. An exception skips
            ' this reset and leaves the last value in place.
            frm_Chamou = ""

        Catch ex As Exception
            ' GetCurrentMethod supplies the running method's name, so the message ends with
            ' "Relatorio".
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Configura_Layout_Combo_Relatorios()

        Try

            ' Reports other than Custos and Balancete leave both combos as they are.
            Select Case cmb_Relatorio.Text
                Case Is = "Custos"
                    cmb_Layout.SelectedIndex = 0
                    ' Period index 0 makes Relatorio choose the non-monthly Orçado Realizado
                    ' layout. Setting index 0 on an empty combo raises an exception, which the
                    ' Catch hands to Trata_Erros.
                    cmbPeriodo.SelectedIndex = 0

                Case Is = "Balancete"
                    cmb_Layout.SelectedIndex = 0
            End Select

        Catch ex As Exception
            ' Uses the same error path as Relatorio, here ending with this method's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
