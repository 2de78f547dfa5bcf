' Sets up the issued-cheques form's toolbar and field states from the current user's permission
' row. Get_Permissao_User_OLD opens that row into TbPermissoes. Controla_Botoes reads its
' X_INCLUIR, X_EXCLUIR and X_ALTERAR fields, so the recordset must already be open on a row before
' it runs. Controla_Botoes also keeps two snapshots of the screen's values, Vetor_Dados_Anterior
' and Vetor_Dados_Atual, which it compares to record change history. Each routine reports its
' errors through Trata_Erros instead of rethrowing them.
Imports ADODB

Partial Public Class frm_Financeiro_Cheques_Emitidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens this form's permission row for the current user into TbPermissoes, and appends a
    ''' read-only marker to the caption when all three rights are False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' The row is matched on both the form's Name and the user code, so renaming the form
            ' changes which permission row is found.
            Dim mySql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, mySql)
            mySql = String.Empty
            ' If no row matches, reading the fields fails and the Catch below reports it.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The icons are picked by fixed positions in the main form's shared image list, so that list's
    ''' order must stay in step with these indexes; an index past its end raises and is reported.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            btn_Copia_Cheque.Image = frm_Principal.img_Menus.Images.Item(31)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando picks the mode: 1 prepares a blank record with defaults, 3 unlocks the loaded record
    ''' for editing, and 4 returns to browsing and records history. Any other value only updates the
    ''' status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' A user with none of the three rights gets locked fields whatever Comando is.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case Is = 1

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Call Configura_Campos(Me)
                        ' Shrinking both snapshots to one element makes mode 4's Length > 1 test
                        ' skip the history write after a new record is saved.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        txt_Filial.Text = Codigo_Filial
                        ' The Validating handler is called directly so the branch's details load
                        ' as if the user had typed the code. The event args are discarded, so a
                        ' Cancel set by the handler has no effect.
                        Dim e As New System.ComponentModel.CancelEventArgs
                        txt_Filial_Validating(Me, e)
                        txt_DtLancamento.Text = Busca_DataHora_Servidor(1)

                        txt_DtBomPara.Text = Busca_DataHora_Servidor(1)
                        ' A new cheque starts unsettled, so the settlement date is locked and
                        ' greyed.
                        txt_DtBaixa.Enabled = False
                        lab_DtBaixa.Enabled = False
                        txt_DtBaixa.BackColor = System.Drawing.SystemColors.ButtonFace

                        ' Each default is applied only when it is numeric, so an unset default
                        ' leaves the field as Configura_Campos prepared it.
                        If IsNumeric(Cod_Conta_Corrente_Padrao) = True Then
                            txt_Conta_Corrente.Text = Cod_Conta_Corrente_Padrao
                            lbl_Conta_Corrente.Text = Ds_Conta_Corrente_Padrao
                        End If
                        If IsNumeric(Cod_Conta_Corrente_TRF_Padrao) = True Then
                            txt_Conta_Corrente_Transferencia.Text = Cod_Conta_Corrente_TRF_Padrao
                            lbl_Conta_Corrente_Transferencia.Text = Ds_Conta_Corrente_TRF_Padrao
                        End If
                        If IsNumeric(Cod_Historio_Padrao) = True Then
                            txt_Historico.Text = Cod_Historio_Padrao
                            lbl_Historico.Text = Ds_Historio_Padrao
                        End If

                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    Case Is = 3

                        ' Without the alter right, mode 3 leaves every control as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            ' Index 0 of cmb_Baixado is treated as not settled, so the settlement
                            ' date is cleared and locked. Any other choice unlocks it.
                            If Me.cmb_Baixado.SelectedIndex = 0 Then
                                txt_DtBaixa.Enabled = False
                                lab_DtBaixa.Enabled = False
                                txt_DtBaixa.Text = ""
                                txt_DtBaixa.BackColor = System.Drawing.SystemColors.ButtonFace
                            Else
                                txt_DtBaixa.Enabled = True
                                lab_DtBaixa.Enabled = True
                                txt_DtBaixa.BackColor = System.Drawing.SystemColors.Window
                            End If

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case Is = 4
                        Call Habilita_Campo(2, Me)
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
                        ' The current screen values are captured before the comparison. Example:
                        ' after a record is loaded and mode 4 has run, Anterior holds its values.
                        ' Editing and returning to mode 4 then compares the new snapshot against
                        ' it and writes the history.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_CHEQUES_EMITIDOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The saved snapshot becomes the baseline for the next edit.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
