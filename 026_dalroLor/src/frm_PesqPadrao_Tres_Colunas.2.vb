' Shows a search grid and copies the first text column of its selected rows back into a filter box
' on whichever report or label form opened it, and also builds an SQL filter fragment from the
' almoxarifado codes a user may access. Multi_Selecao reads the shared Variaveis.frm_Chamou to
' pick the target box and label. It joins the selected values with semicolons, marks the label as
' a multiple selection, calls Provider_Erro with an empty message for that box, queues a Tab
' keystroke and closes this form. MontarSqlPermissoesAlmoxarifado asks UsuarioServico, built for
' Variaveis.Codigo_Usuario, for the permitted codes and returns an IN clause, or an empty string
' when the list is empty.
Partial Public Class frm_PesqPadrao_Tres_Colunas
    Inherits System.Windows.Forms.Form

    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Every Multi_Selecao case reads this column by the name DS_CAMPO_HUM, so renaming the column
    ''' breaks each Cells lookup.
    ''' </summary>
    Friend WithEvents DS_CAMPO_HUM As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Returns a fragment starting with AND, so it must be appended after an existing WHERE
    ''' condition; when the list is empty it returns an empty string and adds no restriction.
    ''' </summary>
    Private Function MontarSqlPermissoesAlmoxarifado()
        Dim ra_codigosAlmoxarifado As List(Of Integer) = New Mivorio.Empresarial.Negocios.Usuarios.UsuarioServico(Variaveis.Codigo_Usuario).RetornarCodigoAlmoxarifadoPermitidos()

        If ra_codigosAlmoxarifado.Count > 0 Then
            Dim sb As New System.Text.StringBuilder()
            sb.Append("AND CD_ALMOXARIFADO IN(")
            ' Each code is followed by ", ", which leaves one separator dangling before the
            ' closing parenthesis.
            ra_codigosAlmoxarifado.ForEach(Sub(codigo) sb.Append("" & codigo & ", "))
            sb.Append(")")
            ' Removes the dangling separator, for example codes 3 and 7 give "AND CD_ALMOXARIFADO
            ' IN(3, 7, )", which becomes "AND CD_ALMOXARIFADO IN(3, 7)".
            Return sb.ToString.Replace(", )", ")")
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Copies the selected grid values into the caller's box as one semicolon-separated string and
    ''' then closes the search form.
    ''' </summary>
    Private Sub Multi_Selecao()
        Dim ln_qtd As Integer
        Try
            ' With an empty grid it returns at once, so the caller's box keeps its old text and
            ' this form stays open.
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            ' The key is set in Variaveis.frm_Chamou by the opening form. A key that matches no
            ' case skips every block and the form simply closes with nothing written.
            Select Case Variaveis.frm_Chamou
                Case "frm_Rel_Faturamento_Promocao"
                    ' Clears the box first so values from an earlier search are not mixed with the
                    ' new selection.
                    frm_Rel_Faturamento.txt_Promocao.Text = ""

                    ' Walks the rows by index, so the values follow grid order, not the order in
                    ' which the user clicked them.
                    For ln_qtd = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(ln_qtd).Selected = True Then
                            frm_Rel_Faturamento.txt_Promocao.Text = frm_Rel_Faturamento.txt_Promocao.Text & dgv_Pesquisa.Rows(ln_qtd).Cells("DS_CAMPO_HUM").Value & ";"
                            ' The label changes only when at least one row is selected; it is
                            ' reassigned for each selected row with the same text.
                            frm_Rel_Faturamento.lbl_Promocao.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next
                    ' Drops the trailing ";", for example "SP;RJ;" has length 6 and Mid keeps 5
                    ' characters, "SP;RJ". With no row selected the text is empty, the length
                    ' passed is -1, Mid raises, and the Catch runs instead of Close.
                    frm_Rel_Faturamento.txt_Promocao.Text = Mid(frm_Rel_Faturamento.txt_Promocao.Text, 1, Len(frm_Rel_Faturamento.txt_Promocao.Text) - 1)
                    ' Provider_Erro is given the filled box with an empty message and a
                    ' middle-left alignment.
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Promocao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' Queues a Tab before Me.Close, so the keystroke goes to whichever window is
                    ' active when it is processed.
                    SendKeys.Send("{TAB}")
                Case "frm_Rel_Materiais_Promocao"
                    frm_Rel_Materiais.txt_Promocao.Text = ""

                    For ln_qtd = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(ln_qtd).Selected = True Then
                            frm_Rel_Materiais.txt_Promocao.Text = frm_Rel_Materiais.txt_Promocao.Text & dgv_Pesquisa.Rows(ln_qtd).Cells("DS_CAMPO_HUM").Value & ";"
                            frm_Rel_Materiais.lbl_Promocao.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next
                    frm_Rel_Materiais.txt_Promocao.Text = Mid(frm_Rel_Materiais.txt_Promocao.Text, 1, Len(frm_Rel_Materiais.txt_Promocao.Text) - 1)
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_Promocao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Same steps as the promotion cases, writing into the almoxarifado box and label
                ' of frm_Rel_Materiais.
                Case "frm_Rel_Materiais_Almoxarifado"
                    frm_Rel_Materiais.txt_Almoxarifado.Text = ""

                    For ln_qtd = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(ln_qtd).Selected = True Then
                            frm_Rel_Materiais.txt_Almoxarifado.Text = frm_Rel_Materiais.txt_Almoxarifado.Text & dgv_Pesquisa.Rows(ln_qtd).Cells("DS_CAMPO_HUM").Value & ";"
                            frm_Rel_Materiais.lbl_Almoxarifado.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next
                    frm_Rel_Materiais.txt_Almoxarifado.Text = Mid(frm_Rel_Materiais.txt_Almoxarifado.Text, 1, Len(frm_Rel_Materiais.txt_Almoxarifado.Text) - 1)
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Materiais.txt_Almoxarifado, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' State selections go to frm_Rel_Cadastros here; the next three cases send them to
                ' different boxes on frm_Rel_Faturamento.
                Case "frm_Rel_Cadastros_UF_Estados"
                    frm_Rel_Cadastros.txt_UF.Text = ""

                    For ln_qtd = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(ln_qtd).Selected = True Then
                            frm_Rel_Cadastros.txt_UF.Text = frm_Rel_Cadastros.txt_UF.Text & dgv_Pesquisa.Rows(ln_qtd).Cells("DS_CAMPO_HUM").Value & ";"
                            frm_Rel_Cadastros.lbl_UF.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next
                    frm_Rel_Cadastros.txt_UF.Text = Mid(frm_Rel_Cadastros.txt_UF.Text, 1, Len(frm_Rel_Cadastros.txt_UF.Text) - 1)
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Cadastros.txt_UF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Rel_Faturamento_Estados"
                    frm_Rel_Faturamento.txt_UF.Text = ""

                    For ln_qtd = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(ln_qtd).Selected = True Then
                            frm_Rel_Faturamento.txt_UF.Text = frm_Rel_Faturamento.txt_UF.Text & dgv_Pesquisa.Rows(ln_qtd).Cells("DS_CAMPO_HUM").Value & ";"
                            frm_Rel_Faturamento.lbl_UF.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next
                    frm_Rel_Faturamento.txt_UF.Text = Mid(frm_Rel_Faturamento.txt_UF.Text, 1, Len(frm_Rel_Faturamento.txt_UF.Text) - 1)
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_UF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Targets txt_Estado rather than txt_UF, so two keys can fill two separate state
                ' filters on the same report.
                Case "frm_Rel_Faturamento_Estados_Busca"
                    frm_Rel_Faturamento.txt_Estado.Text = ""

                    For ln_qtd = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(ln_qtd).Selected = True Then
                            frm_Rel_Faturamento.txt_Estado.Text = frm_Rel_Faturamento.txt_Estado.Text & dgv_Pesquisa.Rows(ln_qtd).Cells("DS_CAMPO_HUM").Value & ";"
                            ' Marks the label as a multiple selection, as the other cases do.
                            frm_Rel_Faturamento.lbl_Estado.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next
                    frm_Rel_Faturamento.txt_Estado.Text = Mid(frm_Rel_Faturamento.txt_Estado.Text, 1, Len(frm_Rel_Faturamento.txt_Estado.Text) - 1)
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Estado, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Fills the state filter of the service provision section of frm_Rel_Faturamento.
                Case "frm_Rel_Faturamento_Estados_Prestacao_Servico"
                    frm_Rel_Faturamento.txt_UF_Prestacao_Servico.Text = ""

                    For ln_qtd = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(ln_qtd).Selected = True Then
                            frm_Rel_Faturamento.txt_UF_Prestacao_Servico.Text = frm_Rel_Faturamento.txt_UF_Prestacao_Servico.Text & dgv_Pesquisa.Rows(ln_qtd).Cells("DS_CAMPO_HUM").Value & ";"
                            frm_Rel_Faturamento.lbl_UF_Prestacao_Servico.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next
                    frm_Rel_Faturamento.txt_UF_Prestacao_Servico.Text = Mid(frm_Rel_Faturamento.txt_UF_Prestacao_Servico.Text, 1, Len(frm_Rel_Faturamento.txt_UF_Prestacao_Servico.Text) - 1)
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_UF_Prestacao_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Materiais_Etiquetas_Nome_Promocao"
                    frm_Materiais_Etiquetas.txt_Promocao.Text = ""

                    For ln_qtd = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(ln_qtd).Selected = True Then
                            frm_Materiais_Etiquetas.txt_Promocao.Text = frm_Materiais_Etiquetas.txt_Promocao.Text & dgv_Pesquisa.Rows(ln_qtd).Cells("DS_CAMPO_HUM").Value & ";"
                            frm_Materiais_Etiquetas.lbl_Promocao.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next
                    frm_Materiais_Etiquetas.txt_Promocao.Text = Mid(frm_Materiais_Etiquetas.txt_Promocao.Text, 1, Len(frm_Materiais_Etiquetas.txt_Promocao.Text) - 1)
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_Promocao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Last case; it fills the state box of frm_Rel_Fiscal with the same join, trim,
                ' Provider_Erro and Tab steps.
                Case "frm_Rel_Fiscal_Estados"
                    frm_Rel_Fiscal.txt_UF.Text = ""

                    For ln_qtd = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(ln_qtd).Selected = True Then
                            frm_Rel_Fiscal.txt_UF.Text = frm_Rel_Fiscal.txt_UF.Text & dgv_Pesquisa.Rows(ln_qtd).Cells("DS_CAMPO_HUM").Value & ";"
                            frm_Rel_Fiscal.lbl_UF.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next
                    frm_Rel_Fiscal.txt_UF.Text = Mid(frm_Rel_Fiscal.txt_UF.Text, 1, Len(frm_Rel_Fiscal.txt_UF.Text) - 1)
                    Call Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Fiscal.txt_UF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
            End Select
            ' Reached only when no exception occurred, whether or not a case matched.
            Me.Close()
        Catch ex As Exception
            ' Reflection adds the running method's name and Me.Name identifies the form, so
            ' Trata_Erros can report where the failure happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
