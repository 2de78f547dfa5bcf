' Drives an order's installment screen: it switches the fields and toolbar buttons between new,
' edit and browse states, and it handles editing, cancelling, deleting and printing an
' installment. Controla_Botoes is the hub. Alterar, Cancelar and the Novo call in Excluir all pass
' through it, and its browse state (command 4) records a snapshot of the screen. That snapshot is
' compared with the previous one to log changes. The screen depends on the order form that opened
' it, named in frm_Chamou_Parcelas. From that form it reads the currency field, the invoice total
' and the payment terms, so each caller-dependent step branches on that name.
Partial Public Class frm_Pedidos_Parcelas
    Inherits System.Windows.Forms.Form

    ' Novo command that neither prompts to save (0) nor closes the recordset (2).
    Private Enum TipoCarga As Byte
        Nao_Limpa_Form = 1
    End Enum

    ' Habilita_Campo modes: 1 edit, 2 read-only.
    Private Enum TipoCampo As Byte
        PreenchimentoForcado = 1
        NaoEditavel = 2
    End Enum
    ' Installment number and value passed to Atualiza_Valor_Parcelas when all installments are recalculated.
    Private Const Glb_Abrir_Tabela_Apenas_Uma As String = "0"

    ''' <summary>
    ''' Sets field editability and button states for a command: 1 new record, 2 waiting for the
    ''' user, 3 edit, 4 browse. Commands 2 and any unlisted value leave the buttons as they are.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = Descricoes.St_Principal_Status_Aguarde

            Application.DoEvents()

            ' A user with none of the three permissions gets a read-only screen whatever the
            ' command is, including 4, so no snapshot is captured or logged for them.
            If TbPermissoes.Fields("Incluir").Value = False And TbPermissoes.Fields("Excluir").Value = False And TbPermissoes.Fields("Alterar").Value = False Then
                Habilita_Campo(TipoCampo.NaoEditavel, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1      ' NOVO REGISTRO
                        If TbPermissoes.Fields("Incluir").Value = True Then
                            Habilita_Campo(TipoCampo.PreenchimentoForcado, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(TipoCampo.NaoEditavel, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Each array now holds one element (Length 1), so the Length > 1 test in
                        ' the browse path skips logging on the first capture after a new record
                        ' and only stores it as the baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The foreign-currency value is editable only when the calling form's
                        ' currency field holds a number. A caller name not listed here leaves the
                        ' field's state unchanged.
                        Select Case frm_Chamou_Parcelas
                            Case "frm_Pedidos"
                                If IsNumeric(frm_Pedidos.txt_Moeda.Text) Then
                                    txt_VlParcela_Moeda.Enabled = True
                                    lab_VlParcela_Moeda.Enabled = True
                                Else
                                    txt_VlParcela_Moeda.Enabled = False
                                    lab_VlParcela_Moeda.Enabled = False
                                End If

                            Case "frm_Pedidos_Rapido"
                                If IsNumeric(frm_Pedidos_Rapido.txt_Moeda.Text) Then
                                    txt_VlParcela_Moeda.Enabled = True
                                    lab_VlParcela_Moeda.Enabled = True
                                Else
                                    txt_VlParcela_Moeda.Enabled = False
                                    lab_VlParcela_Moeda.Enabled = False
                                End If

                            Case "frm_Pedidos_Balcao"
                                If IsNumeric(frm_Pedidos_Balcao.txt_Moeda.Text) Then
                                    txt_VlParcela_Moeda.Enabled = True
                                    lab_VlParcela_Moeda.Enabled = True
                                Else
                                    txt_VlParcela_Moeda.Enabled = False
                                    lab_VlParcela_Moeda.Enabled = False
                                End If
                        End Select

                        ' Blanking the installment number marks the record as new, which Excluir
                        ' later rejects as an invalid installment.
                        ed_NrParcela.Text = ""
                        Formata_Campos()
                        Carrega_Dados_Cabecalho()

                        ' LIMPA O PROVEDOR DE ERROS APÓS CLICAR NO BOTÃO NOVO
                        frm_Principal.ErrorProvider.Clear()

                    Case 2      ' AGUARDA PREENCHIMENTO OU SELEÇÃO DE OPÇÃO DO USUÁRIO

                    Case 3      ' ESTADO DE EDIÇÃO DE REGISTRO
                        ' Without the edit permission, command 3 changes nothing and the buttons
                        ' keep their previous state.
                        If TbPermissoes.Fields("Alterar").Value = True Then
                            Habilita_Campo(TipoCampo.PreenchimentoForcado, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("Excluir").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                            Select Case frm_Chamou_Parcelas
                                Case "frm_Pedidos"
                                    If IsNumeric(frm_Pedidos.txt_Moeda.Text) Then
                                        txt_VlParcela_Moeda.Enabled = True
                                        lab_VlParcela_Moeda.Enabled = True
                                    Else
                                        txt_VlParcela_Moeda.Enabled = False
                                        lab_VlParcela_Moeda.Enabled = False
                                    End If

                                Case "frm_Pedidos_Rapido"
                                    If IsNumeric(frm_Pedidos_Rapido.txt_Moeda.Text) Then
                                        txt_VlParcela_Moeda.Enabled = True
                                        lab_VlParcela_Moeda.Enabled = True
                                    Else
                                        txt_VlParcela_Moeda.Enabled = False
                                        lab_VlParcela_Moeda.Enabled = False
                                    End If

                                Case "frm_Pedidos_Balcao"
                                    If IsNumeric(frm_Pedidos_Balcao.txt_Moeda.Text) Then
                                        txt_VlParcela_Moeda.Enabled = True
                                        lab_VlParcela_Moeda.Enabled = True
                                    Else
                                        txt_VlParcela_Moeda.Enabled = False
                                        lab_VlParcela_Moeda.Enabled = False
                                    End If
                            End Select
                        End If

                    ' Command 4 is the only way into the browse block, because every other path
                    ' falls through to the GoTo below it.
                    Case 4
                        GoTo Ativar_Botoes
                End Select

                ' Skips the browse block for commands 1 to 3, so those states never capture or log
                ' a screen snapshot.
                GoTo Desativar_Recursos

Ativar_Botoes:

                ' HABILITA CAMPOS PARA NAVEGAÇÃO ENTRE OS REGISTROS
                Habilita_Campo(TipoCampo.NaoEditavel, Me)

                ' CONTROLA BOTÕES DE NAVEGAÇÃO
                If TbPermissoes.Fields("Incluir").Value = True Then
                    btn_Novo.Enabled = True
                Else
                    btn_Novo.Enabled = False
                End If

                btn_Salvar.Enabled = False

                If TbPermissoes.Fields("Alterar").Value = True Then
                    btn_Editar.Enabled = True
                Else
                    btn_Editar.Enabled = False
                End If

                btn_Excluir.Enabled = False
                btn_Cancelar.Enabled = False

                ' LIMPA ERRORPROVIDER
                frm_Principal.ErrorProvider.Clear()

                ' REGISTRA AS ALTERAÇÕES DOS DADOS DA TELA
                Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                ' Changes are logged only against a real earlier snapshot. With the previous array
                ' of length 1 from a reset, the comparison is skipped.
                If Vetor_Dados_Anterior.Length > 1 Then
                    Grava_Vetor_Dados_Tela(Me, Informacoes.Caminho_Cliente, lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                End If

                ' The current snapshot becomes the baseline that the next browse transition
                ' compares against.
                Vetor_Dados_Anterior = Vetor_Dados_Atual

Desativar_Recursos:

            End If

            st_Status.Text = Descricoes.St_Principal_Status_Pronto

        Catch ex As Exception
            ' The error text carries the failing method's name so the handler can report where it
            ' happened.
            Trata_Erros((ex.Message + Mensagens.ErrorMethod) & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the installments of the current order, saving first when needed.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' An order without a number is saved first. If the field is still not numeric after
            ' Gravar, the save produced no order, and the report is abandoned.
            If Not IsNumeric(ed_Pedido.Text) Then
                Gravar(0)

                If Not IsNumeric(ed_Pedido.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("Alterar").Value = True Then
                    ' With the edit permission, a disabled Edit button means the screen is in the
                    ' new or edit state (commands 1 and 3 disable it), so unsaved changes may
                    ' exist.
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Os dados foram alterados. Deseja gravar as alterações?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = Descricoes.St_Principal_Status_Aguarde
            Application.DoEvents()

            ' The print settings form is shown before the report is opened.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter is the resource text followed by the order number, so it selects
            ' only this order's installments.
            Ds_Formula_Relatorio = My.Resources.Rs_Parcela_Pedido & ed_Pedido.Text

            Centra_Relatorio(Relatorio_Invoice, Descricoes.Toolbar_btn_Relatorio_Descricao, Informacoes.Toolbar_btn_Relatorio_ToolTip, Nothing)

        Catch ex As Exception
            Trata_Erros((ex.Message + Mensagens.ErrorMethod) & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Switches an existing installment into edit mode after several guards.
    ''' </summary>
    Private Sub Alterar()
        Try
            frm_Principal.st_Status.Text = Descricoes.St_Principal_Status_Desbloqueando
            Application.DoEvents()

            ' Editing is refused while a finalization is running.
            If X_Finalizacao Then
                MsgBox("Operação de finalização em andamento." + vbCrLf + _
                       "Não é possível alterar os dados neste momento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub
            End If

            ' A disabled Edit button means the screen is already editing or the user lacks the
            ' permission, so there is nothing to do.
            If Not btn_Editar.Enabled Then
                Exit Sub
            End If

            ' Verifica_Dias_Alterar_Dados checks the record's registration date and can block the
            ' edit.
            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then
                Exit Sub
            End If

            Controla_Botoes(3)

            ' When both value fields are enabled, the second Focus call wins, so the currency
            ' value field ends up focused.
            If txt_VlParcela.Enabled Then
                txt_VlParcela.Focus()
            End If

            If txt_VlParcela_Moeda.Enabled Then
                txt_VlParcela_Moeda.Focus()
            End If

            st_Status.Text = Descricoes.St_Principal_Status_Pronto

        Catch ex As Exception
            Trata_Erros((ex.Message + Mensagens.ErrorMethod) & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        Finally
            ' Runs on every exit path, including the early Exit Sub guards, so the main form's
            ' status never stays at the unlocking message.
            frm_Principal.st_Status.Text = Descricoes.St_Principal_Status_Pronto
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' An existing instalment is reloaded from the database by its id. Without one the
            ' form returns to the new-record state.
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()

            Else
                ' After Type_Cast, command 1 puts the form back into the new-record state.
                Type_Cast(Me)

                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros((ex.Message + Mensagens.ErrorMethod) & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the displayed installment of the current order, then reloads the installments and
    ''' recalculates them.
    ''' </summary>
    Private Sub Excluir()
        Try
            ' The Delete button's enabled state acts as the permission and state gate.
            If Not btn_Excluir.Enabled Then
                Exit Sub
            End If

            ' A new record has a blank installment number, so there is nothing to delete.
            If Not IsNumeric(ed_NrParcela.Text) Then
                MsgBox(Mensagens.PA_Campo_Invalido & " Parcela." & vbCrLf & _
                       Mensagens.ET_Operacao_Abortada, MsgBoxStyle.Critical, My.Application.Info.Title)

                Exit Sub

            Else
                st_Status.Text = Descricoes.St_Principal_Status_Deletando
                Application.DoEvents()

                If IsNumeric(ed_NrParcela.Text) Then
                    ' DefaultButton2 makes No the default answer, so pressing Enter does not
                    ' delete.
                    If MsgBox("Confirma a exclusão da Parcela..: " & ed_NrParcela.Text & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If

                    Loading_Inicia(False)

                    ' Val converts the leading numeric part of each field, for example "15" gives
                    ' 15, so the statement is built from numbers rather than raw text. The delete
                    ' matches on both the order and the installment number.
                    Deleta_Dados(Informacoes.Caminho_Cliente, "delete from PEDIDOS_PARCELAS " & _
                                                                "where PD_PEDIDO = " & CStr(Val(ed_Pedido.Text)) & _
                                                                "   and CLPA_NRPARCELA = " & CStr(Val(ed_NrParcela.Text)) & ";")

                    ' Linha_Atual is stepped back by one after its row is removed.
                    Linha_Atual = Linha_Atual - 1

                    ' The remaining installments are renumbered before the list is reloaded.
                    Atualiza_Numero_Parcelas()

                Else
                    If MsgBox("Confirma a exclusão total das Parcelas deste Pedido?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            ' The grid is reloaded before recalculation so Atualiza_Valor_Parcelas works on the
            ' remaining installments.
            Carrega_Dat_Parcelas()

            ' Recalculation uses the calling form's invoice total and payment terms. A caller name
            ' not listed here skips the recalculation.
            Select Case frm_Chamou_Parcelas
                Case "frm_Pedidos"
                    Atualiza_Valor_Parcelas(Me, ed_Pedido.Text, Glb_Abrir_Tabela_Apenas_Uma, frm_Pedidos.ed_VlTotalNF.Text, Glb_Abrir_Tabela_Apenas_Uma, dgv_Detalhamento, st_Status, True, frm_Pedidos.txt_FrPagto.Text)

                Case "frm_Pedidos_Rapido"
                    Atualiza_Valor_Parcelas(Me, ed_Pedido.Text, Glb_Abrir_Tabela_Apenas_Uma, frm_Pedidos_Rapido.ed_VlTotalNF.Text, Glb_Abrir_Tabela_Apenas_Uma, dgv_Detalhamento, st_Status, True, frm_Pedidos_Rapido.txt_FrPagto.Text)

                Case "frm_Pedidos_Balcao"
                    Atualiza_Valor_Parcelas(Me, ed_Pedido.Text, Glb_Abrir_Tabela_Apenas_Uma, frm_Pedidos_Balcao.ed_VlTotalNF.Text, Glb_Abrir_Tabela_Apenas_Uma, dgv_Detalhamento, st_Status, True, frm_Pedidos_Balcao.txt_FrPagto.Text)
            End Select

            ' Totals are reloaded after the recalculation so they reflect the new installment
            ' values.
            Carrega_Totais_Parcelas()

            ' Returns to a new-record entry without clearing the form.
            Novo(TipoCarga.Nao_Limpa_Form)

            ' As in Alterar, the currency field receives focus last when both fields are enabled.
            If txt_VlParcela.Enabled Then
                txt_VlParcela.Focus()
            End If

            If txt_VlParcela_Moeda.Enabled Then
                txt_VlParcela_Moeda.Focus()
            End If

            st_Status.Text = Descricoes.St_Principal_Status_Pronto

        Catch ex As Exception
            Trata_Erros((ex.Message + Mensagens.ErrorMethod) & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
