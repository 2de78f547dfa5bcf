' Runs the toolbar state and the record actions (edit, cancel, delete, print) of a cost-split
' form. Controla_Botoes is the central switch: mode 1 prepares a blank entry, mode 3 unlocks the
' current record for editing, and mode 4 returns to read-only view. Mode 4 also snapshots the
' screen fields and passes the current and previous snapshots to Grava_Vetor_Dados_Tela. Alterar
' and Excluir first ask Get_Situacao_Periodo_Contabil_Fiscal about the accounting period and stop
' when it returns True. The methods with a Try block report exceptions through Trata_Erros, tagged
' with the method name.
Imports ADODB

Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 1 is new entry, 3 is edit and 4 is view; any other value only updates the status
    ''' text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' A user with none of the include, delete or alter rights always gets locked fields
            ' and disabled action buttons, whatever Comando is.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False : btn_Salvar.Enabled = False : btn_Editar.Enabled = False : btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me) : btn_Salvar.Enabled = True : btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me) : btn_Salvar.Enabled = False : btn_Excluir.Enabled = False
                        End If
                        Configura_Campos(Me)
                        ' Both snapshots become one-element arrays, so mode 4's Length > 1 test
                        ' skips the comparison write on the first snapshot taken after a new
                        ' entry.
                        ReDim Vetor_Dados_Atual(0) : ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False : btn_Editar.Enabled = False : btn_Cancelar.Enabled = True
                        Me.AtribuirFocoPrimeiroCampoHabilitado()
                        ' The competence field defaults to the server's current month, as MM/yyyy.
                        txt_DtCompetencia.Text = Format(Busca_DataHora_Servidor(1), "MM/yyyy")
                        ' The flag chooses between copying the originating entry's date and using
                        ' the server date.
                        If X_Sugerir_Data_Lancamento_Desdobro_Igual_Lcto_Origem Then
                            Me.Sugerir_Data_Origem()
                        Else
                            txt_DtLancamento.Text = Busca_DataHora_Servidor(1)
                        End If
                        ed_Item.Text = ""
                        DefinirValores()
                        frm_Principal.ErrorProvider.Clear()
                        Formata_Campos()
                        ControlaTxtOperacao()
                    Case 3
                        ' Without alter rights, fields and buttons stay as they were; only the
                        ' operation panel is refreshed.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me) : btn_Salvar.Enabled = True : btn_Editar.Enabled = False
                            Configura_Campos(Me)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then btn_Excluir.Enabled = True Else btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = True
                        End If
                        ControlaTxtOperacao()
                    Case 4
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False : btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' The screen is captured after every field is locked. The write runs only
                        ' when a previous snapshot has more than one element, then the current one
                        ' becomes the baseline for the next comparison.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_CUSTOS_DESDOBRADOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ControlaTxtOperacao()
        ' The operation panel is shown only when the form was opened from the current-account
        ' transfers form.
        If Variaveis.frm_Chamou = "frm_Financeiro_Conta_Corrente_Transferencias" Then
            pnlOperacao.Visible = True
        Else
            pnlOperacao.Visible = False
        End If
    End Sub

    Private Sub Relatorio()
        Try
            ' An unsaved record is saved first; if the ID is still not numeric, the save did not
            ' complete and no report is produced.
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Edit button means the form is in new or edit mode (modes 1 and 3
                    ' disable it), so changes may be pending. 36 is Yes/No with a question icon,
                    ' and 6 is Yes.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = 6 Then Gravar(0)
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter uses the launch number typed in ed_Lancamento.
            Variaveis.Ds_Formula_Relatorio = "{SEL_COMPRAS_COTACAO.CD_LANCAMENTO} = " & ed_Lancamento.Text
            Centra_Relatorio("rel_Compras_Cotacao.lay", "DADOS DA COTAÇÃO DE COMPRA.", "Relatório da Cotação de Compra", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            'Controle de Periodo Contabil 
            If Variaveis.Nr_Metodo_Periodo_Contabil = 0 Then
                If Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, ed_DtEmissao.Text) = True Then Exit Sub
            Else
                If Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, txt_DtLancamento.Text) = True Then Exit Sub
            End If
            ' The Edit-button guard runs after the period check, so a closed period stops here
            ' even when editing is allowed.
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            Me.AtribuirFocoPrimeiroCampoHabilitado()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A numeric ID means a stored record, which is reloaded and discards the edits;
            ' otherwise the form resets to a blank entry.
            If IsNumeric(lbl_ID.Text) Then
                Variaveis.Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                Novo(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            'Controle de Periodo Contabil
            If Variaveis.Nr_Metodo_Periodo_Contabil = 0 Then
                ' The same period rule as Alterar applies: method 0 uses the emission date, others
                ' the launch date.
                If Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, ed_DtEmissao.Text) = True Then Exit Sub
            Else
                If Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, txt_DtLancamento.Text) = True Then Exit Sub
            End If
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) Then
                ' 292 is Yes/No with a question icon and No as the default button; answering No
                ' (7) aborts.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Centro_Custo.Text & "?", 292, My.Application.Info.Title) = 7 Then Exit Sub
                Loading_Inicia(False)
                Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_ID = " & CLng(lbl_ID.Text) & ")")

                ' The current row index steps back one before the item list is refreshed, to
                ' account for the deleted row.
                Linha_Atual = Linha_Atual - 1
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", 292, My.Application.Info.Title) = 7 Then Exit Sub
            End If
            ' Totals are recalculated and the form is reset by both branches, whether a stored row
            ' was deleted or an unsaved entry was abandoned.
            Carrega_Totais_Itens()
            Novo(2)
            Me.AtribuirFocoPrimeiroCampoHabilitado()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
