' Handles the market-evaluation form's menu actions: toolbar icons, button and field states by
' permission and mode, report, edit, cancel, delete and save. A numeric lbl_Cod marks a record
' already in the database; any other text means a new, unsaved one. Gravar checks required fields
' through the shared frm_Principal.ErrorProvider, writes through the ADODB recordset TbAvaliacao,
' then reloads the record through Codigo_Pesquisado and Localizar. Controla_Botoes mode 1 clears
' the Vetor_Dados_Atual/Anterior snapshots and mode 4 compares them after a save to record
' changes, so the order of those calls matters.
Imports ADODB
Imports dalroLor.PROCEDURES

Partial Public Class frm_Avaliacao_Mercado
    Inherits System.Windows.Forms.Form

#Region "Declaração de Variáveis"


#End Region

#Region "Carrega Imagens"

    ''' <summary>
    ''' Assigns icons by fixed index from the main form's shared image list; the history button uses
    ''' index 96, so the list must hold at least 97 images or the whole Try fails and no later
    ''' button gets its icon.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            With frm_Principal.img_Menus
                btn_Novo.Image = .Images.Item(0)
                btn_Editar.Image = .Images.Item(1)
                btn_Excluir.Image = .Images.Item(2)
                btn_Pesquisar.Image = .Images.Item(3)
                btn_Imprimir.Image = .Images.Item(4)
                btn_Salvar.Image = .Images.Item(5)
                btn_Cancelar.Image = .Images.Item(6)
                btn_Ajuda.Image = .Images.Item(7)
                btn_Informacao.Image = .Images.Item(8)
                btn_Sair.Image = .Images.Item(9)
                btn_Historico_Alteracoes.Image = .Images.Item(96)
            End With

        Catch ex As Exception
            ' Every handler here reports errors the same way, adding the current method's name so
            ' the message shows which routine failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Controle de Navegação"

    ''' <summary>
    ''' Comando selects the mode: 1 starts or clears a record, 3 enters editing, 4 runs after a
    ''' save. Any other value changes no buttons and only applies the final price-field lock.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text repaint before the slower work below runs.
            Application.DoEvents()

            ' A user with none of the include, delete or alter rights gets a locked form with all
            ' editing buttons off, whatever Comando asks for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando

                    Case 1      'Botões Inicializar e Cancelar

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' ReDim(0) leaves one-element arrays, so the Length > 1 test in mode 4
                        ' sees no earlier snapshot and skips the history write for a record saved
                        ' straight from this state.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Proposes the next code from Busca_MaxItem for display only; clearing
                        ' lbl_Cod is what marks the record as new for Gravar, Cancelar and
                        ' Excluir.
                        txt_Codigo.Text = Busca_MaxItem("CD_ID", "TBL_AVALIACAO_MERCADO", "")
                        lbl_Cod.Text = ""
                        frm_Principal.ErrorProvider.Clear()

                    Case 3      'Botão Editar

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' Delete is allowed in edit mode only if the user also holds the
                            ' delete right.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then btn_Excluir.Enabled = True Else btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = True
                        End If

                    Case 4      'Botão Salvar

                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a new snapshot and compares it with the one from the last load or
                        ' save. For example, if the earlier snapshot has 20 entries,
                        ' Grava_Vetor_Dados_Tela gets both arrays. If it is still the one-element
                        ' reset array, the write is skipped. The current snapshot then becomes the
                        ' baseline for the next save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_AVALIACAO_MERCADO", lbl_Cod.Text, Me.Vetor_Dados_Atual, Me.Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual


                End Select
            End If

            ' These four price fields stay read-only in every mode, even after Habilita_Campo has
            ' unlocked the form.
            txt_VlUnitario.Enabled = False
            txt_VlMinVenda.Enabled = False
            txt_VlCustoMedio.Enabled = False
            txt_VlReposicao.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas do Menu"

    ''' <summary>
    ''' A report needs a saved record. A new record is saved first, and the report is dropped if the
    ''' save fails and lbl_Cod stays non-numeric. An existing record still in edit mode (Editar off
    ''' for a user who may alter) prompts to save first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Me.btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Fills the temporary table the report reads. The formula below limits the report to
            ' rows tagged with the current user's code.
            Carrega_Temporaria()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{TMP_AVALIACAO_MERCADO.CD_USUARIO} = " & Codigo_Usuario

            Call Centra_Relatorio("rel_Avalicao_Mercado.lay", "RELAÇÃO DE AVALIAÇÃO DE MERCADO CADASTRADAS.", "Relatório de Avaliação De Mercado Cadastradas", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing while Editar is disabled, so it follows the same permission and mode rules as
    ''' the button.
    ''' </summary>
    Private Sub Alterar()

        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Produto.Enabled Then txt_Produto.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An existing record is discarded by reloading it from the database. A new one is cleared with
    ''' Type_Cast and returned to mode 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An existing record is deleted by CD_ID after confirmation. For a new record the prompt only
    ''' confirms dropping it. DefaultButton2 makes No the default in both prompts. Either way the
    ''' form is reset through Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Excluir a Avaliação do Produto : " + txt_Produto.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_AVALIACAO_MERCADO", "(CD_ID = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Novo(2)
            If txt_Produto.Enabled Then txt_Produto.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Saving is blocked whenever Salvar is disabled, which also stops Relatorio's forced
            ' save for users without rights.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moves focus off the current control before the fields are formatted and checked.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed check only marks its control. Verifica_ErrorProvider then stops the save
            ' if any mark is present, so every missing field is reported in one pass. At least one
            ' of the five competitor codes must be filled.
            If Trim(txt_Produto.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_CdConcorrente1.Text) = "" And Trim(txt_CdConcorrente2.Text) = "" And Trim(txt_CdConcorrente3.Text) = "" And Trim(txt_CdConcorrente4.Text) = "" And Trim(txt_CdConcorrente5.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_CdConcorrente1, "Obrigatório Informar no Mínimo Um Concorrente.", ErrorIconAlignment.MiddleLeft)
            If IsDate(txt_DtAvaliacao.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtAvaliacao, "Data de Avaliação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Cd_Avaliador.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cd_Avaliador, "Avaliador é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbAvaliacao
                ' When the recordset is closed it is opened with CD_ID = 0, giving an updatable,
                ' pessimistically locked cursor to add to.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim strComando As String
                    strComando = "SELECT * FROM DBO.TBL_AVALIACAO_MERCADO WHERE (CD_ID = 0)"
                    .Open(strComando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    strComando = String.Empty
                End If

                ' For an existing record there is no AddNew, so the fields are written to whatever
                ' row TbAvaliacao currently holds.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields.Item("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields.Item("CD_MATERIAL").Value = txt_Produto.Text
                ' Turns decimal commas into dots before storing, for example "12,50" becomes
                ' "12.50".
                .Fields.Item("VL_VENDA").Value = Replace(txt_VlUnitario.Text, ",", ".")
                .Fields.Item("VL_MINIMO_VENDA").Value = Replace(txt_VlMinVenda.Text, ",", ".")
                .Fields.Item("VL_CUSTO_MEDIO").Value = Replace(txt_VlCustoMedio.Text, ",", ".")
                .Fields.Item("VL_CUSTO_REPOSICAO").Value = Replace(txt_VlReposicao.Text, ",", ".")
                ' The date is stored as yyyy-MM-dd, so 05/03/2024 entered on the form is written
                ' as 2024-03-05.
                .Fields.Item("DT_AVALIACAO").Value = Format(CDate(txt_DtAvaliacao.Text), "yyyy-MM-dd")
                .Fields.Item("CD_AVALIADOR").Value = txt_Cd_Avaliador.Text
                ' Empty optional text is stored as database NULL rather than an empty string.
                .Fields.Item("DS_OBS").Value = IIf(txt_OBS.Text <> "", txt_OBS.Text, System.DBNull.Value)
                .Fields.Item("CD_CONCORRENTE_1").Value = IIf(txt_CdConcorrente1.Text <> "", txt_CdConcorrente1.Text, System.DBNull.Value)
                .Fields.Item("CD_CONCORRENTE_2").Value = IIf(txt_CdConcorrente2.Text <> "", txt_CdConcorrente2.Text, System.DBNull.Value)
                .Fields.Item("CD_CONCORRENTE_3").Value = IIf(txt_CdConcorrente3.Text <> "", txt_CdConcorrente3.Text, System.DBNull.Value)
                .Fields.Item("CD_CONCORRENTE_4").Value = IIf(txt_CdConcorrente4.Text <> "", txt_CdConcorrente4.Text, System.DBNull.Value)
                .Fields.Item("CD_CONCORRENTE_5").Value = IIf(txt_CdConcorrente5.Text <> "", txt_CdConcorrente5.Text, System.DBNull.Value)
                ' A competitor price that is not numeric, including a blank one, is stored as
                ' NULL.
                .Fields.Item("VL_VENDA_CONCORRENTE_1").Value = IIf(IsNumeric(txt_VlUnit_Concorrente1.Text), Replace(txt_VlUnit_Concorrente1.Text, ",", "."), System.DBNull.Value)
                .Fields.Item("VL_VENDA_CONCORRENTE_2").Value = IIf(IsNumeric(txt_VlUnit_Concorrente2.Text), Replace(txt_VlUnit_Concorrente2.Text, ",", "."), System.DBNull.Value)
                .Fields.Item("VL_VENDA_CONCORRENTE_3").Value = IIf(IsNumeric(txt_VlUnit_Concorrente3.Text), Replace(txt_VlUnit_Concorrente3.Text, ",", "."), System.DBNull.Value)
                .Fields.Item("VL_VENDA_CONCORRENTE_4").Value = IIf(IsNumeric(txt_VlUnit_Concorrente4.Text), Replace(txt_VlUnit_Concorrente4.Text, ",", "."), System.DBNull.Value)
                .Fields.Item("VL_VENDA_CONCORRENTE_5").Value = IIf(IsNumeric(txt_VlUnit_Concorrente5.Text), Replace(txt_VlUnit_Concorrente5.Text, ",", "."), System.DBNull.Value)
                ' The three margin values come from the Vl_Margem_* members rather than from text
                ' boxes, and use the same numeric check and comma-to-dot conversion.
                .Fields.Item("PC_CUSTO_MEDIO_MENOR").Value = IIf(IsNumeric(Vl_Margem_Menor), Replace(Vl_Margem_Menor, ",", "."), System.DBNull.Value)
                .Fields.Item("PC_CUSTO_MEDIO_MAIOR").Value = IIf(IsNumeric(Vl_Margem_Maior), Replace(Vl_Margem_Maior, ",", "."), System.DBNull.Value)
                .Fields.Item("PC_CUSTO_MEDIO_CUSTO_MEDIO").Value = IIf(IsNumeric(Vl_Margem_Custo_Medio), Replace(Vl_Margem_Custo_Medio, ",", "."), System.DBNull.Value)
                .Fields.Item("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields.Item("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new record takes its code from the table's identity after the insert. Localizar
            ' then reloads it so the form shows what was stored.
            If IsNumeric(lbl_Cod.Text) = False Then lbl_Cod.Text = Busca_Identity("TBL_AVALIACAO_MERCADO")
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."


        Catch ex As Exception
            ' A State of 1 means the recordset is open. Pending edits are cancelled only when it
            ' is positioned on a row, so the next save starts clean.
            If TbAvaliacao.State = 1 AndAlso Not TbAvaliacao.BOF AndAlso Not TbAvaliacao.EOF Then TbAvaliacao.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
