' Edits the item rows (employee code plus initial and final mileage) that belong to the header
' record open on frm_Veiculos_Horas_Trabalhadas, whose lbl_Cod supplies CD_LANCAMENTO for every
' query here. Toolbar buttons only send the configured shortcut keys, so each action runs through
' the form's KeyDown handler, which dispatches to Novo, Gravar, Alterar, Excluir, Cancelar and the
' rest. Controla_Botoes switches between new (1), edit (3) and view (4) states using the
' permission row that Load puts in TbPermissoes. Gravar writes through TbEntidades_Dependentes and
' then hands the saved id to Localizar through the shared Codigo_Pesquisado, which reloads the row
' and the grid. Deleting an item renumbers the header's remaining items so that CD_ITEM runs 1..n,
' and the grid selection depends on that numbering.
Imports ADODB
Imports System.Math
Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.VisualBasic

Public Class frm_Veiculos_Horas_Trabalhadas_Itens

    ''' <summary>
    ''' Recordset for the item being edited. Load binds it to CnBanco with a client cursor.
    ''' Localizar reopens it on the view for one CD_ID, and Gravar reuses that open row for updates,
    ''' so whatever row it holds is the row the next save changes.
    ''' </summary>
    Private TbEntidades_Dependentes As New ADODB.Recordset
    Private TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' Holds the X_INCLUIR, X_EXCLUIR and X_ALTERAR flags for this form and user.
    ''' Get_Permissao_Usuario fills it at Load. Controla_Botoes, FormClosing and the Enter handler
    ''' of the final-mileage box read it, so it must be open before any of them run.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index taken on double-click. Excluir decrements it after a delete.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Set by Carrega_Configuracoes_Filial. It becomes 2 when the branch's column is not numeric,
    ''' and keeps the Integer default of 0 when no branch row is found.
    ''' </summary>
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    Private frm_Detalhamento As String = ""
    ''' <summary>
    ''' Snapshots of the screen values used for the change log. Controla_Botoes(1) shrinks both to
    ''' one element, so the first view after a new record is never logged. Later views compare the
    ''' previous snapshot with the current one.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim sSql As String

            With TbPermissoes

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            ' The permission row is keyed on the form's runtime Name and the logged-in user code.
            ' The flags are read straight from the current row, so an empty result fails on the
            ' field access and ends in the Catch.
            sSql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, sSql)
            sSql = String.Empty

            ' The caption is marked read-only only when all three flags are False. One granted
            ' flag is enough to keep the normal caption.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text += " " & "- SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try

            ' Images are taken by position from the shared list on frm_Principal, so these indices
            ' must match that list's order.
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)

            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)

            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " &
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando selects the state: 1 new, 3 edit, 4 view. Other values only update the status text.
    ''' A user with none of the three permissions never reaches the Select, so no state-specific
    ''' step runs, including the change-log snapshot of view mode.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' With no permission at all, fields are locked and the four action buttons are
            ' disabled whatever Comando asks for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 'Novo / Inserção.

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            ' Excluir stays enabled in new mode because Excluir, when the record
                            ' is unsaved, works as "cancel registration" and just asks to discard
                            ' the blank record.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element makes the next view skip the log
                        ' write. The Length > 1 test below then fails, and only the assignment
                        ' runs.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False

                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Funcionario.Enabled = True Then
                            Call txt_Funcionario.Focus()
                        End If

                        ' Blanks the mileage boxes to formatted zeros for the new record and
                        ' clears leftover validation icons.
                        Call Formata_Campos()
                        Call frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR nothing changes here, so the buttons keep the state view
                    ' mode left them in.
                    Case 3 'Alterando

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

                        End If

                    Case 4 'Consulta / Visualizando

                        ' View mode locks the fields and offers Novo and Editar only when the
                        ' matching permission is set. Salvar, Excluir and Cancelar are always off.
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
                        Call frm_Principal.ErrorProvider.Clear()

                        ' Example: opening record A logs nothing, because the previous snapshot
                        ' still has one element, and A's values become the previous snapshot.
                        ' After editing and saving, Gravar reaches this point again through
                        ' Localizar, and the new values are compared with A's under lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then

                            Call Grava_Vetor_Dados_Tela(Me, "TBL_VEICULOS_HORAS_TRABALHADAS_ITENS", Me.lbl_ID.Text,
                                                        Vetor_Dados_Atual,
                                                        Vetor_Dados_Anterior)

                        End If

                        ' The current snapshot becomes the baseline for the next view-mode entry.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Relatorio()

    End Sub

    ''' <summary>
    ''' Guarded by btn_Editar so the shortcut key obeys the same state and permission as the button.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If txt_Funcionario.Enabled = True Then
                Call txt_Funcionario.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' A numeric lbl_ID means the record exists in the table. Cancelling then reloads it
            ' from the database and discards the edits on screen. Otherwise the form is reset to a
            ' blank new record.
            If IsNumeric(lbl_ID.Text) = True Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()

            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

        Try

            ' Same guard as the button, so the shortcut cannot delete while deletion is disabled.
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Saved record: confirm, then delete. Unsaved record: only ask whether to drop the
            ' blank entry. Nothing is deleted from the database in that case.
            If IsNumeric(lbl_ID.Text) = True Then
                If MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)
                ' The row is found by header key and item number, not by CD_ID. This depends on
                ' CD_ITEM being unique within the header. Val yields 0 for text that is not
                ' numeric.
                Call Deleta_Dados("TBL_VEICULOS_HORAS_TRABALHADAS_ITENS", "(CD_LANCAMENTO = " & frm_Veiculos_Horas_Trabalhadas.lbl_Cod.Text & ") AND " &
                                 "(CD_ITEM = " & Val(ed_Item.Text) & ")")

                Linha_Atual -= 1
                ' Closes the gap left by the delete. Example: items 1, 2, 3 with 2 deleted become
                ' 1 and 3, then are renumbered to 1 and 2.
                Call Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Both outcomes reload the grid, then Novo(2) closes the item recordset and starts a
            ' blank record, so the next save inserts.
            Call Carrega_Totais_Itens()
            Call Novo(2)

            If txt_Funcionario.Enabled = True Then
                Call txt_Funcionario.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Shortcut calls arrive here too, so the button state is the gate for saving.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Sends a Tab keystroke so that focus leaves the field being typed in.
            SendKeys.Send("{TAB}")

            ' Formata_Campos forces both mileage boxes to numeric text. The CDbl conversions below
            ' depend on that.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The employee code is the only field this method checks. Errors left by the field
            ' Validating handlers are picked up by the provider check that follows.
            If IsNumeric(txt_Funcionario.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcionario, "Código do Funcionário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' A True result stops the save before anything is written and moves focus to a flagged
            ' control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim sSql As String

            With TbEntidades_Dependentes

                ' Chooses the target row. If the recordset is closed, it opens an empty result for
                ' an insert. If it is open but the record is unsaved, it reopens empty. If it is
                ' open and the record is saved, it keeps the row Localizar loaded, so the fields
                ' below update that row in place.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    sSql = "SELECT * FROM DBO.TBL_VEICULOS_HORAS_TRABALHADAS_ITENS WHERE (CD_ID = 0)"
                    ' No connection argument is passed, so Open relies on the ActiveConnection
                    ' that Load assigned.
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    sSql = String.Empty
                ElseIf IsNumeric(lbl_ID.Text) = False Then
                    .Close()

                    sSql = "SELECT * FROM DBO.TBL_VEICULOS_HORAS_TRABALHADAS_ITENS WHERE (CD_ID = 0)"
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    sSql = String.Empty
                End If

                ' Only a new row gets AddNew, the creating user and a fresh item number from
                ' Busca_MaxItem, scoped to the current header.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_VEICULOS_HORAS_TRABALHADAS_ITENS", "CD_LANCAMENTO = " & frm_Veiculos_Horas_Trabalhadas.lbl_Cod.Text)
                End If

                ' Updating user and server time are written on every save, insert or update.
                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Fields("CD_ITEM").Value = ed_Item.Text
                ' The header key comes from ed_Codigo_TabelaFrete, which Carrega_Dados_Cabecalho
                ' copies from the parent form. Load runs that copy before the first save.
                .Fields("CD_LANCAMENTO").Value = ed_Codigo_TabelaFrete.Text

                .Fields("CD_FUNCIONARIO").Value = txt_Funcionario.Text

                ' CDbl parses the formatted text in the current culture, and the result is turned
                ' back into text with commas swapped for dots. With comma-decimal settings,
                ' "1.234,50" becomes 1234.5, then "1234,5", then "1234.5".
                .Fields("NR_QUILOMETRAGEM_INICIAL").Value = Replace(CDbl(txt_NrQtde_Inicial.Text), ",", ".")
                .Fields("NR_QUILOMETRAGEM_FINAL").Value = Replace(CDbl(txt_NrQtde_Final.Text), ",", ".")

                ' Commits the insert or update to the table.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If IsNumeric(lbl_ID.Text) = False Then
                ' For an insert, the new CD_ID is read back from the recordset after Update. Both
                ' branches then reload through Localizar, which also refreshes the grid and
                ' returns to view mode.
                lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value

                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When the shared X_Novo_Registro_Item option is on, the New shortcut is sent right
            ' after a save so that entry continues with a blank item.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception

            ' State 1 is adStateOpen. A pending AddNew or edit is cancelled only when the cursor
            ' sits on a record, so a failed save does not leave a half-filled row in the
            ' recordset.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " &
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Localizar()

        Try

            ' Codigo_Pesquisado is the shared id set by callers such as Gravar, Cancelar, the grid
            ' double-click and the Shown handler. Zero means nothing to load.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            ' Type_Cast runs first, as in Novo and the unsaved branch of Cancelar. Each field
            ' below is assigned only when its database value passes IsNumeric or IsDate, so a null
            ' leaves the control as Type_Cast left it.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim sSql As String

            With TbEntidades_Dependentes

                If .State = AdoDb.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                sSql = "SELECT * FROM DBO.SEL_VEICULOS_HORAS_TRABALHADAS_ITENS WHERE (CD_ID = " & Variaveis.Codigo_Pesquisado & ")"
                ' Reads through the SEL_ view rather than the table because the view also carries
                ' the login and employee names shown in the labels.
                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The shared id is cleared once used, so a later call with no new id exits at the
                ' guard.
                Codigo_Pesquisado = 0
                sSql = String.Empty

                If IsNumeric(.Fields("CD_ID").Value) = True Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) = True Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_FUNCIONARIO").Value) = True Then
                    txt_Funcionario.Text = .Fields("CD_FUNCIONARIO").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                If IsNumeric(.Fields("NR_QUILOMETRAGEM_INICIAL").Value) = True Then
                    txt_NrQtde_Inicial.Text = .Fields("NR_QUILOMETRAGEM_INICIAL").Value
                End If

                If IsNumeric(.Fields("NR_QUILOMETRAGEM_FINAL").Value) = True Then
                    txt_NrQtde_Final.Text = .Fields("NR_QUILOMETRAGEM_FINAL").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
                If IsDBNull(.Fields("DS_FUNCIONARIO").Value) = False Then
                    lbl_Funcionario.Text = .Fields("DS_FUNCIONARIO").Value
                End If

            End With

            If Not Me.ActiveControl Is Nothing Then
                ' txt_DescCampo is the shared text the Validating handlers compare against.
                ' Storing the loaded value here lets them skip revalidating a field the user has
                ' not changed.
                Variaveis.txt_DescCampo = ActiveControl.Text
            End If

            ' Order matters. The grid selection uses the ed_Item just filled, and view mode then
            ' snapshots the fully loaded screen for the change log.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " &
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is a user request: it checks btn_Novo and offers to save the current record first.
    ''' Comando 2 follows a delete and closes the item recordset, so the next Gravar opens an empty
    ''' result and inserts.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                If btn_Editar.Enabled = False And _
                    MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                    Call Gravar(0)

                End If

            End If

            ' Without closing it, Gravar would find the recordset open and could treat the deleted
            ' row's position as the target.
            If Comando = 2 Then
                With TbEntidades_Dependentes
                    If .State = AdoDb.ObjectStateEnum.adStateOpen Then
                        .Close()
                    End If
                End With
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            ' Ends in new mode. This resets the change-log snapshots and focuses the employee
            ' field when it is enabled.
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' Reads the parent form's header key and vehicle text. Save and every item query
            ' depend on these values, so the parent form must be loaded with its header.
            ed_Codigo_TabelaFrete.Text = frm_Veiculos_Horas_Trabalhadas.lbl_Cod.Text
            lbl_TabelaFrete.Text = frm_Veiculos_Horas_Trabalhadas.txt_Veiculo.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Totais_Itens()

        Try

            ' Grid reload followed by mileage formatting. Load, Gravar, Localizar and both delete
            ' paths call it after any change to the header's items.
            Call Carrega_Grid_Itens()
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."

            Application.DoEvents()

            ' Empty or non-numeric text becomes 0 before formatting, so later numeric conversions
            ' always get a number.
            If IsNumeric(txt_NrQtde_Final.Text) = False Then
                txt_NrQtde_Final.Text = 0
            End If

            If IsNumeric(txt_NrQtde_Inicial.Text) = False Then
                txt_NrQtde_Inicial.Text = 0
            End If

            ' Applies the named Standard numeric format, which uses the current culture's
            ' separators.
            txt_NrQtde_Final.Text = Format(txt_NrQtde_Final.Text, "Standard")
            txt_NrQtde_Inicial.Text = Format(txt_NrQtde_Inicial.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Grid_Itens()

        Try

            Dim ds As New DataSet
            Dim BS As New BindingSource
            ' Loads every item of the current header, ordered by CD_ITEM, so row index k holds
            ' item k+1 while the numbering stays contiguous.
            Dim Sql As String = "SELECT * FROM DBO.SEL_VEICULOS_HORAS_TRABALHADAS_ITENS WHERE (CD_LANCAMENTO = " & frm_Veiculos_Horas_Trabalhadas.lbl_Cod.Text & ")" & _
                                " ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."

            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Sql, ds, "SEL_VEICULOS_HORAS_TRABALHADAS_ITENS", 0)

            BS.DataSource = ds
            ' The DataSet table is named in Set_Data_Pesquisa, and the BindingSource must use the
            ' same name.
            BS.DataMember = ds.Tables("SEL_VEICULOS_HORAS_TRABALHADAS_ITENS").TableName

            dgv_Detalhamento.DataSource = BS

            If dgv_Detalhamento.RowCount > 0 Then

                dgv_Detalhamento.ClearSelection()

                ' Selects the row for the item on screen. Example: with 3 rows, item 2 selects
                ' index 1 and item 5 selects the last row, index 2. This mapping holds only
                ' because deletes renumber the items with no gaps.
                If IsNumeric(ed_Item.Text) = True Then
                    If ed_Item.Text > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
                    End If
                End If

            End If

            Call Loading_Fim(False)
            Dim sSql As String = String.Empty
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Atualiza_Item()

        Try

            Dim TB As New ADODB.Recordset
            Dim sSql As String

            With TB

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            ' Reads the header's items with a client cursor in CD_ITEM order. The client cursor is
            ' what gives RecordCount a real value.
            sSql = "SELECT * FROM DBO.TBL_VEICULOS_HORAS_TRABALHADAS_ITENS WHERE (CD_LANCAMENTO = " & frm_Veiculos_Horas_Trabalhadas.lbl_Cod.Text & ") ORDER BY CD_ITEM"
            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TB, sSql)
            sSql = String.Empty

            ' With no remaining items, nothing is updated.
            If TB.RecordCount > 0 Then

                Dim I As Integer = 1

                TB.MoveFirst()

                Do While TB.EOF = False
                    ' Each row moves from its old number to the running counter. Example: 1, 3, 4
                    ' become 1, 2, 3. Rows are visited in ascending order, so the counter never
                    ' exceeds the old number and no unvisited row already holds it. Two rows
                    ' sharing a number would both receive the same counter value.
                    CnBanco.Execute("UPDATE DBO.TBL_VEICULOS_HORAS_TRABALHADAS_ITENS SET CD_ITEM = " & I & " WHERE (CD_LANCAMENTO = " & frm_Veiculos_Horas_Trabalhadas.lbl_Cod.Text & ")" & _
                                    " AND " & "(CD_ITEM = " & TB.Fields("CD_ITEM").Value & ")")
                    I += 1
                    TB.MoveNext()
                Loop

            End If

            TB.Close()
            TB = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alinha_Header()

        Try

            ' Runs at Load before the grid is first bound, so these columns must already exist on
            ' the grid. Disabling AutoGenerateColumns keeps binding from adding the view's other
            ' columns.
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("NR_QUILOMETRAGEM_INICIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUILOMETRAGEM_FINAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUILOMETRAGEM_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Configuracoes_Filial()

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."

            Application.DoEvents()

            Dim TB As New ADODB.Recordset
            Dim sSql As String

            With TB

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            ' The decimal setting is looked up for the current branch and company pair.
            sSql = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TB, sSql)
            sSql = String.Empty

            ' With no row, the field keeps its previous value. A row with a non-numeric value
            ' gives 2.
            If TB.RecordCount > 0 Then
                If IsNumeric(TB.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) = True Then
                    Numero_Casas_Decimais_Vl_Unitario = TB.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                Else
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
            End If

            TB.Close()
            TB = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Veiculos_Horas_Trabalhadas_Itens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Each recordset is closed only if open, since closing a closed ADO recordset raises
            ' an error. Libera_Form is then called for the form.
            With TbEntidades_Dependentes

                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

            End With

            TbEntidades_Dependentes = Nothing

            With TbEntidades
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If
            End With

            TbEntidades = Nothing

            With TbPermissoes

                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

            End With

            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Veiculos_Horas_Trabalhadas_Itens_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' Every toolbar button sends one of these configured keys, so clicks and shortcuts
            ' take this single path. e.Shift = 0 means Shift is not held, and shifted variants are
            ' ignored.
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then

                e.Handled = False
                Call Novo(0)
                If txt_Funcionario.Enabled = True Then
                    Call txt_Funcionario.Focus()
                End If

            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then

                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then

                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then

                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False
                ' Focus moves to the employee field before Cancelar reloads or resets the record.
                If txt_Funcionario.Enabled = True Then
                    Call txt_Funcionario.Focus()
                End If
                Call Cancelar()

            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_VEICULOS_HORAS_TRABALHADAS_ITENS", "SEL_VEICULOS_HORAS_TRABALHADAS_ITENS")

            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Veiculos_Horas_Trabalhadas_Itens_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Veiculos_Horas_Trabalhadas_Itens_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            ' When another form opened this one with an id in Codigo_Pesquisado, that item is
            ' loaded. Otherwise the form is just maximized.
            Select Case Variaveis.frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    Else
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Else
                    Me.WindowState = FormWindowState.Maximized

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub frm_Veiculos_Horas_Trabalhadas_Itens_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            ' Permissions are loaded first because Novo(0) at the end reaches Controla_Botoes,
            ' which reads TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            frm_Detalhamento = Variaveis.frm_Nome

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Filial()
            Call Cria_TxtFoco(Me)

            ' Both recordsets get the connection and a client cursor here. Gravar and Localizar
            ' open the item recordset without passing a connection.
            With TbEntidades_Dependentes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Alinha_Header()
            ' The header must be copied from the parent form before the grid query and the blank
            ' record use it.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Veiculos_Horas_Trabalhadas_Itens_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Only users with X_Alterar get the unsaved-record prompt. btn_Editar is off in new
            ' and edit modes, and that is when the prompt appears.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes

                            Call Gravar(0)

                        Case MsgBoxResult.Cancel

                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.No

                            Call frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If

                    End Select

                End If

                ' Any control still flagged on the error provider keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Clicks are turned into the configured shortcut key, so the KeyDown handler applies
            ' the same guards as the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' Loads the clicked row by CD_ID and remembers its index.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History exists only for a saved record. frm_Nome is set to this form's name before the
        ' log lookup opens.
        If IsNumeric(lbl_ID.Text) = True Then
            Variaveis.frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        Try

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            If MsgBox("Confirma Exclusão de Todas as Tabelas de Frete Vinculadas?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Deletes every listed row by CD_ID. All items of the header go, so no renumbering is
            ' needed.
            For I As Integer = 0 To dgv_Detalhamento.RowCount - 1

                st_Status.Text = "Aguarde... Excluíndo Dados."

                Application.DoEvents()
                Call Deleta_Dados("TBL_VEICULOS_HORAS_TRABALHADAS_ITENS", "(CD_ID = " & dgv_Detalhamento.Rows(I).Cells("CD_ID").Value & ")")

            Next

            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Reloads the now empty grid and starts a blank record with the recordset closed, as
            ' after a single delete.
            Call Carrega_Totais_Itens()
            Call Novo(2)

            If txt_Funcionario.Enabled = True Then
                Call txt_Funcionario.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                              "Natureza do Evento: " &
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Quantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQtde_Inicial.GotFocus
        Call ComFocus(Me, txt_NrQtde_Inicial, "Quantidade.", 0)
    End Sub

    Private Sub txt_Quantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQtde_Inicial.KeyPress
        ' Each typed character is passed through NumerosD together with the current text of the
        ' active control.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Quantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQtde_Inicial.LostFocus
        Call SemFocus(Me, txt_NrQtde_Inicial, 1)
    End Sub

    Private Sub txt_Quantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQtde_Inicial.Validating
        Try

            ' The field is reformatted only when its text differs from the shared txt_DescCampo
            ' value.
            If txt_NrQtde_Inicial.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Valor_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQtde_Final.GotFocus
        Call ComFocus(Me, txt_NrQtde_Final, "Valor.", 0)
    End Sub

    Private Sub txt_Valor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQtde_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Valor_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQtde_Final.LostFocus
        Call SemFocus(Me, txt_NrQtde_Final, 1)
    End Sub

    Private Sub txt_Valor_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQtde_Final.Validating

        Try

            If txt_NrQtde_Final.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Valor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQtde_Final.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then

            ' Stops Enter from also reaching the KeyPress handlers and Enter_Tab.
            e.SuppressKeyPress = True

            ' An unsaved record is saved at once. A saved one needs X_ALTERAR and is saved only
            ' after confirmation.
            If IsNumeric(lbl_ID.Text) = False Then

                Call Gravar(0)

            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False And _
                    MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                    Call Gravar(0)

                End If
            End If

        End If


    End Sub

    Private Sub txt_Funcionario_LostFocus(sender As Object, e As EventArgs) Handles txt_Funcionario.LostFocus
        Call SemFocus(Me, txt_Funcionario, 1)
    End Sub

    Private Sub txt_Funcionario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Funcionario.KeyPress
        ' Each typed character of the employee code is passed through Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Funcionario_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Funcionario.KeyDown
        Try
            ' The configured lookup key opens the same employee search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Funcionario_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Funcionario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Funcionario.Validating

        Try

            ' Skips the lookup when the text equals the shared txt_DescCampo value, for example
            ' right after Localizar filled it.
            If txt_Funcionario.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Funcionario.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Funcionário."

                Application.DoEvents()

                Dim TbTmp As New ADODB.Recordset
                Dim sSql As String

                With TbTmp
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The code must belong to an entity marked X_FUNCIONARIO = 1, within the branch
                ' filter that Get_Filtro_Entidade_Filial adds.
                sSql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Funcionario.Text & " AND X_FUNCIONARIO = 1" & Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbTmp, sSql)
                sSql = String.Empty

                ' If the code is not found, the error icon is set and e.Cancel keeps focus in the
                ' field. If it is found, the name label is filled and the icon cleared, which
                ' unblocks Gravar's provider check.
                If TbTmp.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcionario, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else

                    lbl_Funcionario.Text = TbTmp.Fields("DS_ENTIDADE").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcionario, "", ErrorIconAlignment.MiddleLeft)
                End If

                TbTmp.Close()
                TbTmp = Nothing

            Else
                ' Empty or non-numeric text only clears the label and the icon. Gravar then
                ' reports the required-code error.
                lbl_Funcionario.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcionario, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Funcionario_Click(sender As Object, e As EventArgs) Handles btn_Funcionario.Click
        Try
            ' frm_Nome is set with a suffix before the entity lookup opens, so the caller and the
            ' target field can be told apart.
            Variaveis.frm_Nome = Name & "_" & "Funcionario"
            Call Centra_Pesquisa(frm_PesqEntidades, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                              "Natureza do Evento: " & _
                              MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
