' Shows, hides, enables and disables the report form's filter panels to match the report picked in
' cmb_Relatorio and, for some reports, the layout picked in cmb_Layout. All state is on the form's
' controls: each filter is a panel holding a button, a caption label, a code text box and usually
' a description label, and the panel and its controls are switched together. Most hiding blocks
' also clear the code box and its description label, so a hidden filter does not keep an earlier
' code. Controls a branch does not mention keep whatever state an earlier call left them in, so
' the result depends on the order of choices as well as the current ones.
Partial Public Class frm_Rel_Cadastros
    Inherits System.Windows.Forms.Form

    Private Sub Configura_Filtros()

        ' Any exception raised while switching controls is caught below, so a partly applied
        ' configuration is left on screen rather than stopping the form.
        Try

            ' The report caption is matched against the literal case labels below. A caption that
            ' matches none of them falls through with no control changed.
            Select Case cmb_Relatorio.Text

                ' For entity reports, the common filters (status, best day, entity, region) are
                ' switched on first. The layout checks below run afterwards and override them
                ' where they overlap.
                Case "Entidades"

                    pnl_Usuario_Compromisso.Visible = False
                    btn_Usuario_Compromisso.Enabled = False
                    lab_Usuario_Compromisso.Enabled = False
                    txt_Usuario_Compromisso.Enabled = False

                    ' Clearing both the code box and its description label means a user picked for
                    ' another report cannot carry over into an entity report.
                    txt_Usuario_Compromisso.Text = ""
                    lbl_Usuario_Compromisso.Text = ""

                    pnl_Status.Visible = True
                    cmb_Status.Enabled = True
                    lab_Status.Enabled = True

                    pnl_NrMelhor_Dia.Visible = True
                    txt_NrMelhor_Dia.Enabled = True
                    lab_NrMelhor_Dia.Enabled = True

                    ' The entity filter is switched on here. The identical block that follows sets
                    ' the same four properties to the same values again.
                    pnl_Entidade.Visible = True
                    btn_Entidade.Enabled = True
                    lab_Entidade.Enabled = True
                    txt_Entidade.Enabled = True

                    pnl_Entidade.Visible = True
                    btn_Entidade.Enabled = True
                    lab_Entidade.Enabled = True
                    txt_Entidade.Enabled = True

                    ' Region is switched on here before the layout checks, and every branch of the
                    ' first layout Select switches it on again. As a result it stays visible for
                    ' every entity layout.
                    pnl_Regiao.Visible = True
                    btn_Regiao.Enabled = True
                    lab_Regiao.Enabled = True
                    txt_Regiao.Enabled = True

                    ' The first layout Select decides the address and classification filters. The
                    ' second one, below, independently decides the event panels, so a single
                    ' layout can affect both groups.
                    Select Case cmb_Layout.Text

                        ' Any of these customer-style layouts exposes city, state, type, entity
                        ' group and region. For example, with "Clientes - Cidade" those five
                        ' panels become visible, while the second Select hides the event panels
                        ' because that layout is not "Eventos".
                        Case "Clientes",
                             "Clientes - Tipo",
                             "Clientes - Cidade",
                             "Clientes - Estado/UF",
                             "Todos",
                             "Mala Direta"

                            pnl_Cidade.Visible = True
                            btn_Cidade.Enabled = True
                            lab_Cidade.Enabled = True
                            txt_Cidade.Enabled = True

                            pnl_UF.Visible = True
                            btn_UF.Enabled = True
                            lab_UF.Enabled = True
                            txt_UF.Enabled = True

                            pnl_Tipo.Visible = True
                            btn_Tipo.Enabled = True
                            lab_Tipo.Enabled = True
                            txt_Tipo.Enabled = True

                            pnl_Grupo_Entidade.Visible = True
                            btn_Grupo_Entidade.Enabled = True
                            lab_Grupo_Entidade.Enabled = True
                            txt_Grupo_Entidade.Enabled = True

                            pnl_Regiao.Visible = True
                            btn_Regiao.Enabled = True
                            lab_Regiao.Enabled = True
                            txt_Regiao.Enabled = True

                        ' This branch only exposes the branch-office filter. The city, state, type
                        ' and entity group panels keep the visibility and contents they had before
                        ' this call.
                        Case "Funcionários"

                            pnl_Filial.Visible = True
                            ed_Filial.Enabled = True
                            lab_Filial.Enabled = True
                            lbl_Filial.Enabled = True
                            btn_Filial.Enabled = True

                        ' This branch covers every other layout, "Eventos" included. For
                        ' "Eventos", the branch office, city, state, type and entity group panels
                        ' are hidden and cleared, region is kept, and the second Select then shows
                        ' the four event panels.
                        Case Else

                            pnl_Filial.Visible = False
                            ed_Filial.Enabled = False
                            lab_Filial.Enabled = False
                            lbl_Filial.Enabled = False
                            btn_Filial.Enabled = False

                            pnl_Cidade.Visible = False
                            btn_Cidade.Enabled = False
                            lab_Cidade.Enabled = False
                            txt_Cidade.Enabled = False

                            ' Text is cleared only in this fallback branch. The customer and
                            ' "Funcionários" branches above leave existing codes in place.
                            txt_Cidade.Text = ""
                            lbl_Cidade.Text = ""

                            pnl_UF.Visible = False
                            btn_UF.Enabled = False
                            lab_UF.Enabled = False
                            txt_UF.Enabled = False

                            txt_UF.Text = ""
                            lbl_UF.Text = ""

                            pnl_Tipo.Visible = False
                            btn_Tipo.Enabled = False
                            lab_Tipo.Enabled = False
                            txt_Tipo.Enabled = False

                            txt_Tipo.Text = ""
                            lbl_Tipo.Text = ""

                            pnl_Grupo_Entidade.Visible = False
                            btn_Grupo_Entidade.Enabled = False
                            lab_Grupo_Entidade.Enabled = False
                            txt_Grupo_Entidade.Enabled = False

                            txt_Grupo_Entidade.Text = ""
                            lbl_Grupo_Entidade.Text = ""

                            pnl_Regiao.Visible = True
                            btn_Regiao.Enabled = True
                            lab_Regiao.Enabled = True
                            txt_Regiao.Enabled = True

                    End Select

                    ' This check runs for every entity layout after the first one. Only "Eventos"
                    ' shows the event, event type, event origin and event status panels; every
                    ' other layout hides all four.
                    Select Case cmb_Layout.Text

                        Case "Eventos"

                            pnl_Evento.Visible = True
                            pnl_Tipo_Evento.Visible = True
                            pnl_Origem_Evento.Visible = True
                            pnl_Status_Evento.Visible = True

                        Case Else

                            pnl_Evento.Visible = False
                            pnl_Tipo_Evento.Visible = False
                            pnl_Origem_Evento.Visible = False
                            pnl_Status_Evento.Visible = False

                    End Select

                ' For user reports, only the user filter is exposed. The entity-related filters
                ' are hidden, and those with code boxes are also cleared.
                Case "Usuários"

                    ' The user filter is enabled here but its text is not reset. A code entered
                    ' during an earlier user report therefore remains.
                    pnl_Usuario_Compromisso.Visible = True
                    btn_Usuario_Compromisso.Enabled = True
                    lab_Usuario_Compromisso.Enabled = True
                    txt_Usuario_Compromisso.Enabled = True

                    ' Status and best-day panels are hidden without resetting their combo or text,
                    ' because only the entity branch shows them.
                    pnl_Status.Visible = False
                    cmb_Status.Enabled = False
                    lab_Status.Enabled = False

                    pnl_NrMelhor_Dia.Visible = False
                    txt_NrMelhor_Dia.Enabled = False
                    lab_NrMelhor_Dia.Enabled = False

                    pnl_Entidade.Visible = False
                    btn_Entidade.Enabled = False
                    lab_Entidade.Enabled = False
                    txt_Entidade.Enabled = False

                    pnl_Entidade.Visible = False
                    btn_Entidade.Enabled = False
                    lab_Entidade.Enabled = False
                    txt_Entidade.Enabled = False

                    ' The city, state, type, classification and entity group panels are hidden and
                    ' emptied together. This way no address or grouping code survives into a user
                    ' report.
                    pnl_Cidade.Visible = False
                    btn_Cidade.Enabled = False
                    lab_Cidade.Enabled = False
                    txt_Cidade.Enabled = False
                    txt_Cidade.Text = ""
                    lbl_Cidade.Text = ""

                    pnl_UF.Visible = False
                    btn_UF.Enabled = False
                    lab_UF.Enabled = False
                    txt_UF.Enabled = False
                    txt_UF.Text = ""
                    lbl_UF.Text = ""

                    pnl_Tipo.Visible = False
                    btn_Tipo.Enabled = False
                    lab_Tipo.Enabled = False
                    txt_Tipo.Enabled = False
                    txt_Tipo.Text = ""
                    lbl_Tipo.Text = ""

                    ' Classification is only ever hidden in this method, never shown. Its panel is
                    ' therefore made visible somewhere other than these branches.
                    pnl_Classificacao.Visible = False
                    btn_Classificacao.Enabled = False
                    lab_Classificacao.Enabled = False
                    txt_Classificacao.Enabled = False
                    txt_Classificacao.Text = ""
                    lbl_Classificacao.Text = ""

                    pnl_Grupo_Entidade.Visible = False
                    btn_Grupo_Entidade.Enabled = False
                    lab_Grupo_Entidade.Enabled = False
                    txt_Grupo_Entidade.Enabled = False
                    txt_Grupo_Entidade.Text = ""
                    lbl_Grupo_Entidade.Text = ""

                ' Material reports hide and clear every filter this method manages except region,
                ' branch office, entity type and the event panels, which keep their earlier state.
                Case "Materiais"

                    ' Unlike the user report, this branch hides the user filter and also empties
                    ' it.
                    pnl_Usuario_Compromisso.Visible = False
                    btn_Usuario_Compromisso.Enabled = False
                    lab_Usuario_Compromisso.Enabled = False
                    txt_Usuario_Compromisso.Enabled = False

                    txt_Usuario_Compromisso.Text = ""
                    lbl_Usuario_Compromisso.Text = ""

                    pnl_Status.Visible = False
                    cmb_Status.Enabled = False
                    lab_Status.Enabled = False

                    pnl_NrMelhor_Dia.Visible = False
                    txt_NrMelhor_Dia.Enabled = False
                    lab_NrMelhor_Dia.Enabled = False

                    pnl_Entidade.Visible = False
                    btn_Entidade.Enabled = False
                    lab_Entidade.Enabled = False
                    txt_Entidade.Enabled = False

                    pnl_Entidade.Visible = False
                    btn_Entidade.Enabled = False
                    lab_Entidade.Enabled = False
                    txt_Entidade.Enabled = False

                    pnl_Cidade.Visible = False
                    btn_Cidade.Enabled = False
                    lab_Cidade.Enabled = False
                    txt_Cidade.Enabled = False

                    txt_Cidade.Text = ""
                    lbl_Cidade.Text = ""

                    pnl_UF.Visible = False
                    btn_UF.Enabled = False
                    lab_UF.Enabled = False
                    txt_UF.Enabled = False

                    txt_UF.Text = ""
                    lbl_UF.Text = ""

                    pnl_Tipo.Visible = False
                    btn_Tipo.Enabled = False
                    lab_Tipo.Enabled = False
                    txt_Tipo.Enabled = False

                    txt_Tipo.Text = ""
                    lbl_Tipo.Text = ""

                    pnl_Classificacao.Visible = False
                    btn_Classificacao.Enabled = False
                    lab_Classificacao.Enabled = False
                    txt_Classificacao.Enabled = False

                    txt_Classificacao.Text = ""
                    lbl_Classificacao.Text = ""

                    pnl_Grupo_Entidade.Visible = False
                    btn_Grupo_Entidade.Enabled = False
                    lab_Grupo_Entidade.Enabled = False
                    txt_Grupo_Entidade.Enabled = False

                    txt_Grupo_Entidade.Text = ""
                    lbl_Grupo_Entidade.Text = ""

                ' Contact reports expose only the entity filter at this level and hide region. The
                ' layout check below narrows things further only for the birthday layout.
                Case "Contatos"

                    pnl_Usuario_Compromisso.Visible = False
                    btn_Usuario_Compromisso.Enabled = False
                    lab_Usuario_Compromisso.Enabled = False
                    txt_Usuario_Compromisso.Enabled = False

                    txt_Usuario_Compromisso.Text = ""
                    lbl_Usuario_Compromisso.Text = ""

                    pnl_Status.Visible = False
                    cmb_Status.Enabled = False
                    lab_Status.Enabled = False

                    ' The entity type panel is hidden only in this branch. Nothing in this method
                    ' makes it visible again.
                    pnl_Tipo_Entidade.Visible = False
                    cmb_Tipo_Entidade.Enabled = False
                    lab_Tipo_Entidade.Enabled = False

                    pnl_NrMelhor_Dia.Visible = False
                    txt_NrMelhor_Dia.Enabled = False
                    lab_NrMelhor_Dia.Enabled = False

                    ' The entity filter is the one filter left enabled for contact reports,
                    ' including the birthday layout.
                    pnl_Entidade.Visible = True
                    btn_Entidade.Enabled = True
                    lab_Entidade.Enabled = True
                    txt_Entidade.Enabled = True

                    ' Region is hidden here without clearing its code box, so a previously entered
                    ' region code stays in the hidden text box.
                    pnl_Regiao.Visible = False
                    btn_Regiao.Enabled = False
                    lab_Regiao.Enabled = False
                    txt_Regiao.Enabled = False

                    ' Only "Aniversário - Contatos" has a case. Any other contact layout leaves
                    ' the seller, address, classification, group and branch office panels as they
                    ' were.
                    Select Case cmb_Layout.Text

                        ' The birthday layout hides every remaining filter except entity. Unlike
                        ' most other hiding blocks, these do not clear the code boxes or
                        ' description labels, so earlier codes remain in the hidden controls.
                        Case "Aniversário - Contatos"

                            ' The seller filter is switched through lbl_Vendedor rather than a
                            ' lab_ control, and this is the only place the method touches it.
                            pnl_Vendedor.Visible = False
                            btn_Vendedor.Enabled = False
                            lbl_Vendedor.Enabled = False
                            txt_Vendedor.Enabled = False

                            pnl_Cidade.Visible = False
                            btn_Cidade.Enabled = False
                            lab_Cidade.Enabled = False
                            txt_Cidade.Enabled = False

                            pnl_UF.Visible = False
                            btn_UF.Enabled = False
                            lab_UF.Enabled = False
                            txt_UF.Enabled = False

                            pnl_Tipo.Visible = False
                            btn_Tipo.Enabled = False
                            lab_Tipo.Enabled = False
                            txt_Tipo.Enabled = False

                            pnl_Classificacao.Visible = False
                            btn_Classificacao.Enabled = False
                            lab_Classificacao.Enabled = False
                            txt_Classificacao.Enabled = False

                            pnl_Grupo_Entidade.Visible = False
                            btn_Grupo_Entidade.Enabled = False
                            lab_Grupo_Entidade.Enabled = False
                            txt_Grupo_Entidade.Enabled = False

                            pnl_Regiao.Visible = False
                            btn_Regiao.Enabled = False
                            lab_Regiao.Enabled = False
                            txt_Regiao.Enabled = False

                            ' Branch office is disabled through lab_Filial and ed_Filial here. The
                            ' lbl_Filial control that the entity branch toggles is left untouched.
                            pnl_Filial.Visible = False
                            btn_Filial.Enabled = False
                            lab_Filial.Enabled = False
                            ed_Filial.Enabled = False

                    End Select

            End Select

        Catch ex As Exception
            ' The error text joins the exception message with the current method's name, obtained
            ' through reflection. The form's name is passed separately, so the report identifies
            ' both the form and the routine.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
