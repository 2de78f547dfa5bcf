' Manages the output side of a fractioning entry: it checks the user's permissions, sets toolbar
' images, switches buttons and fields between new, edit and saved states, and handles printing,
' edit, cancel and delete requests. TbPermissoes is shared state: it must already be open on a row
' before Controla_Botoes, Relatorio or Excluir's callers read its X_INCLUIR, X_ALTERAR and
' X_EXCLUIR fields, and Get_Permissao_User_OLD fills it. Vetor_Dados_Anterior and
' Vetor_Dados_Atual are screen snapshots that are reset on a new record and compared on save to
' write change history. Edit, cancel and delete route back into Controla_Botoes, Localizar or
' Novo, so button state drives which actions are allowed.
Partial Public Class frm_Fracionamento_Saida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens TbPermissoes for this form's name and the current user, then marks the caption
    ''' read-only when the row grants none of insert, delete or alter.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            Me.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the database call blocks the UI thread.
            Application.DoEvents()

            Dim Sql As String = ""

            ' The connection and a client-side cursor are set before the recordset is opened,
            ' because other methods keep reading its fields after this method returns.
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Filters the permission view by this form's Name and the current user's code; Fields
            ' later reads whichever row the recordset is positioned on after opening.
            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty

            ' The suffix is added only when all three flags are False; for example, insert True
            ' with delete and alter False leaves the caption unchanged.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the method name appended, and the
            ' method then ends without rethrowing.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function
    ''' <summary>
    ''' Images are taken by fixed index from the main form's image list, with index 3 unused and the
    ''' history button at 96; the list must hold at least 97 images, otherwise the exception reaches
    ''' Trata_Erros and only the buttons assigned before the failing index get an image.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Comando selects the state: 1 new record, 3 edit, 4 save. Any other value leaves buttons
    ''' untouched, but the status text and lot validation at the end still run.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            Me.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With no insert, delete or alter permission, Comando is ignored: fields get mode 2
            ' and every editing button is disabled.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False

            Else
                Select Case Comando

                    Case 1  ' Novo Registro

                        ' Delete is enabled together with Save on a new record, so the user can
                        ' discard it through Excluir's "Cancelar Cadastro?" branch.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots shrink to one element, so the next save sees
                        ' Vetor_Dados_Anterior.Length = 1 and writes no history for the new
                        ' record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        ' Focus is only requested when the field is enabled.
                        If Me.txt_Produto.Enabled = True Then
                            Me.txt_Produto.Focus()
                        End If

                        ' Only the value 1 enables the lot controls; any other value disables
                        ' them.
                        If Usa_Controle_por_Lote = 1 Then
                            Me.txt_Lote.Enabled = True
                            Me.lbl_Lote.Enabled = True
                            Me.btn_Lote.Enabled = True
                            Me.Label32.Enabled = True
                        Else
                            Me.txt_Lote.Enabled = False
                            Me.lbl_Lote.Enabled = False
                            Me.btn_Lote.Enabled = False
                            Me.Label32.Enabled = False
                        End If

                        ' Warehouse fields need both the global setting equal to 1 and the user's
                        ' warehouse permission; failing either disables them.
                        If Usa_Controle_por_Almoxarifado = 1 Then
                            If X_Permitir_Usuario_Almoxarifado = True Then
                                Me.txt_Almoxarifado.Enabled = True
                                Me.lbl_Almoxarifado.Enabled = True
                                Me.btn_Almoxarifado.Enabled = True
                                Me.lab_Almoxarifado.Enabled = True
                            Else
                                Me.txt_Almoxarifado.Enabled = False
                                Me.lbl_Almoxarifado.Enabled = False
                                Me.btn_Almoxarifado.Enabled = False
                                Me.lab_Almoxarifado.Enabled = False
                            End If
                        Else
                            Me.txt_Almoxarifado.Enabled = False
                            Me.lbl_Almoxarifado.Enabled = False
                            Me.btn_Almoxarifado.Enabled = False
                            Me.lab_Almoxarifado.Enabled = False
                        End If

                        ' The default warehouse is filled only when its code is numeric, even when
                        ' the warehouse controls were just disabled.
                        If IsNumeric(Cod_Almoxarifado_Padrao) = True Then
                            Me.txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            Me.lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If

                        ' These cost fields are only ever disabled here, never re-enabled; when
                        ' the flag is True their state is left as Habilita_Campo set it.
                        If X_Altera_Custo_Unitario = False Then
                            Me.lab_VlCusto_Unitario.Enabled = False
                            Me.txt_VlCusto_Unitario.Enabled = False
                        End If

                        If X_Altera_Custo_Total = False Then
                            Me.lab_VlCustoTotal.Enabled = False
                            Me.txt_VlCustoTotal.Enabled = False
                        End If

                        ' Formatting and header loading run after the fields are enabled, and the
                        ' error markers are cleared last.
                        Call Formata_Campos()

                        Call Carrega_Dados_Cabecalho()

                        Call frm_Principal.ErrorProvider.Clear()

                    ' When alter permission is False nothing in this case runs, so buttons keep
                    ' their previous state.
                    Case 3  ' Editar

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            ' In edit mode Delete follows the delete permission alone.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If

                            Me.btn_Cancelar.Enabled = True

                            If Usa_Controle_por_Lote = 1 Then
                                Me.txt_Lote.Enabled = True
                                Me.lbl_Lote.Enabled = True
                                Me.btn_Lote.Enabled = True
                                Me.Label32.Enabled = True
                            Else
                                Me.txt_Lote.Enabled = False
                                Me.lbl_Lote.Enabled = False
                                Me.btn_Lote.Enabled = False
                                Me.Label32.Enabled = False
                            End If

                            If Usa_Controle_por_Almoxarifado = 1 Then
                                If X_Permitir_Usuario_Almoxarifado = True Then
                                    Me.txt_Almoxarifado.Enabled = True
                                    Me.lbl_Almoxarifado.Enabled = True
                                    Me.btn_Almoxarifado.Enabled = True
                                    Me.lab_Almoxarifado.Enabled = True
                                Else
                                    Me.txt_Almoxarifado.Enabled = False
                                    Me.lbl_Almoxarifado.Enabled = False
                                    Me.btn_Almoxarifado.Enabled = False
                                    Me.lab_Almoxarifado.Enabled = False
                                End If
                            Else
                                Me.txt_Almoxarifado.Enabled = False
                                Me.lbl_Almoxarifado.Enabled = False
                                Me.btn_Almoxarifado.Enabled = False
                                Me.lab_Almoxarifado.Enabled = False
                            End If

                            If X_Altera_Custo_Unitario = False Then
                                Me.lab_VlCusto_Unitario.Enabled = False
                                Me.txt_VlCusto_Unitario.Enabled = False
                            End If

                            If X_Altera_Custo_Total = False Then
                                Me.lab_VlCustoTotal.Enabled = False
                                Me.txt_VlCustoTotal.Enabled = False
                            End If

                        End If

                    ' Saving returns to view mode: Save, Delete and Cancel are off, while New and
                    ' Edit follow insert and alter permissions.
                    Case 4  ' Salvar

                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False

                        Call frm_Principal.ErrorProvider.Clear()

                        ' The current screen snapshot is compared with the previous one only when
                        ' the previous holds more than one element. For example, the first save of
                        ' a new record is skipped (length 1), while a later edit and save compares
                        ' against the snapshot kept from that first save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' Grava no BD se houve alteração.
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_FRACIONAMENTO_PRODUCAO_SAIDA", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' The just-saved snapshot becomes the baseline for the next save's
                        ' comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            ' Runs after every branch, including the read-only one, so whatever it sets on the lot
            ' controls for the current product is applied last, over the settings above.
            Call _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, Label32, txt_Lote, lbl_Lote, btn_Lote, False)

            Me.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Makes sure the record is stored before the report is opened; printing stops if saving did
    ''' not produce a numeric ID.
    ''' </summary>
    Private Sub Relatorio()

        Try

            ' Gravação dos dados, caso não exista registro.
            If IsNumeric(Me.lbl_ID.Text) = False Then

                Call Gravar(0)

                ' Gravar(0) is expected to fill lbl_ID; if it is still not numeric, saving failed
                ' and no report is shown.
                If IsNumeric(Me.lbl_ID.Text) = False Then
                    Exit Sub
                End If

            Else  ' Senão, verifica se deseja salvar registro anterior para não perder dados de digitação.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Edit button means the form is in new or edit mode (commands 1 or
                    ' 3), so there may be unsaved typing to offer to save.
                    If Me.btn_Editar.Enabled <> True Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' -----------------------------------------------------------------------------------------------------------------------------

            Me.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The shared report formula is set before Centra_Relatorio is called and filters on
            ' the value of ed_Entrada.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_FRACIONAMENTO} = " & Me.ed_Entrada.Text
            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Edit is refused when the parent entry's status is 2, when the Edit button is disabled, or
    ''' when Verifica_Dias_Alterar_Dados rejects the registration date; only then does
    ''' Controla_Botoes(3) switch to edit mode.
    ''' </summary>
    Private Sub Alterar()

        Try

            ' CDbl throws on a non-numeric status, which sends the request to Trata_Erros instead
            ' of allowing edit.
            If CDbl(frm_Fracionamento.ed_Status.Text) = 2 Then  ' Verifica se Compra tem os Itens Liberados para alterar dados do cadastro.
                MsgBox("Atenção... Lançamento Nr. " & frm_Fracionamento.lbl_Cod.Text & " FINALIZADA OU FATURADA." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' Checking the button state makes this method do nothing whenever Controla_Botoes has
            ' not allowed editing, whoever calls it.
            If Me.btn_Editar.Enabled <> True Then
                Exit Sub
            End If

            If Verifica_Dias_Alterar_Dados(Me, Me.ed_DtCadastro.Text) = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If Me.txt_Produto.Enabled = True Then
                Me.txt_Produto.Focus()
            End If

            Me.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' A saved record (numeric ID) is reloaded from the database by its item code, discarding
    ''' edits; an unsaved one is cleared with Type_Cast and the form is reset to new-record state.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(Me.lbl_ID.Text) = True Then

                ' CLng throws when ed_Item is empty or not numeric, so the reload then goes to
                ' Trata_Erros.
                Codigo_Pesquisado = CLng(Me.ed_Item.Text)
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
    ''' Deletes the saved item or discards an unsaved one; both paths then reload the totals and
    ''' call Novo(2) to start a fresh entry.
    ''' </summary>
    Private Sub Excluir()

        Try

            If Me.btn_Excluir.Enabled <> True Then
                Exit Sub
            End If

            Me.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(Me.lbl_ID.Text) = True Then

                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Item : " & Me.lbl_Produto.Text & "?", vbQuestion + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' The row is identified by the pair of fractioning code and item code.
                Call Deleta_Dados("TBL_FRACIONAMENTO_PRODUCAO_SAIDA", "(CD_FRACIONAMENTO = " & CLng(Me.ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(Me.ed_Item.Text) & ")")

                ' Linha_Atual is lowered by one after the row is removed and before Atualiza_Item
                ' runs.
                Linha_Atual -= 1

                Call Atualiza_Item()


            Else
                ' For an unsaved record there is nothing to delete in the database; confirming
                ' only discards the typed data.
                If MsgBox("Cancelar Cadastro?", vbQuestion + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            Call Carrega_Totais_Itens()

            Call Novo(2)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            Me.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
