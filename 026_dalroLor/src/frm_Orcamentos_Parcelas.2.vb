' Partial form class for budget installments: it loads the user's permissions for this form, sets
' button icons, switches buttons and fields between modes, prints the budget report, and starts or
' cancels edits. TbPermissoes is the shared state. Get_Permissao_User_OLD fills it, and
' Controla_Botoes, Relatorio and Alterar read its Select_, Update_, Insert_ and Delete_ fields, so
' it must be open on a current row before they run. Controla_Botoes mode 1 clears the screen for a
' new entry, mode 3 opens it for editing, and mode 4 shows a saved record read-only and logs field
' changes. Alterar and Cancelar both end by moving into one of these modes.
Partial Public Class frm_Orcamentos_Parcelas
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            '------------------------------------------------------------------
            '
            ' 1) Carrega a Tabela de Permissoes por Usuario x Formulario

            st_Status.Text = "Carregando tabela de permissões deste formulário ao usuário"
            ' DoEvents lets the status text repaint before the query runs.
            System.Windows.Forms.Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is set before the recordset is opened below.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' A row comes back only if this user has a permission entry for a form whose
                ' Ds_Formulario equals this form's Name. Renaming the form therefore changes which
                ' permissions are found.
                Dim SQL As String = "SELECT tb_permissoes_usuarios.Cd_Permissao_Usuario," & _
                                    "       tb_permissoes_formularios.Ds_Formulario," & _
                                    "       tb_permissoes_usuarios.Cd_Usuario," & _
                                    "       tb_permissoes_usuarios.Select_," & _
                                    "       tb_permissoes_usuarios.Update_," & _
                                    "       tb_permissoes_usuarios.Insert_," & _
                                    "       tb_permissoes_usuarios.Delete_," & _
                                    "       tb_modulos.Nm_Modulo " & _
                                    "FROM    tb_modulos INNER JOIN " & _
                                    "        tb_permissoes_formularios ON tb_modulos.Cd_Modulo = tb_permissoes_formularios.Cd_Modulo INNER JOIN " & _
                                    "        tb_permissoes_usuarios ON tb_permissoes_formularios.Cd_Permissao_Formulario = tb_permissoes_usuarios.Cd_Permissao_Formulario " & _
                                    "WHERE   tb_permissoes_formularios.Ds_Formulario = '" & Me.Name & "' AND tb_permissoes_usuarios.Cd_Usuario=" & Codigo_Usuario
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)

                Dim SAux As String = String.Empty

                '------------------------------------------------------------------------------------------------
                '
                ' Se nao tem nenhum privilegio entao indica no titulo do formulario
                ' SELECT tb_permissoes_usuarios.Cd_Permissao_Usuario,    0
                '        tb_permissoes_formularios.Ds_Formulario,        1
                '        tb_permissoes_usuarios.Cd_Usuario,              2
                '        tb_permissoes_usuarios.Select_,                 3
                '        tb_permissoes_usuarios.Update_,                 4
                '        tb_permissoes_usuarios.Insert_,                 5
                '        tb_permissoes_usuarios.Delete_,                 6
                '        tb_modulos.Nm_Modulo                            7
                '
                If TbPermissoes.Fields("Select_").Value = False And TbPermissoes.Fields("Update_").Value = False And TbPermissoes.Fields("Insert_").Value = False Then
                    ' Only Select_, Update_ and Insert_ are tested, so a user with just Delete_
                    ' still gets the suffix. Each call appends the suffix again, so two calls add
                    ' it twice.
                    Me.Text = Me.Text & " - Sem Privilégios"
                End If

            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Erro Ocorrido em: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            ' The navigation bar uses the main form's image list directly, so both show the same
            ' icons.
            Nav_Bar.ImageList = frm_Principal.img_Menus

            ' The numbers are positions in frm_Principal.img_Menus, so reordering that list
            ' changes these buttons' icons.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_GerarParcelas.Image = frm_Principal.img_Menus.Images(11)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Erro Ocorrido em: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Comando picks the screen mode: 1 is new entry or cancel, 3 is editing, and 4 is showing a
    ''' saved record. Any other value only refreshes the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            '
            ' Comando
            '
            ' 1 - Nvego ou cancelei
            ' 3 - Incluindo/Alterando
            ' 4 - Edição


            st_Status.Text = "Habilita/Desabilita botões de comando"
            System.Windows.Forms.Application.DoEvents()
            ' Without Select_, Update_ or Insert_, fields are locked and the edit buttons are
            ' disabled whatever Comando is. Delete_ alone is not enough, and btn_Cancelar is left
            ' as it was.
            If TbPermissoes.Fields("Select_").Value = False And _
               TbPermissoes.Fields("Update_").Value = False And _
               TbPermissoes.Fields("Insert_").Value = False Then

                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1 ' Inativo
                        ' In mode 1 the Select_ flag alone decides whether fields are editable and
                        ' Salvar and Excluir are usable.
                        If TbPermissoes.Fields("Select_").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Both snapshots shrink to one element, so the next mode 4 call skips the
                        ' change log and only stores a baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Clearing the installment number marks the screen as unsaved; Cancelar
                        ' relies on this through its IsNumeric test.
                        ed_NrParcela.Text = ""
                        Formata_Campos()
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 ' Editando
                        ' Without Update_, mode 3 leaves every field and button as it was.
                        If TbPermissoes.Fields("Update_").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("Delete_").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        '
                        ' Edição
                        '
                        Habilita_Campo(2, Me)
                        ' In mode 4, Novo follows Select_ and Editar follows Update_. Salvar,
                        ' Excluir and Cancelar are always off here.
                        If TbPermissoes.Fields("Select_").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("Update_").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        '
                        ' Limpa a mensagem de erro do formulario
                        '
                        frm_Principal.ErrorProvider.Clear()
                        '
                        '  Guarda os valores anteriores dos campos
                        '
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Example: after mode 1, Vetor_Dados_Anterior has length 1, so the first
                        ' mode 4 call only takes a snapshot. A later mode 4 call compares the new
                        ' snapshot with that one and logs it under lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            ' The status text is cleared only on success; after an exception the last message
            ' stays.
            st_Status.Text = vbNullString

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Erro Ocorrido em: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub Relatorio()

        Try

            ' An unsaved budget is saved first. If there is still no numeric budget number after
            ' that, no report is made.
            If Not IsNumeric(ed_Orcamento.Text) Then
                Call Gravar(0)
                If Not IsNumeric(ed_Orcamento.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("Update_").Value = True Then
                If Not btn_Editar.Enabled Then
                    If MsgBox("Deseja Atualizar os dados deste Lançamento ANTES da Impressão??", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Gerando relatório"
            System.Windows.Forms.Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter is the budget code, so the report covers the whole budget, not
            ' just this installment.
            Ds_Formula_Relatorio = "{View_Orcamentos.Cd_Orcamento}=" & ed_Orcamento.Text
            Centra_Relatorio("View_Orcamentos", "Relatório de Orçamentos", "", Nothing)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Erro Ocorrido em: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' frm_Chamou_Parcelas picks which parent form's status and due date are checked. Any
            ' other value skips both checks.
            Select Case frm_Chamou_Parcelas
                Case "frm_Orcamentos"
                    ' A budget with status 2 cannot have its installments edited; the message is
                    ' shown and the edit stops.
                    If frm_Orcamentos.ed_Status.Text = 2 Then
                        Dim Msg As MsgBoxResult = MsgBox("Orçamento nr." & ed_Orcamento.Text & " concretizado, a(s) parcela(s) que estiver(em) vencida(s) podem ser pagas!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Exit Sub
                    Else
                        ' If Get_Lancamento_Vencido returns True for the parent's due date,
                        ' editing is refused.
                        If Get_Lancamento_Vencido(frm_Orcamentos.txt_DtVencimento.Text, Me, True, False) = True Then
                            Exit Sub
                        End If
                    End If
                Case "frm_Orcamentos_Balcao"
                    If frm_Orcamentos_Balcao.ed_Status.Text = 2 Then
                        Dim Msg As MsgBoxResult = MsgBox("Orçamento nr." & ed_Orcamento.Text & " concretizado, a(s) parcela(s) que estiver(em) vencida(s) podem ser pagas!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Exit Sub
                    Else
                        If Get_Lancamento_Vencido(frm_Orcamentos_Balcao.txt_DtVencimento.Text, Me, True, False) = True Then
                            Exit Sub
                        End If
                    End If
            End Select

            ' Editar is enabled only in mode 4 for users with Update_, so this stops edits from
            ' any other mode.
            If Not btn_Editar.Enabled Then
                Exit Sub
            End If

            ' Verifica_Dias_Alterar_Dados checks the record's registration date and can refuse the
            ' edit.
            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            ' Focus is set only when the field is enabled, because focusing a disabled control
            ' does nothing.
            If txt_VlParcela.Enabled Then
                txt_VlParcela.Focus()
            End If
            st_Status.Text = vbNullString

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Erro Ocorrido em: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' A saved installment is reloaded through Localizar with its number, which drops the
            ' edits. An unsaved screen is reset with Type_Cast and mode 1 instead.
            If IsNumeric(ed_NrParcela.Text) Then
                Codigo_Pesquisado = ed_NrParcela.Text
                Call Localizar()
            Else
                '
                ' Carrega Dados Originais
                '
                Type_Cast(Me)
                '
                ' Controla os botões de comando
                '
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Erro Ocorrido em: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub
End Class
