' Runs the additional-data form for a branch through three states: a blank new record, editing an
' existing record, and viewing it after a load or save. Novo, Alterar, Cancelar and Excluir all
' end in Controla_Botoes, which enables buttons and fields from the X_INCLUIR, X_ALTERAR and
' X_EXCLUIR flags of TbPermissoes. Cancelar with a numeric code reloads the record through
' Localizar instead. The arrays Vetor_Dados_Atual and Vetor_Dados_Anterior hold snapshots of the
' screen, and view mode compares them to log changes. Each routine sends any exception to
' Trata_Erros, tagged with its own method name.
Partial Public Class frm_Filial_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 1 sets up a blank new record, 3 sets up editing and 4 sets up viewing; 2 has no
    ''' statements. A user with none of the three permissions gets locked fields and disabled
    ''' buttons whatever Comando is, and btn_Cancelar is not changed on that path.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        'Rotina para controlar a habilitação dos botões do menu
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the slower work below.
            Application.DoEvents()

            ' And does not short-circuit, so all three permission fields are read every time.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then 'Codigo maroto para permissão do botão novo
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1 'Configura
                        ' Habilita_Campo mode 1 is paired with Salvar enabled and mode 2 with it
                        ' disabled, so inclusion rights decide whether the blank record can be
                        ' typed into.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' ReDim to (0) leaves arrays of length 1. The Length > 1 test in mode 4
                        ' then fails for the first capture after a new record, so no change log is
                        ' written for it.
                        ReDim Me.Vetor_Dados_Atual(0)
                        ReDim Me.Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' These are the default values for the minimum-stock averaging months and
                        ' the maximum-stock index; the integers rely on implicit conversion to
                        ' text.
                        cmb_Media_Meses_Estoque_Minimo.Text = 3
                        cmb_Indice_Calcular_Estoque_Maximo.Text = 2

                        'Carrega Cód. Filial
                        If Cod_Filial > 0 Then
                            lbl_Cod.Text = Cod_Filial
                            lbl_Filial.Text = Desc_Filial
                        End If

                        'Configurações adicionais para Indústria Química
                        ' -------------------------------------------------------------------------------------------------------------------
                        If Cod_Tipo_Empresa = 3 Then
                            gb_Industria_Quimica.Enabled = True
                        Else
                            gb_Industria_Quimica.Enabled = False
                        End If

                        ' The "others" box starts disabled and empty; edit mode enables it only
                        ' for a non-zero cmb_Grupo_IX index.
                        txt_Grupo_Outros.Enabled = False
                        txt_Grupo_Outros.Text = ""

                        Formata_Campos()
                        ' Clears any validation icons left on the main form's shared
                        ' ErrorProvider.
                        frm_Principal.ErrorProvider.Clear()

                    ' Comando 2 falls through here and only resets the status text to "Pronto.".
                    Case 2
                    Case 3
                        ' Without X_ALTERAR, Comando 3 leaves every control as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                            'Configurações adicionais para Indústria Química
                            ' -------------------------------------------------------------------------------------------------------------------
                            If Cod_Tipo_Empresa = 3 Then
                                gb_Industria_Quimica.Enabled = True
                            Else
                                gb_Industria_Quimica.Enabled = False
                            End If

                            ' Index 0 clears the box and removes its error icon by passing an
                            ' empty message. Any other index, including -1 when nothing is
                            ' selected, enables the box.
                            If cmb_Grupo_IX.SelectedIndex = 0 Then
                                txt_Grupo_Outros.Enabled = False
                                txt_Grupo_Outros.Text = ""
                                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Outros, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            Else
                                txt_Grupo_Outros.Enabled = True
                            End If
                        End If

                    Case 4
                        ' Fields are locked; Novo and Editar follow the permissions, while Salvar,
                        ' Excluir and Cancelar are disabled.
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

                        Formata_Campos()

                        ' Takes a fresh snapshot of the screen values.
                        Me.Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Example: after Novo, Anterior has length 1, so nothing is logged. After
                        ' a load followed by a save, Anterior holds the earlier snapshot, so both
                        ' arrays are written against TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS, keyed
                        ' by the code label.
                        If Me.Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", lbl_Cod.Text, Me.Vetor_Dados_Atual, Me.Vetor_Dados_Anterior)
                        End If

                        ' This assigns the same array reference, so both fields share one array
                        ' until the next Carrega_Vetor_Dados_Tela or ReDim.
                        Me.Vetor_Dados_Anterior = Me.Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------

        Catch exc As Exception
            Call Trata_Erros(exc.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()

        'Rotina Escolhe o tipo do relatório e sua formulação.
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try

            ' Editar is disabled only during a new or edit state. In that case, a user who may
            ' alter is offered a save before the report opens.
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()            'Quarerex refresh na tela

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Cleared before the call, so the report receives an empty formula rather than
            ' whatever the shared variable last held.
            Ds_Formula_Relatorio = ""
            Call Centra_Relatorio("rel_Cereais_Tabela_PH.lay", "RELATÓRIO PH.", "Relatório de Tabela de PH", Nothing, "", 0)

        Catch exc As Exception
            Call Trata_Erros(exc.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request and is guarded by btn_Novo, with a save prompt when editing.
    ''' Comando 2 comes from Excluir and closes the data recordset. Any other value skips both
    ''' blocks. Every value then clears the form and sets up a blank record.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        'Rotina para criar um Novo Registro
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()            'Quarerex refresh na tela

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' State 1 is the open state of the recordset, so Close is only called on an open
                ' one.
                If Tb_DadosAdicionais.State = 1 Then Tb_DadosAdicionais.Close()
            End If

            ' Type_Cast runs before Controla_Botoes(1), so the defaults and labels set there are
            ' applied to the freshly reset form.
            Type_Cast(Me)
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------

        Catch exc As Exception
            Call Trata_Erros(exc.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()

        'Rotina de Alteração do Cadastro
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            ' Editar is enabled only in view mode with X_ALTERAR, so this guard blocks editing
            ' from any other state.
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            ' Focus is moved only when the field was enabled, because Controla_Botoes(3) may have
            ' left the fields locked.
            If txt_LimitePJ.Enabled = True Then txt_LimitePJ.Focus()
            frm_Principal.st_Status.Text = "Pronto."
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------

        Catch exc As Exception
            Call Trata_Erros(exc.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cancelar()

        'Rotina de Cancelar Operação
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            ' A numeric code means the record is saved. It is reloaded through Localizar using
            ' Codigo_Pesquisado, which discards the edits. An empty or non-numeric label resets
            ' the form to a blank new record instead.
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------

        Catch exc As Exception
            Call Trata_Erros(exc.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()

        'Rotina Múltipla de Exclusão de Dados
        '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Try
            ' The guard mirrors the button state, so keyboard or menu calls cannot delete while
            ' the button is disabled.
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()            'Quarerex refresh na tela

            If IsNumeric(lbl_Cod.Text) = True Then 'Opções para registro Salvo
                ' DefaultButton2 makes No the default answer. Answering No exits before anything
                ' is changed.
                If MsgBox("Confirma Exclusão dos Dados Adicionais da Entidade : " & lbl_Filial.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                ' The IsNumeric check above means the text joined into the CD_FILIAL filter is
                ' numeric.
                Call Deleta_Dados("TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "(CD_FILIAL = " & lbl_Cod.Text & ")")
            Else 'Opções para registro Novo.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Novo(2) skips the save prompt, closes the recordset and leaves a blank new form
            ' after either a deletion or a cancelled new record.
            Novo(2)

            If txt_LimitePJ.Enabled = True Then txt_LimitePJ.Focus()
            frm_Principal.st_Status.Text = "Pronto."
            '----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Catch exc As Exception
            Call Trata_Erros(exc.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
