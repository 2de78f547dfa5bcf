' Runs the toolbar and record lifecycle of the received-checks form: button icons, which controls
' are enabled, and copying, printing, editing, cancelling and deleting a check entry. The
' permission flags X_INCLUIR, X_EXCLUIR and X_ALTERAR in the shared TbPermissoes recordset gate
' most actions, so that recordset must already hold the user's row before Controla_Botoes or
' Relatorio read it. Controla_Botoes is the state switch: command 1 prepares a new entry, 3 enters
' edit mode, and 4 returns to view mode and passes before/after screen snapshots to
' Grava_Vetor_Dados_Tela. Alterar and Excluir first check the accounting period, then refuse a
' check linked to a receivable-title settlement unless X_Permite_Exclusao_Cheque_Vinculado_Baixa
' is True. Exceptions in most methods end in Trata_Erros with the method name.
Imports ADODB
Imports ADODB.ObjectStateEnum
Imports System.Reflection
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Faturamento
Partial Public Class frm_Financeiro_Cheques_Recebidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens TbPermissoes with a client-side cursor, filtered by this form's name and the current
    ''' user code, then reads the flags of the current row. The title gets " - SOMENTE LEITURA" only
    ''' when include, delete and change are all False. No Return statement runs, so the Byte result
    ''' is its default.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Comando_SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Comando_SQL)
                Comando_SQL = String.Empty

                If ((.Fields("X_INCLUIR").Value = False) And (.Fields("X_EXCLUIR").Value = False) And (.Fields("X_ALTERAR").Value = False)) Then Text += " - SOMENTE LEITURA"

            End With

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Takes each toolbar icon by a fixed index from frm_Principal.img_Menus, so that list must
    ''' hold at least 97 images; a missing index throws and ends in Trata_Erros.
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
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 means new entry, 3 edit, 4 view. Any other value changes only the status text,
    ''' unless the user is read-only.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' A user with none of the three rights gets the field lock and disabled buttons
            ' whatever Comando is, so edit or new mode can never be entered.
            If ((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False)) Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 'NOVO

                        ' Save and Delete follow the include right here, because Delete on an
                        ' unsaved entry only asks to discard it.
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

                        ' ReDim(0) leaves one-element arrays, so the next Controla_Botoes(4) sees
                        ' Length 1, logs no changes for the new record and only stores its first
                        ' snapshot.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        'retorna dados da Filial
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        ' Calling the Validating handler directly fills the branch details as if
                        ' the user had typed the default code; the Cancel flag it may set is never
                        ' read.
                        txt_Filial.Text = Codigo_Filial

                        Dim e As New System.ComponentModel.CancelEventArgs
                        txt_Filial_Validating(Me, e)

                        ' Both dates default to the value of Busca_DataHora_Servidor(1), not the
                        ' local clock.
                        txt_DtLancamento.Text = Busca_DataHora_Servidor(1)
                        txt_DtBomPara.Text = Busca_DataHora_Servidor(1)

                        '17/04/2015
                        txt_DtBaixa.Enabled = False
                        ' A new check starts unsettled, so the settlement date is cleared,
                        ' disabled and shown with the ButtonFace colour.
                        lab_DtBaixa.Enabled = False
                        txt_DtBaixa.Text = ""
                        txt_DtBaixa.BackColor = System.Drawing.SystemColors.ButtonFace

                        ' The default transfer account and its description are used only when the
                        ' stored code is numeric; otherwise the fields keep whatever
                        ' Configura_Campos left.
                        If IsNumeric(Cod_Conta_Corrente_TRF_Padrao) Then
                            txt_Conta_Corrente_Transferencia.Text = Cod_Conta_Corrente_TRF_Padrao
                            lbl_Conta_Corrente_Transferencia.Text = Ds_Conta_Corrente_TRF_Padrao
                        End If


                        '21-12-2022
                        If IsNumeric(Cod_Carteira_Padrao_Cheques_Recebidos) Then

                            'retorna dados da Carteira
                            System.Windows.Forms.Application.DoEvents()
                            ' The default wallet code goes through its own Validating handler like
                            ' the branch, and txt_DescCampo is set to empty after that handler
                            ' runs.
                            txt_Carteira.Text = Cod_Carteira_Padrao_Cheques_Recebidos

                            Dim e_ As New System.ComponentModel.CancelEventArgs
                            txt_Carteira_Validating(Me, e_)

                            txt_DescCampo = ""
                        End If


                        cmb_Movimenta_Credito.SelectedIndex = 1

                        Call Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3

                        ' Without the change right, command 3 changes nothing, so the form stays
                        ' as it was.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Call Configura_Campos(Me)

                            ' The settlement date can be edited only when cmb_Baixado is not at
                            ' index 0, the same index for which a new entry keeps it cleared.
                            If cmb_Baixado.SelectedIndex = 0 Then
                                '17/04/2015
                                txt_DtBaixa.Enabled = False
                                lab_DtBaixa.Enabled = False
                                txt_DtBaixa.Text = ""
                                txt_DtBaixa.BackColor = System.Drawing.SystemColors.ButtonFace
                            Else
                                '17/04/2015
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

                    Case 4

                        ' View mode: fields locked, New and Edit follow their rights, and Save,
                        ' Delete and Cancel are off.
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

                        ' Snapshots the screen and, when an earlier snapshot of more than one
                        ' element exists, hands both to Grava_Vetor_Dados_Tela with the table name
                        ' and record code. The current snapshot then becomes the baseline, so
                        ' after a load followed by an edit and save the second call to 4 compares
                        ' the saved values with the loaded ones.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_CHEQUES_RECEBIDOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Needs a loaded record (numeric code) and a Yes answer, then duplicates the row on the server
    ''' and opens the copy.
    ''' </summary>
    Private Sub Copiar_Registro()

        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If (MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No) Then Exit Sub

            ' The copy's emission date comes from LancamentoServico for the source record,
            ' adjusted to the accounting period, not copied from the source row.
            Dim DtEmissao As Date = (New LancamentoServico(Of ChequeRecebido)(RepositorioBaseEmpresarial.ObterInstancia, CInt(lbl_Cod.Text))).RetornarDataEmissaoConformePeriodoContabil

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            System.Windows.Forms.Application.DoEvents()

            ' INSERT ... SELECT copies the source row with the current user as both creator and
            ' updater, GETDATE() for the register and update dates, document number 0 and the
            ' computed emission date. String.Format covers only the middle text, where {0} takes
            ' DtEmissao.ToString("s") in yyyy-MM-ddTHH:mm:ss form for the CAST; the record code
            ' and closing parenthesis are appended after it.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS " &
                            "(CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_PRACA, " & _
                               "    CD_USUARIO,             CD_USUARIOAT,        CD_BACEN, DS_VALOR_EXTENSO, DT_EMISSAO,                 " & _
                               "                 DT_BOMPARA, DT_CADASTRO, DT_ATUALIZACAO, DS_EMISSOR_CHEQUE, DS_OBS, NR_DOCUMENTO, VL_CHEQUE, CD_CARTEIRA, " & _
                               "NR_AGENCIA, NR_AGENCIA_DV, NR_CONTACORRENTE, NR_CONTACORRENTE_DV, CD_CONTA_CORRENTE, NR_CPFCNPJ_EMISSOR, CD_NOTA_FATURAMENTO, NR_NOTA_FISCAL)" &
                            "SELECT                                            " & _
                               "CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_VENDEDOR, CD_PRACA, " & _
                               "" & Codigo_Usuario & ", " & Codigo_Usuario & String.Format(", CD_BACEN, DS_VALOR_EXTENSO, CAST('{0}' AS DATE), " &
                               "DT_BOMPARA, GETDATE(),   GETDATE(),      DS_EMISSOR_CHEQUE, DS_OBS, 0,            VL_CHEQUE, CD_CARTEIRA, " & _
                               "NR_AGENCIA, NR_AGENCIA_DV, NR_CONTACORRENTE, NR_CONTACORRENTE_DV, CD_CONTA_CORRENTE, NR_CPFCNPJ_EMISSOR, CD_NOTA_FATURAMENTO, NR_NOTA_FISCAL " &
                               "FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS " &
                               "WHERE (CD_LANCAMENTO = ", DtEmissao.ToString("s")) & lbl_Cod.Text & ")")

            ' Setting Codigo_Pesquisado to the new identity before Localizar makes the form open
            ' the copy rather than the source.
            Codigo_Pesquisado = Busca_Identity("TBL_FINANCEIRO_CHEQUES_RECEBIDOS")

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' An entry with no code is saved first with Gravar(0), and the report is dropped if it still
    ''' has no code. A record in edit mode (Edit disabled) for a user with the change right is saved
    ''' only if the user answers Yes.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf ((TbPermissoes.Fields("X_ALTERAR").Value) = True) AndAlso (btn_Editar.Enabled = False) Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' The print-settings form is shown before the report is configured.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'Agilizar relatório
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_CHEQUES_RECEBIDOS.CD_LANCAMENTO} = " & lbl_Cod.Text

            frm_Chamou = Me.Name
            Call Centra_Relatorio("rel_Cheque_Recebido.lay", "CHEQUE RECEBIDOS.", "Relatório de Cheque Recebido", Nothing, "", 0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Order matters: Edit must be enabled, Verificar_Alterar must accept the register date, and a
    ''' True from the period check blocks editing. Only then does edit mode start, and the
    ''' settlement check below may revert it.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then Exit Sub

            If Not Verificar_Alterar(lbl_DtCadastro.Text) Then Exit Sub

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) = True Then Exit Sub

            Call Controla_Botoes(3)

            ' With the flag False, a check found in TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS by
            ' document number, entity and bank code cannot be edited.
            If X_Permite_Exclusao_Cheque_Vinculado_Baixa = Nothing OrElse X_Permite_Exclusao_Cheque_Vinculado_Baixa = False Then

                ' Valor_Inteiro_Sql throws on non-integer text, so a blank document field ends
                ' Alterar in Trata_Erros after edit mode has already started.
                If Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "NR_CHEQUE = " & Valor_Inteiro_Sql(txt_Documento.Text) & " AND CD_ENTIDADE_CHEQUE = " & Valor_Inteiro_Sql(txt_Entidade.Text) & " AND CD_BACEN_CHEQUE = " & Valor_Inteiro_Sql(txt_Bacen.Text) & "") > 0 Then
                    Call Formata_Campos()
                    ' Going back to view mode also passes the snapshots to Grava_Vetor_Dados_Tela;
                    ' Save is disabled afterwards in any case.
                    Call Controla_Botoes(4)
                    MsgBox("O Cheque Está Vinculado à Uma Baixa de Título, Impossível Alterar Segundo as Configurações.", MsgBoxStyle.Information, My.Application.Info.Title)
                    btn_Salvar.Enabled = False
                End If

            End If

            If txt_Entidade.Enabled = True Then txt_Entidade.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Parses with invariant culture, allowing surrounding spaces and a leading sign, and returns
    ''' the canonical digits: " 0042" gives "42" and "-7" gives "-7". Empty, decimal or
    ''' thousands-separated text throws FormatException, and values beyond Long throw
    ''' OverflowException; there is no Try here, so the caller's handler gets them.
    ''' </summary>
    Private Function Valor_Inteiro_Sql(ByVal Texto As String) As String
        Return Long.Parse(Texto, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' A saved record is reloaded from the database, which discards the edits. An unsaved entry
    ''' goes through Type_Cast and then starts again as a new entry.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The same period and linked-settlement checks as Alterar run before any confirmation is
    ''' asked.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) = True Then Exit Sub

            If X_Permite_Exclusao_Cheque_Vinculado_Baixa = Nothing OrElse X_Permite_Exclusao_Cheque_Vinculado_Baixa = False Then

                If Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "NR_CHEQUE = " & Valor_Inteiro_Sql(txt_Documento.Text) & " AND CD_ENTIDADE_CHEQUE = " & Valor_Inteiro_Sql(txt_Entidade.Text) & " AND CD_BACEN_CHEQUE = " & Valor_Inteiro_Sql(txt_Bacen.Text) & "") > 0 Then
                    MsgBox("Cheque Possui Vínculo à Uma Baixa de Título. " & _
                           "Impossível Excluir Segundo as Configurações Financeiras.", _
                           MsgBoxStyle.Information, My.Application.Info.Title)
                    Exit Sub
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            ' For a saved record, No is the default button. The credit-limit rows keyed by
            ' CD_LANCAMENTO_CHEQUE are deleted before the check itself, so none is left pointing
            ' at a removed check. An unsaved entry only asks whether to discard it.
            If IsNumeric(lbl_Cod.Text) = True Then
                If MsgBox("Confirma Exclusão do Lançamento : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False) '08-01-2024
                '12/02/2015
                Call Deleta_Dados("TBL_ENTIDADES_LIMITE_CREDITO", "(CD_LANCAMENTO_CHEQUE = " & lbl_Cod.Text & ")")
                Call Deleta_Dados("TBL_FINANCEIRO_CHEQUES_RECEBIDOS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' In both cases the form then moves on with Novo(2).
            Call Novo(2)

            If txt_Entidade.Enabled = True Then txt_Entidade.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
