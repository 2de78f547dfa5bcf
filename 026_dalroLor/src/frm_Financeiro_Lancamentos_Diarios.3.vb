' Governs the daily current-account entry form's field and button states and runs its print, edit,
' cancel and delete actions. Controla_Botoes is the hub: Cancelar calls it with 1 for a blank new
' entry, and Alterar calls it with 3 to unlock a loaded entry. Mode 4 shows an entry read-only and
' records differences between two screen snapshots. The methods share the TbPermissoes rights
' record, the Vetor_Dados_Atual and Vetor_Dados_Anterior snapshots and the X_Conciliado flag.
' lbl_Cod holds the entry code, and a non-numeric value there is treated as an entry not yet
' saved.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Financeiro_Lancamentos_Diarios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 1 prepares a new entry, 3 unlocks the current one for editing and 4 shows it
    ''' read-only; any other value changes only the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            ' With none of the include, delete or alter rights, fields and buttons are locked
            ' whatever Comando asks for; btn_Cancelar is left as it was.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' Without the include right the new-entry screen stays locked, yet
                        ' Cancelar is still enabled so the user can leave it.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Configura_Campos(Me)
                        ' Resizing to one element resets both snapshots, so mode 4 skips the audit
                        ' write until a real previous snapshot exists.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' A new entry starts unreconciled, so Alterar's reconciliation check
                        ' cannot block it.
                        X_Conciliado = False
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."

                        'Filial
                        txt_Filial.Text = Codigo_Filial
                        ' The validating handler is called directly with a fresh CancelEventArgs
                        ' so the branch lookup runs as if the user had typed the code; the Cancel
                        ' result is not checked.
                        Dim e As New System.ComponentModel.CancelEventArgs
                        txt_Filial_Validating(Me, e)

                        txt_DtLancamento.Text = Busca_DataHora_Servidor(1)
                        txt_DtContabil.Text = Busca_DataHora_Servidor(1)
                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    ' If the alter right is missing, Case 3 changes nothing and the screen keeps
                    ' its previous state.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Configura_Campos(Me)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' The current screen is captured, compared with the previous capture and
                        ' logged against lbl_Cod. The current capture then becomes the previous
                        ' one, so the next save is compared with this state.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me,
                    "TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS",
                    lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An unsaved entry is saved first, and if lbl_Cod is still not numeric afterwards (the save
    ''' did not produce a code) no report is opened.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Editar button means the entry is being edited, so the user is
                    ' offered a save; style 36 is Yes/No with a question icon and result 6 is Yes.
                    If (btn_Editar.Enabled = False) Then
                        If MsgBox("Salvar Registro?", 36, My.Application.Info.Title) = 6 Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            'Cabeca relatorio
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS.CD_LANCAMENTO} = " & lbl_Cod.Text
            Centra_Relatorio("rel_Financeiro_Lancamentos_Diarios.lay", "DADOS DO LANÇAMENTO.", "Relatório de Lançamentos Diários", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The guards run cheapest first: button state, registration date, closed accounting
            ' period (True blocks), reconciliation, then the allowed-days window. Edit mode is
            ' entered only when all of them pass.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If
            If Not Verificar_Alterar(lbl_DtCadastro.Text) Then Exit Sub

            If Get_Situacao_Periodo_Contabil_Fiscal(CInt(Codigo_Empresa), CInt(txt_Filial.Text), txt_DtLancamento.Text) Then Exit Sub

            ' When Codigo_Usuario is 0 the reconciliation block is skipped.
            If Codigo_Usuario <> 0 Then
                'Verificar se o lancamento ja foi conciliado
                If X_Conciliado = True Then
                    MsgBox("Lançamento já está Conciliado! Impossível Fazer Alterações.", 48, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            'Verifica os dias permitidos para alterar dados do sistema.
            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then
                Exit Sub
            End If
            Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

            ' This is only a warning after edit mode is already on. It looks for manual accounting
            ' entries of origin 2 or 3 with the same code, and the default of 0 covers the case
            ' where no row is found.
            If retornarValorConsulta(Of Long)($"SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = {lbl_Cod.Text} AND X_CONTABILIZACAO_MANUAL = 1 AND (CD_ORIGEM = 2 OR CD_ORIGEM = 3)", 0L, False) > 0 Then
                MsgBox("Existem lançamentos contábeis para o registro atual, atentar as alterações realizadas.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A saved entry is reloaded through Localizar, which discards unsaved edits. Otherwise
            ' the form is cleared back to a new entry with the foreign-currency value fields
            ' disabled.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text()
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
                txtVlTituloMoedaEntrada.Enabled = False
                lablVlTituloMoedaEntrada.Enabled = False
                txtVlTituloMoedaSaida.Enabled = False
                lablVlTituloMoedaSaida.Enabled = False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            ' A closed accounting period blocks both deleting and discarding.
            If Get_Situacao_Periodo_Contabil_Fiscal(CInt(Codigo_Empresa), CInt(txt_Filial.Text), txt_DtLancamento.Text) Then Exit Sub

            If IsNumeric(lbl_Cod.Text) Then
                ' Adding 256 makes No the default button, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Lançamento : " & lbl_Cod.Text & "?", 36 + 256, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Loading_Inicia(False)

                ' Dependent rows (attached documents, then split costs of origin 5 created by this
                ' entry) are removed before the entry row itself.
                Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" & Me.Name & "' AND CD_REFERENCIA = " & lbl_Cod.Text & ")")

                'Apaga custos desdobrados oriundos do lancamento
                Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ") AND (CD_ORIGEM = 5)")

                Deleta_Dados("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")

            Else
                ' For an entry that was never saved nothing is deleted; the user only confirms
                ' abandoning it.
                If MsgBox("Cancelar Cadastro?", 36 + 256, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Both paths end by resetting the form to a blank state with Novo(2).
            Novo(2)
            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
