' Saves and reloads one raw-material line of a service order through a single ADODB recordset,
' TbOrdem_ServicoItens, which both routines share. Gravar validates the form, optionally checks
' stock, then either appends a row through a recordset opened on an empty result or updates the
' row that Localizar last loaded. It then calls Localizar, which reopens the recordset on that row
' and fills the form controls from it. The parent order code comes from whichever form
' frm_Chamou_Detalhamento names, so both routines need that value set to one of the two known form
' names.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Ordem_Servico_Materia_Prima
    Inherits System.Windows.Forms.Form

#Region "ROTINAS"

#Region "Gravar"

    ''' <summary>
    ''' Validation runs in stages: field errors are first collected in the shared ErrorProvider and
    ''' checked together, then the stock check runs, and only then is the recordset written. Any
    ''' exception is reported through Trata_Erros and not rethrown.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then Exit Sub

            ' Moves focus out of the field being edited, so that field's own validation handlers
            ' can run before the checks below.
            SendKeys.Send("{TAB}")

            ' A True result means the current permission or record situation blocks saving, so
            ' nothing is written.
            If ValidarGravacaoPermissaoSituacao("GRAVAR") Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Only shows a warning and does not stop the save; the ErrorProvider checks below
            ' decide whether saving goes on.
            If Not X_Visualiza_Valor_OS Then
                If txt_VlUnitario.Text <= 0 Then
                    MsgBox("Valor Unitário deve ser Maior que Zero.", vbExclamation, My.Application.Info.Title)
                End If
            End If

            ' These checks only mark controls on frm_Principal.ErrorProvider; the save is stopped
            ' later by Verifica_ErrorProvider, so every marking has to happen before that call.
            If Not IsNumeric(txt_Produto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If txt_NrQuantidade.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If txt_VlUnitario.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If txt_VlUnitario.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The date-window rule is applied only when the emission date parses; otherwise this
            ' check is skipped.
            If IsDate(ed_DtEmissao.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) Then
                    Exit Sub
                End If
            End If

            ' ValidarAlmoxarifado is given the quantity as typed, before any unit conversion.
            Dim Quantidade As Decimal = CDbl(txt_NrQuantidade.Text)
            If Not ValidarAlmoxarifado(txt_Produto, txtAlmoxarifado, Quantidade) Then
                Exit Sub
            End If

            ' Stops on any control still flagged, whether flagged above or by earlier field
            ' validation, and sets focus on the first field with an error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Must run before the stock check and the field writes, because both read
            ' lbl_NrQuantidade_Convertida and lbl_VlUnitario_Convertido.
            Call Conversao_Unidade()

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' The stock source is the lot when a numeric lot is given, otherwise the product in
            ' the current branch; only the first returned row's NR_ESTOQUE is compared.
            If X_Valida_Estoque Then
                Dim TbEstoque As New DataSet

                If Not IsNumeric(txtLote.Text) Then
                    TbEstoque = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")
                Else
                    TbEstoque = Get_Estoque_Produto_Lotes(txt_Produto.Text, txtLote.Text, False)
                End If

                If TbEstoque.Tables.Count > 0 Then
                    If TbEstoque.Tables(0).Rows.Count > 0 Then
                        ' The converted quantity is used when it is positive, otherwise the typed
                        ' one, so the amount is compared in the unit the converted value holds.
                        Dim Quant As String = "0"

                        If CDbl(lbl_NrQuantidade_Convertida.Text) > 0 Then
                            Quant = lbl_NrQuantidade_Convertida.Text
                        Else
                            Quant = txt_NrQuantidade.Text
                        End If

                        ' For a new line only, quantities already in the grid for the same
                        ' material are added in, each also preferring its converted value.
                        ' Example: typed 5 (no conversion), grid rows of 3 and 2 for the same
                        ' product, stock 8: 10 > 8, so the save is refused. When editing an
                        ' existing line, only its own quantity counts.
                        If dgv_Detalhamento.RowCount > 0 Then
                            For Rp = 0 To dgv_Detalhamento.RowCount - 1
                                If Not IsNumeric(lbl_ID.Text) Then
                                    If dgv_Detalhamento.Rows(Rp).Cells("CD_MATERIAL").Value = txt_Produto.Text Then
                                        If CDbl(dgv_Detalhamento.Rows(Rp).Cells("NR_QUANTIDADE_CONVERTIDA").Value) > 0 Then
                                            Quant = CDbl(Quant) + CDbl(dgv_Detalhamento.Rows(Rp).Cells("NR_QUANTIDADE_CONVERTIDA").Value)
                                        Else
                                            Quant = CDbl(Quant) + CDbl(dgv_Detalhamento.Rows(Rp).Cells("NR_QUANTIDADE").Value)
                                        End If
                                    End If
                                End If
                            Next
                        End If

                        If CDbl(Quant) > CDbl(TbEstoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString) Then
                            MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbCrLf &
                                   "Quantidade Disponível: " & Format(CDbl(TbEstoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString), "Standard") & vbCrLf &
                                   "Quantidade Solicitada: " & Format(CDbl(Quant), "Standard"), vbExclamation, My.Application.Info.Title)
                            txt_NrQuantidade.Focus()
                            ' This exit needs Loading_Fim because Loading_Inicia has already run;
                            ' the earlier exits come before it.
                            Call Loading_Fim(False)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            Dim VSQL = ""

            ' For a new line the recordset is reopened on a result with no rows (CD_ORDEM = 0),
            ' with a dynamic, pessimistic cursor so AddNew can append. When editing and the
            ' recordset is already open, it is left as Localizar positioned it, so Update changes
            ' that current row.
            With TbOrdem_ServicoItens
                If .State = 0 Then
                    VSQL = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA" & " WHERE (CD_ORDEM = 0)"
                    .Open(VSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    VSQL = ""
                ElseIf Not IsNumeric(lbl_ID.Text) Then
                    .Close()
                    VSQL = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA" & " WHERE (CD_ORDEM = 0)"
                    .Open(VSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    VSQL = ""
                End If

                ' A non-numeric lbl_ID marks a new line. The next item number is taken per parent
                ' order from the form that opened this one; for any other caller name ed_Item
                ' keeps its current text.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    Select Case frm_Chamou_Detalhamento
                        Case "frm_Ordem_Servico"
                            Me.ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & frm_Ordem_Servico.lbl_Cod.Text)
                        Case "frm_Ordem_Servico_Simplificado"
                            Me.ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & frm_Ordem_Servico_Simplificado.lbl_Cod.Text)
                    End Select
                End If

                ' Parent order, item and linked item/material come from the form fields and are
                ' written for both new and edited lines.
                .Fields("CD_ORDEM").Value = Me.ed_Ordem.Text
                .Fields("CD_ITEM").Value = Me.ed_Item.Text
                .Fields("CD_ITEM_VINCULADO").Value = Me.ed_Item_Vinculado.Text
                .Fields("CD_MATERIAL_VINCULADO").Value = Me.ed_Produto_Vinculado.Text

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)

                .Fields("NR_QUANTIDADE_CONVERTIDA").Value = CDbl(lbl_NrQuantidade_Convertida.Text)
                .Fields("VL_UNITARIO_CONVERTIDO").Value = CDbl(lbl_VlUnitario_Convertido.Text)

                .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)

                ' Optional codes and a blank observation are stored as DBNull instead of an empty
                ' or non-numeric value.
                If IsNumeric(txt_Unidade_Conversao.Text) Then
                    .Fields("CD_UNIDADE_CONVERSAO").Value = txt_Unidade_Conversao.Text
                Else
                    .Fields("CD_UNIDADE_CONVERSAO").Value = DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                ' The update timestamp comes from the database server, not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Fields("CD_ALMOXARIFADO").Value = If(Not IsNumeric(txtAlmoxarifado.Text), DBNull.Value, txtAlmoxarifado.Text) 'Almoxarifado
                .Fields("CD_LOTE").Value = If(Not IsNumeric(txtLote.Text), DBNull.Value, txtLote.Text) 'Lote

                ' On a new line, CD_ID is read back from the recordset after this Update.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Both branches reload the saved line through Localizar using the item number; only a
            ' new line first copies its generated CD_ID into lbl_ID.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbOrdem_ServicoItens.Fields("CD_ID").Value
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            Carrega_Totais_Itens()

            ' When the option is on, sends the key configured for the New command, so entry goes
            ' straight on to another line.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Discards pending edits only when the recordset is open and on a record; ADODB raises
            ' errors for CancelUpdate at BOF/EOF.
            If TbOrdem_ServicoItens.State = 1 AndAlso Not TbOrdem_ServicoItens.BOF AndAlso Not TbOrdem_ServicoItens.EOF Then TbOrdem_ServicoItens.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Localizar"

    ''' <summary>
    ''' Loads one raw-material line into the form and leaves TbOrdem_ServicoItens open on it with a
    ''' pessimistic lock, which is the row a later Gravar updates in place.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Codigo_Pesquisado holds the item number to find; zero means nothing is pending.
            ' Callers set it just before calling.
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' The lookup key includes CD_ITEM_VINCULADO, so without a numeric linked item there is
            ' no query to run.
            If Not IsNumeric(ed_Item_Vinculado.Text) Then Exit Sub

            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim VSQL = ""
            With TbOrdem_ServicoItens
                ' The shared recordset is closed first because ADODB will not Open a recordset
                ' that is already open.
                If .State = 1 Then .Close()

                Select Case frm_Chamou_Detalhamento
                    Case "frm_Ordem_Servico"
                        VSQL = "SELECT * " &
                               "FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA " &
                               "WHERE (CD_ORDEM = " & frm_Ordem_Servico.lbl_Cod.Text & ") " &
                               "AND (CD_ITEM = " & Codigo_Pesquisado & ") " &
                               "AND (CD_ITEM_VINCULADO = " & ed_Item_Vinculado.Text & ")"
                    Case "frm_Ordem_Servico_Simplificado"
                        VSQL = "SELECT * " &
                               "FROM DBO.SEL_ORDEM_SERVICO_MATERIA_PRIMA " &
                               "WHERE (CD_ORDEM = " & frm_Ordem_Servico_Simplificado.lbl_Cod.Text & ") " &
                               "AND (CD_ITEM = " & Codigo_Pesquisado & ") " &
                               "AND (CD_ITEM_VINCULADO = " & ed_Item_Vinculado.Text & ")"
                End Select

                .Open(VSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Cleared right after the query so a later call does nothing unless a new item is
                ' set. Both early exits above leave it unchanged.
                Codigo_Pesquisado = 0
                VSQL = ""

                ' A count of zero or less is treated as not found: buttons are reset and the form
                ' keeps its current values.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)

                    Call Loading_Fim(False)

                    Exit Sub
                End If

                ' Each control is set only when the column holds a usable value, so a null column
                ' leaves the control's previous text in place.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_MATERIAL").Value) Then
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value
                End If

                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then
                    txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                End If

                If IsNumeric(.Fields("VL_UNITARIO").Value) Then
                    txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                End If

                If IsNumeric(.Fields("NR_QUANTIDADE_CONVERTIDA").Value) Then
                    lbl_NrQuantidade_Convertida.Text = .Fields("NR_QUANTIDADE_CONVERTIDA").Value
                End If

                If IsNumeric(.Fields("VL_UNITARIO_CONVERTIDO").Value) Then
                    lbl_VlUnitario_Convertido.Text = .Fields("VL_UNITARIO_CONVERTIDO").Value
                End If

                If IsNumeric(.Fields("VL_TOTAL").Value) Then
                    ed_VlTotal.Text = .Fields("VL_TOTAL").Value
                End If

                If IsNumeric(.Fields("CD_UNIDADE_CONVERSAO").Value) Then
                    txt_Unidade_Conversao.Text = .Fields("CD_UNIDADE_CONVERSAO").Value
                End If

                ' Kept in form-level fields; both are shown in the conversion label built below.
                If IsNumeric(.Fields("NR_FATOR_CONVERSAO").Value) Then
                    Nr_Fator_Conversao = .Fields("NR_FATOR_CONVERSAO").Value
                End If

                If IsNumeric(.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value) Then
                    Nr_Indice_Calculo_Peso_Produto = .Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value
                End If

                ' Descriptions are copied only together with a numeric code, so the code and label
                ' text stay in step.
                If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                    txtAlmoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value
                    lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                End If

                If IsNumeric(.Fields("CD_LOTE").Value) Then
                    txtLote.Text = .Fields("CD_LOTE").Value
                    lbl_Lote.Text = .Fields("DS_LOTE").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then
                    lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                End If

                If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then
                    lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                End If

                ' A conversion unit description takes precedence. Otherwise a positive weight
                ' index is shown with the converted quantity and value loaded above, e.g. index
                ' 2.5 with a converted quantity of 10 gives "(Indice de Conversão: 2.5) Qtde
                ' Convert.: 10  Vl. Convert.: …". Otherwise the label is left unchanged.
                If Not IsDBNull(.Fields("DS_UNIDADE_CONVERSAO").Value) Then
                    lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE_CONVERSAO").Value
                    lbl_Unidade_Conversao.Text &= "  (Fator de Conversão: " & Nr_Fator_Conversao & ")"
                ElseIf IsNumeric(.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value) AndAlso CDbl(.Fields("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value) > 0 Then
                    lbl_Unidade_Conversao.Text = "(Indice de Conversão: " & Nr_Indice_Calculo_Peso_Produto & ") " &
                                                 "Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text & "  " &
                                                 "Vl. Convert.: " & lbl_VlUnitario_Convertido.Text & "  "
                End If
            End With

            ' Totals and button states are refreshed only after a successful load; the not-found
            ' path reset the buttons on its own.
            Carrega_Totais_Itens()

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

End Class
