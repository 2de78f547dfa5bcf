' Routines for the item form of a third-party stock assessment. They enable or lock fields and
' buttons according to permission flags. They also edit, cancel, delete and save one item through
' an ADO recordset. Controla_Botoes drives the form's state: command 1 prepares a blank item, 3
' unlocks it for editing, and 4 relocks it after cancel or save while logging screen changes.
' Gravar validates through the main form's shared ErrorProvider, then writes each field to
' TbApuracaoEstoqueItens and copies it into the ApuracaoEstoqueItem entity. Saving, cancelling a
' stored item and deleting all reload data by setting Codigo_Pesquisado before calling Localizar,
' or by resetting through Novo.
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Apuracao_Estoque_Terceiros_Itens
    Inherits System.Windows.Forms.Form

#Region "Empresarial - Rotinas"

    ''' <summary>
    ''' Comando selects the screen state: 1 is a new item, 3 is edit, and 4 follows cancel or save;
    ''' any other value only refreshes the header. If the user has none of the include, delete or
    ''' alter permissions, all fields and buttons are locked whatever the command. In that case
    ''' btn_Cancelar is left as it was.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text repaint before the slower work runs.
            System.Windows.Forms.Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
               (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
               (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False : btn_Salvar.Enabled = False : btn_Editar.Enabled = False : btn_Excluir.Enabled = False
            Else
                Select Case Comando

                    Case 1 'Novo

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True : btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False : btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots to one element marks "no baseline yet", so the
                        ' next case 4 only records a baseline and writes no change log.
                        ReDim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False : btn_Editar.Enabled = False : btn_Cancelar.Enabled = True
                        If txt_Produto.Enabled = True Then txt_Produto.Focus()

                        ' A new item defaults its date to the server clock, not the local
                        ' machine's.
                        txt_Data.Text = Busca_DataHora_Servidor(1)

                        Call Formata_Campos()

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                    ' Without alter permission this branch changes nothing, so fields and buttons
                    ' stay locked.
                    Case 3 'Editar

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True : btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True

                        End If

                    Case 4 'Cancelar, Salvar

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

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                        ' Case 4 captures the current screen values. It logs the differences
                        ' against the previous capture only when that capture holds more than one
                        ' element. For example, right after case 1 the previous capture has length
                        ' 1, so nothing is logged and the current values simply become the
                        ' baseline. The current values then become the previous ones for the next
                        ' comparison.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            Call Carrega_Dados_Cabecalho()

            st_Status.Text = "Pronto."

        Catch exc As Exception
            ' The message carries the failing method's name, obtained through reflection, so the
            ' log shows where the error happened.
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The enabled-state guard stops callers from entering edit mode when permissions or the
    ''' current state have disabled Edit.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)

            If txt_Produto.Enabled = True Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric ID means the item is stored, so it is reloaded by ID to discard unsaved edits.
    ''' Otherwise the fields are reset and the form returns to the new-item state.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(Me.lbl_ID.Text)
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try

            ' The delete path is closed whenever the button is disabled, which covers missing
            ' permissions and locked states.
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                If MsgBox("Confirma Exclusão do Item: " & ed_Item.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Call Loading_Inicia(False)
                ' The row is identified by launch code and item number, not by CD_ID. Val turns
                ' non-numeric text into 0, so a blank field deletes with item 0.
                Call Deleta_Dados("TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS", "(CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)) & ") AND (CD_ITEM = " & CLng(Val(ed_Item.Text)) & ")")
                ' The current row index steps back by one before Atualiza_Item refreshes the item
                ' list.
                Linha_Atual = Linha_Atual - 1
                Call Atualiza_Item()

            Else
                ' An unsaved item only asks for confirmation to drop it. Both branches then
                ' refresh the totals and call Novo(2).
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Call Carrega_Totais_Itens()
            Call Novo(2)

            If txt_Produto.Enabled = True Then txt_Produto.Focus()
            st_Status.Text = "Pronto."

        Catch exc As Exception
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)

        Dim Valor As String = ""
        Dim Tipo_Acesso As Object = New Object
        Dim Tipo_Empresa As String = 0

        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' The Tab key moves focus off the active control before the fields are formatted and
            ' validated.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' A fresh entity is built on each save, so no values carry over from the previous
            ' item.
            ApuracaoEstoqueItem = New InventarioEstoqueTerceiroItem

            If Trim(txt_Produto.Text) = "" Then Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' The quantities fail only when both are blank or both are zero; in that case each
            ' field that is blank or zero is flagged. For example, exit 5 with entry 0 passes,
            ' while exit 0 with entry 0 flags both fields.
            If (String.IsNullOrEmpty(Trim(txt_Qtd_Saida.Text)) And String.IsNullOrEmpty(Trim(txt_Qtd_Entrada.Text))) Or (txt_Qtd_Saida.Text = 0 And txt_Qtd_Entrada.Text = 0) Then
                If String.IsNullOrEmpty(Trim(txt_Qtd_Saida.Text)) Or txt_Qtd_Saida.Text = 0 Then Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Qtd_Saida, "A Quantidade de Saída é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                If String.IsNullOrEmpty(Trim(txt_Qtd_Entrada.Text)) Or txt_Qtd_Entrada.Text = 0 Then Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Qtd_Entrada, "A Quantidade de Entrada é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If String.IsNullOrEmpty(Trim(txt_Vl_Unitario.Text)) Or txt_Vl_Unitario.Text = 0 Then Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Vl_Unitario, "O Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Data.Text) = "" Or Not IsDate(txt_Data.Text) Then Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Data, "A Data é Obrigatória.", ErrorIconAlignment.MiddleLeft)

            '--------------------------------------------------------------------------------------------- Teste de Campos Inválidos

            If Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) = True Then
                ' If any field is flagged, a warning is shown, focus moves to the first flagged
                ' field and the save stops before the database is touched.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(My.Forms.frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '--------------------------------------------------------------------------------------------- Tratamento ADO

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            With TbApuracaoEstoqueItens

                ' The recordset is opened once with a filter that matches no rows (CD_ID = 0),
                ' which gives an empty set ready for AddNew. It uses a dynamic cursor with
                ' pessimistic locking. If it is already open, the field writes below change the
                ' row it is positioned on.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Valor = "SELECT * FROM DBO.TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS WHERE (CD_ID = 0)"
                    .Open(Valor, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Valor = String.Empty
                End If

                ' For a new item, the creating user is stamped on the row. The item number is
                ' taken from Busca_MaxItem, scoped to this launch's CD_LANCAMENTO.
                If Not IsNumeric(lbl_ID.Text) Then

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(5)
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS", "CD_LANCAMENTO = " & CLng(Val(ed_Lancamento.Text)))

                End If

                ' A blank ID gives -1 as the entity's ID until the identity is read after the
                ' insert.
                ApuracaoEstoqueItem.Cd_Id = If(Not String.IsNullOrEmpty(Trim(lbl_ID.Text)), lbl_ID.Text, -1)
                ApuracaoEstoqueItem.Cd_Usuario = .Fields("CD_USUARIO").Value

                .Fields("CD_LANCAMENTO").Value = ApuracaoEstoque.Cd_Lancamento
                .Fields("CD_ITEM").Value = ed_Item.Text
                ApuracaoEstoqueItem.Cd_Item = .Fields("CD_ITEM").Value

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ApuracaoEstoqueItem.Cd_UsuarioAt = .Fields("CD_USUARIOAT").Value
                If Not IsNumeric(lbl_ID.Text) Then .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                ApuracaoEstoqueItem.Dt_Cadastro = .Fields("DT_CADASTRO").Value

                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                ApuracaoEstoqueItem.Cd_Material = .Fields("CD_MATERIAL").Value

                .Fields("NR_QUANTIDADE_SAIDA").Value = CDbl(txt_Qtd_Saida.Text)
                ApuracaoEstoqueItem.Qtd_Saida = .Fields("NR_QUANTIDADE_SAIDA").Value

                .Fields("NR_QUANTIDADE_ENTRADA").Value = CDbl(txt_Qtd_Entrada.Text)
                ApuracaoEstoqueItem.Qtd_Entrada = .Fields("NR_QUANTIDADE_ENTRADA").Value

                .Fields("VL_UNITARIO").Value = CDbl(txt_Vl_Unitario.Text)
                ApuracaoEstoqueItem.Vl_Unitario = .Fields("VL_UNITARIO").Value

                .Fields("VL_TOTAL").Value = CDbl(ed_Vl_Total.Text)
                ApuracaoEstoqueItem.Vl_Total = .Fields("VL_TOTAL").Value

                If Not String.IsNullOrEmpty(txt_OBS.Text) Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                    ApuracaoEstoqueItem.Ds_Obs = .Fields("DS_OBS").Value
                End If

                ' Both the index and the text of the ownership indicator are stored, so the row is
                ' readable without the combo's list.
                .Fields("NR_INDICADOR_PROPRIEDADE").Value = cmb_Indicador_Propriedade.SelectedIndex
                ApuracaoEstoqueItem.IndicadorPropriedade = .Fields("NR_INDICADOR_PROPRIEDADE").Value

                .Fields("DS_INDICADOR_PROPRIEDADE").Value = cmb_Indicador_Propriedade.SelectedItem.ToString
                ApuracaoEstoqueItem.Ds_IndicadorPropriedade = .Fields("DS_INDICADOR_PROPRIEDADE").Value

                .Fields("DT_LANCAMENTO").Value = Convert.ToDateTime(txt_Data.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ApuracaoEstoqueItem.Dt_Atualizacao = .Fields("DT_ATUALIZACAO").Value

                ' Update commits either the new row or the edits to the current row in one step.
                .Update()

            End With

            '--------------------------------------------------------------------------------------------- Tratamento do Cadastro

            My.Forms.frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, the new row's identity becomes lbl_ID and the entity's ID. Both
            ' branches then reload the saved record through Localizar, using Codigo_Pesquisado.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_MATERIAIS_APURACAO_ESTOQUE_TERCEIROS_ITENS")
                Codigo_Pesquisado = CLng(Me.lbl_ID.Text)
                ApuracaoEstoqueItem.Cd_Id = Codigo_Pesquisado
                Call Localizar()
            Else
                Codigo_Pesquisado = CLng(Me.lbl_ID.Text)
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When X_Novo_Registro_Item is set, the New shortcut key is queued as a keystroke,
            ' which is processed after this method returns. Novo(0) itself runs directly here.
            If X_Novo_Registro_Item = True Then SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            Call Novo(0)

            st_Status.Text = "Pronto."

        Catch exc As Exception
            ' On failure, pending field changes are cancelled if the recordset is open (state 1)
            ' and positioned on a row, so a partly filled row is not left pending on the shared
            ' recordset.
            If TbApuracaoEstoqueItens.State = 1 AndAlso Not TbApuracaoEstoqueItens.BOF AndAlso Not TbApuracaoEstoqueItens.EOF Then TbApuracaoEstoqueItens.CancelUpdate()
            Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Empresarial - Declarações Públicas"

#End Region

End Class
