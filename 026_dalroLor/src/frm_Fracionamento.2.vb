' Manages a production-fractioning record on a form, covering toolbar state, permission checks,
' editing, cancelling, deleting and printing. Get_Permissao_User_OLD fills the shared TbPermissoes
' recordset, and Controla_Botoes, Relatorio and other methods read its X_INCLUIR, X_ALTERAR and
' X_EXCLUIR flags. Controla_Botoes acts as the mode switch: 1 prepares a new record, 3 enters
' editing and 4 locks the screen and records field changes. lbl_Cod holding a number marks a
' record that has been saved, and Relatorio, Cancelar and Excluir branch on that test.
Imports MRG.Controls.UI
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD
Imports System.Linq

Partial Public Class frm_Fracionamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the current user's permission row for this form into TbPermissoes. The button logic
    ''' elsewhere reads the same recordset, so it must be loaded before Controla_Botoes runs. When
    ''' all three flags are False, the form caption gets a read-only suffix.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Dim Sql As String

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the blocking database call.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') " & _
                      "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                ' Passes the method name and form name so that Abrir_RecordSet can identify the
                ' caller. The recordset stays bound to CnBanco with a client-side cursor.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, 0, TbPermissoes, Sql)

                Sql = String.Empty

                If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch Err As Exception

            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
            Exit Function

        End Try

    End Function

    ''' <summary>
    ''' Assigns toolbar icons by position in the main form's shared image list, so the indices must
    ''' match that list's order. If an index fails, the catch ends the method, and the buttons after
    ''' it keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)
            btn_CancelaOP.Image = frm_Principal.img_Menus.Images(22)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)

        Catch Err As Exception

            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' Sets the toolbar and field state for a mode. 1 means new record, 3 means edit and 4 means
    ''' locked after saving or loading. Case 5 changes nothing. A user with none of the three
    ''' permissions always gets the locked layout, whatever the Comando value.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Verifica se o usuário tem acesso a esta tela...
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' Mode 1 falls back to locked fields when inclusion is not allowed, but it still
                ' fills in a fresh code, the date, the branch and the status.
                Select Case Comando
                    Case 1

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me) 'Trava todos os campos na TAB
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinks both snapshots to one element, so the next Case 4 will not write
                        ' a change history for a record that has only just been created.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Proposes the next fractioning code from TBL_FRACIONAMENTO_PRODUCAO
                        ' before the record is saved.
                        txt_Codigo.Text = Busca_MaxItem("CD_FRACIONAMENTO", "TBL_FRACIONAMENTO_PRODUCAO", "")

                        ed_VlTotalNF.Text = 0
                        ed_NrItens.Text = 0

                        txt_DtEntrada.Text = Busca_DataHora_Servidor(1)

                        '############################################################################################
                        '# Insere o Codigo da Filial, q é usado na busca das outras formas de pagamento          #
                        '############################################################################################
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()

                        ed_Filial.Text = Codigo_Filial
                        Dim Args_Validacao As New System.ComponentModel.CancelEventArgs()
                        ' Calls the Validating handler directly, so the branch lookup runs as if
                        ' the user had typed the value. The same CancelEventArgs is reused for the
                        ' status field below.
                        Call ed_Filial_Validating(Me, Args_Validacao)

                        ' Clears txt_DescCampo after each forced validation so that no leftover
                        ' value carries into the next one.
                        txt_DescCampo = ""

                        frm_Principal.st_Status.Text = "Validando Status."
                        Application.DoEvents()

                        ed_Status.Text = "1"
                        Call ed_Status_Validating(Me, Args_Validacao)

                        txt_DescCampo = ""

                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    ' Mode 3 does nothing unless alteration is allowed. Delete is enabled only
                    ' with the separate exclusion permission, and X_Alterou_Valores is reset for
                    ' this editing session.
                    Case 3

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                            X_Alterou_Valores = False
                        End If

                    Case 5


                    Case 4
                        Call Habilita_Campo(2, Me) 'Trava todos os campos na TAB
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Captures the current screen values. Worked case: after a new record,
                        ' Vetor_Dados_Anterior has length 1, so no history is written. After a
                        ' later edit it holds the previous Case 4 snapshot, and the two are
                        ' compared when Vetor_Dados_Anterior has more than one element.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_FRACIONAMENTO_PRODUCAO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Err As Exception

            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' Prints the current fractioning. An unsaved record is saved first, and printing is abandoned
    ''' if no numeric code results. A Cod_Relatorio of 1 selects the first layout, and any other
    ''' value selects the Modelo 2 layout.
    ''' </summary>
    Private Sub Relatorio(Cod_Relatorio As Long)

        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Editar button with alteration rights means the record is being
                    ' edited, so the user is asked to save before printing.
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()


            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            '#################################################################################################
            '# Monta a formula com os parametros para serem passado para o .RPT                              #
            '#################################################################################################

            Ds_Formula_Relatorio = "{SEL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO} = " & lbl_Cod.Text

            Select Case Cod_Relatorio
                Case 1
                    Call Centra_Relatorio("rel_Fracionamento.lay", "DADOS DO FRACIONAMENTO DE PRODUÇÃO.", _
                                          "Relatório do Fracionamento de Produção",
                                          Nothing, "", 0)

                Case Else
                    Call Centra_Relatorio("rel_Fracionamento_Mod2.lay", "DADOS DO FRACIONAMENTO DE PRODUÇÃO.", _
                                          "Relatório do Fracionamento de Produção - Modelo 2",
                                          Nothing, "", 0)
            End Select


        Catch Err As Exception

            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Checks run in order: finalized status (2), a closed accounting or fiscal period for the
    ''' branch and date, the Editar button being available, and the allowed days since registration.
    ''' Edit mode is entered only after all of them pass.
    ''' </summary>
    Private Sub Alterar()

        Try

            ' ed_Status.Text is compared with the number 2 through implicit conversion, so a value
            ' of "2" blocks editing.
            If ed_Status.Text = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & lbl_Cod.Text & " FINALIZADA." & Chr(13) & _
                       "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, ed_Filial.Text, txt_DtEntrada.Text) = True Then Exit Sub


            If btn_Editar.Enabled = False Then Exit Sub

            If Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then Exit Sub


            Controla_Botoes(3)

            If txt_Funcionario.Enabled = True Then txt_Funcionario.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Err As Exception

            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database through Localizar, which discards unsaved
    ''' edits. An unsaved one is reset through Type_Cast and then mode 1, which proposes a new code
    ''' again.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch Err As Exception

            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' Deletes a saved fractioning after confirmation and only asks to discard an unsaved one.
    ''' Either path ends in Novo(2). A closed period, or a disabled Excluir button, stops it before
    ''' any prompt.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, ed_Filial.Text, txt_DtEntrada.Text) = True Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then

                ' vbDefaultButton2 makes "No" the default answer, so pressing Enter does not
                ' delete.
                If MsgBox("Confirma Exclusão do Lançamento : " & lbl_Cod.Text & "?", vbDefaultButton2 + vbYesNo + vbQuestion, _
                    My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)

                'Apaga Itens........
                Call Deleta_RegTabela("DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA", "CD_FRACIONAMENTO", lbl_Cod.Text)
                Call Deleta_RegTabela("DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA", "CD_FRACIONAMENTO", lbl_Cod.Text)

                Call Deleta_Dados("TBL_FRACIONAMENTO_PRODUCAO", "(CD_FRACIONAMENTO = " & lbl_Cod.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", vbDefaultButton2 + vbYesNo + vbQuestion, _
                    My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            Call Novo(2)

            If txt_Funcionario.Enabled = True Then txt_Funcionario.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Err As Exception

            Call Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
            Exit Sub

        End Try

    End Sub

End Class
