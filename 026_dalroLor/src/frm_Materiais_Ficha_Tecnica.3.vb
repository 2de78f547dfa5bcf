' Holds the actions of a form that edits the component items of one material's technical sheet,
' stored in TBL_MATERIAIS_FICHA_TECNICA and shown in dgv_Detalhamento. Controla_Botoes switches
' the form between mode 1 (new item), mode 3 (edit) and mode 4 (view). Each mode is filtered by
' the user's X_INCLUIR, X_ALTERAR and X_EXCLUIR permissions. Each action first checks that its
' button is enabled, so the button states set there act as the gate for the actions. Writes go
' through the shared ADODB recordset TbFicha_Tecnica_Itens or Deleta_Dados, then the form reloads
' through Localizar or Novo(2) and refreshes Carrega_Totais_Itens. Every failure is passed to
' Trata_Erros with the method's name.
Imports System.Linq.Expressions
Imports ADODB
Partial Public Class frm_Materiais_Ficha_Tecnica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 1 prepares a new item, 3 unlocks the current item for editing and 4 returns to
    ''' read-only view. Any other value only updates the status text and the cascade combo. When the
    ''' user has none of the three permissions, the buttons are locked whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Configurando Menu."

            ' Lets the status text repaint before the permission lookups run.
            Application.DoEvents()

            ' btn_Cancelar is not touched on this path, so it keeps whatever state it had before.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                (TbPermissoes.Fields("X_ALTERAR").Value = False) Then


                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1


                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinks both snapshots to one element so that the Length > 1 test in
                        ' mode 4 finds no earlier snapshot, and the first return to view after a
                        ' new item records no change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Produto.Enabled = True Then
                            txt_Produto.Focus()
                        End If

                        ' The next item number is computed over the rows of the material open on
                        ' frm_Materiais. CLng throws if that code is not numeric, which ends in
                        ' the Catch.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "DBO.TBL_MATERIAIS_FICHA_TECNICA", "CD_MATERIAL = " & CLng(frm_Materiais.txt_Codigo.Text))

                        Formata_Campos()

                        ' New items default this combo to its second entry.
                        cmb_Usado_Producao.SelectedIndex = 1

                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR nothing changes, so the form stays in its previous state.
                    Case 3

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

                        End If

                    ' Salvar, Excluir and Cancelar are always disabled in view mode, while Novo
                    ' and Editar follow the permissions.
                    Case 4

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

                        ' Takes a screen snapshot. When an earlier snapshot with more than one
                        ' element exists, both are passed with the record ID to
                        ' Grava_Vetor_Dados_Tela. For example, after mode 1 the earlier snapshot
                        ' has length 1, so nothing is recorded and this snapshot simply becomes
                        ' the baseline for the next comparison.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_FICHA_TECNICA", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' The combo's enabled state follows the production order configuration flag. The combo
            ' and Label16 are then hidden, while Gravar still writes the combo's SelectedIndex.
            If retornarValorConsulta(Of Boolean)("SELECT X_GERAR_ORDEM_CASCATA FROM TBL_CONFIGURACOES_ORDEM_PRODUCAO") = True Then
                cmbOrdemCascata.Enabled = True
            Else
                cmbOrdemCascata.Enabled = False
            End If

            st_Status.Text = "Pronto."

            Label16.Visible = False
            cmbOrdemCascata.Visible = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Returns at once for an empty grid. When the user may alter data and Editar is disabled,
    ''' meaning a new or edited item is open, it offers to save first. Gravar itself exits if
    ''' btn_Salvar is disabled.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", Microsoft.VisualBasic.MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Material text is concatenated unchanged, so material 125 gives
            ' {SEL_MATERIAIS_FICHA_TECNICA.CD_MATERIAL} = 125.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_FICHA_TECNICA.CD_MATERIAL} = " & ed_Material.Text

            Centra_Relatorio("rel_Ficha_Tecnica.lay", "DADOS DA FICHA TÉCNICA.", "Relatório da Ficha Técnico do Material", Nothing)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' Mirrors the button state, so a keyboard shortcut cannot bypass a disabled Editar.
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' A numeric lbl_ID means the item is already stored, so it is reloaded by its item number and
    ''' unsaved edits are discarded. Otherwise the unsaved entry is reset with Type_Cast and mode 1
    ''' prepares a fresh item number.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) = True Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            ' A stored item is deleted by material and item number after confirmation. An unsaved
            ' one only asks whether to abandon the entry. Both paths then refresh the totals and
            ' call Novo(2).
            If IsNumeric(lbl_ID.Text) = True Then

                If MsgBox("Confirma Exclusão do Item da Ficha Técnica: " & lbl_Produto.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia()

                Deleta_Dados("TBL_MATERIAIS_FICHA_TECNICA", "(CD_MATERIAL = " & CLng(ed_Material.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")

                ' Moves Linha_Atual back by one before Atualiza_Item runs, so for example 3
                ' becomes 2.
                Linha_Atual = Linha_Atual - 1

                Atualiza_Item()

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            Carrega_Totais_Itens()

            Novo(2)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Excluir_Todos()
        Try

            If btn_Excluir_Todos.Enabled = False Then Exit Sub

            If MsgBox("Confirma Exclusão Total dos Itens da Ficha Técnica?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Loading_Inicia()

            Dim X As Integer

            st_Status.Text = "Aguarde... Excluíndo Todos os Dados."

            Application.DoEvents()

            ' Each delete is keyed by component, item and material together, so only that grid
            ' row's record under the current material is removed. A non-numeric cell makes CLng
            ' throw, which skips the remaining rows and goes to the Catch.
            For X = 0 To dgv_Detalhamento.RowCount - 1

                st_Status.Text = "Aguarde... Excluíndo Dados."

                Application.DoEvents()

                Deleta_Dados("TBL_MATERIAIS_FICHA_TECNICA", "(CD_MATERIAL_FICHA_TECNICA = " & CLng(dgv_Detalhamento.Rows(X).Cells("CD_MATERIAL_FICHA_TECNICA").Value) & ") AND (CD_ITEM = " & CLng(dgv_Detalhamento.Rows(X).Cells("CD_ITEM").Value) & ") AND (CD_MATERIAL =  " & CLng(ed_Material.Text) & ")")

            Next

            Carrega_Totais_Itens()

            Novo(2)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends a Tab keystroke to move focus off the field being typed in before the values
            ' are read.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            Application.DoEvents()

            If IsNumeric(txt_Produto.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.")
            End If

            If IsNumeric(txt_VlCusto.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlCusto, "O Valor Unitário deve ser Maior que Zero.")
            End If

            ' Compares the text with a number through implicit conversion, so non-numeric text
            ' throws instead of flagging the field.
            If txt_NrQuantidade.Text <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.")
            End If

            ' All checks above add to one shared ErrorProvider, so one message is shown for every
            ' failed field and focus goes to the first error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            ' A duplicate product is only a warning, and the user can still confirm the save.
            If Busca_Material_Duplicado(ed_Material.Text, txt_Produto.Text) Then
                If MsgBox("Produto: " & txt_Produto.Text & " - " & lbl_Produto.Text & vbNewLine & "Item: " & Cd_Item_Ficha & vbNewLine & vbNewLine & "Produto já lançado na ficha técnica atual." & vbNewLine & "Confirma gravar o produto?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Loading_Inicia()

            Dim Sql As String = ""

            ' The recordset is opened once, filtered to CD_MATERIAL = 0 with a dynamic cursor and
            ' pessimistic locking, and then reused by later saves.
            With TbFicha_Tecnica_Itens
                If .State = 0 Then

                    Sql = "SELECT * FROM DBO.TBL_MATERIAIS_FICHA_TECNICA WHERE (CD_MATERIAL = 0)"

                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    Sql = String.Empty

                End If

                ' When lbl_ID is numeric no row is added, so the field writes below apply to the
                ' row the recordset is currently positioned on.
                If IsNumeric(lbl_ID.Text) = False Then

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                End If

                .Fields("CD_ITEM").Value = ed_Item.Text

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_MATERIAL").Value = ed_Material.Text

                .Fields("CD_MATERIAL_FICHA_TECNICA").Value = txt_Produto.Text

                ' Stores only the first character of the selected cost-type text.
                .Fields("CD_TIPO_CUSTO").Value = Mid(cmb_TipoCalculo.Text, 1, 1)

                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)

                .Fields("VL_CUSTO").Value = CDbl(txt_VlCusto.Text)

                .Fields("PR_PERDA").Value = CDbl(txt_PrPerda.Text)

                ' Optional codes are stored as NULL unless numeric, and a blank rule text is
                ' stored as NULL.
                If IsNumeric(txt_Tabela_Consumo.Text) Then
                    .Fields("CD_TABELA").Value = txt_Tabela_Consumo.Text
                Else
                    .Fields("CD_TABELA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Almoxarifado.Text) Then
                    .Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
                Else
                    .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Setor.Text) Then
                    .Fields("CD_SETOR").Value = txt_Setor.Text
                Else
                    .Fields("CD_SETOR").Value = DBNull.Value
                End If

                If Trim(txt_Regra_Tabela_Consumo.Text) <> "" Then
                    .Fields("DS_REGRA_TABELA").Value = txt_Regra_Tabela_Consumo.Text
                Else
                    .Fields("DS_REGRA_TABELA").Value = DBNull.Value
                End If

                ' The combo indexes are stored as the flag values, so the order of the combo
                ' entries defines the stored data.
                .Fields("X_PRODUTO_NF").Value = cmb_Produto_PrincipalNF.SelectedIndex

                .Fields("X_USADO_PRODUCAO").Value = cmb_Usado_Producao.SelectedIndex

                .Fields("X_GERAR_ITEM_NFE").Value = cmb_Gerar_NF_Faturamento.SelectedIndex

                .Fields("X_VALOR_CUSTO_COMO_VALOR_UNITARIO").Value = Cmb_ValorCusto_Como_ValorFaturamento.SelectedIndex

                .Fields("X_GERAR_ORDEM_CASCATA").Value = cmbOrdemCascata.SelectedIndex

                ' The update timestamp comes from the server clock rather than the local machine.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new record gets its identity in lbl_ID, so the next save takes the update path.
            ' Both branches then reload the item through Localizar by its item number.
            If IsNumeric(lbl_ID.Text) = False Then

                lbl_ID.Text = Busca_Identity("DBO.TBL_MATERIAIS_FICHA_TECNICA")

                Codigo_Pesquisado = ed_Item.Text

                Localizar()

            Else

                Codigo_Pesquisado = ed_Item.Text

                Localizar()

            End If

            Carrega_Totais_Itens()

            st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Discards a pending AddNew or edit when the recordset is open and on a row, so
            ' partial values are not carried into the next save.
            If TbFicha_Tecnica_Itens.State <> 0 AndAlso Not TbFicha_Tecnica_Itens.BOF AndAlso Not TbFicha_Tecnica_Itens.EOF Then
                TbFicha_Tecnica_Itens.CancelUpdate()
            End If

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub
End Class
