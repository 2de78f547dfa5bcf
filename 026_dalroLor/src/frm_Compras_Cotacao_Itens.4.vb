' Saves one purchase-quotation item from this form and then refreshes the parent quotation. Gravar
' checks the fields through the shared ErrorProvider and, after confirmation, may clear the parent
' quotation's freight and other charges. It then writes the row through the TbCotacaoItens
' recordset, runs the tax and total stored procedures, and reloads the item grid. Every SQL
' statement here that takes values goes through Executa_Comando_Parametrizado. The parent form
' frm_Compras_Cotacao supplies the quotation code and currency, and its freight boxes are reset
' here.
Partial Public Class frm_Compras_Cotacao_Itens
    Inherits System.Windows.Forms.Form

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Saving goes ahead only while the save button is enabled, whatever called this
            ' routine.
            If btn_Salvar.Enabled = False Then Exit Sub

            SendKeys.Send("{TAB}")

            Formata_Campos()

            ' When Verifica_Frete returns True, the user must agree to clearing the parent
            ' quotation's freight, other values and freight ICMS rate. Answering No stops the save
            ' before anything is written.
            If Verifica_Frete() = True Then
                If MsgBox("Os Valores de Frete Conhecimento, Frete NF, Valor de Outras e Seguro serão Apagados devido o Calculo do Rateio?" & vbCr & "Confirma Operação?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                Else
                    ' After clearing the database columns, the parent form's boxes are reset to
                    ' match, using the comma decimal format.
                    Executa_Comando_Parametrizado("UPDATE DBO.TBL_COMPRAS_COTACAO SET AL_ICMS_FRETEAP = 0, VL_FRETEAP = 0, VL_FRETE = 0, VL_OUTRAS = 0 WHERE CD_COTACAO = ?", ed_Cotacao.Text)
                    frm_Compras_Cotacao.txt_VlFrete_Conhecimento.Text = "0,00"
                    frm_Compras_Cotacao.txt_VlFrete_NF.Text = "0,00"
                    frm_Compras_Cotacao.txt_VlOutras.Text = "0,00"
                    frm_Compras_Cotacao.txt_AliquotaICMS_Conhecimento_Frete.Text = "0,00"
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Validation does not stop at the first problem. Each failed check marks its control
            ' on the shared ErrorProvider, and all marks are checked together further down.
            If IsNumeric(txt_Produto.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_VlUnitario.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_NrQuantidade.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The edit-window check runs only when the issue date is a valid date. A False result
            ' ends the save at once, without the error summary.
            If IsDate(ed_DtEmissao.Text) = True Then
                If Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) = False Then
                    Exit Sub
                End If
            End If

            ' The currency unit value is required only when the parent quotation has a numeric
            ' currency code. Otherwise Provider_Erro is called for that box with an empty message.
            If IsNumeric(frm_Compras_Cotacao.txt_Moeda.Text) = True Then
                If CDbl(txt_VlUnitario_Moeda.Text) <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "O Valor Unitário Moeda deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' This runs before the ErrorProvider check below, so any mark it places on the product
            ' box is caught there.
            Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, True)

            ' If any control still carries an error, the user is warned, focus moves to a flagged
            ' control and nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                Formata_Campos()
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim vSql As String

            vSql = ""

            ' The recordset is reused between saves. If it is closed, or a new item is being
            ' saved, it is reopened as a dynamic, optimistic cursor on CD_COTACAO = 0 for AddNew.
            ' When an existing item is edited on an open recordset, the fields below go to its
            ' current record.
            With TbCotacaoItens
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    vSql = "SELECT * FROM DBO.TBL_COMPRAS_COTACAO_ITENS WHERE (CD_COTACAO = 0)"
                    .Open(vSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    vSql = String.Empty
                Else
                    If Not IsNumeric(lbl_ID.Text) Then
                        .Close()
                        vSql = "SELECT * FROM DBO.TBL_COMPRAS_COTACAO_ITENS WHERE (CD_COTACAO = 0)"
                        .Open(vSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        vSql = String.Empty
                    End If
                End If

                ' Only new items record the creating user in CD_USUARIO. They take their item
                ' number from Busca_MaxItem, limited to items of the quotation in the parent's
                ' lbl_Cod.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    st_Status.Text = "Aguarde... Buscando Código do Último Item"
                    Application.DoEvents()
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_COTACAO_ITENS", "CD_COTACAO = " & frm_Compras_Cotacao.lbl_Cod.Text)
                End If

                ' These fields are written on every save, for new and edited rows alike. CDbl
                ' follows the current culture, so under a comma-decimal culture "12,50" becomes
                ' 12.5.
                .Fields("CD_COTACAO").Value = ed_Cotacao.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                .Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
                .Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)
                .Fields("AL_ICMS").Value = CDbl(txt_AliquotaICMS.Text)
                .Fields("AL_ICMS_SUBST").Value = CDbl(txt_AliquotaICMS_ST.Text)
                .Fields("AL_IPI").Value = CDbl(txt_AliquotaIPI.Text)
                .Fields("PR_REDUCAO").Value = CDbl(txt_PrReducao.Text)
                .Fields("VL_ICMS_SUBST").Value = CDbl(txt_VlSubstTributaria.Text)
                .Fields("PR_PIS").Value = CDbl(txt_PrPis.Text)
                .Fields("PR_COFINS").Value = CDbl(txt_PrCofins.Text)
                .Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value = CDbl(txt_PrMargem_ST.Text)
                ' An empty service order leaves the column untouched, so an edited row keeps its
                ' earlier value. Non-empty text goes through ToInteger with 0 as its fallback.
                If txt_Ordem_Servico.Text <> "" Then
                    .Fields("CD_ORDEM_SERVICO").Value = ToInteger(txt_Ordem_Servico.Text, 0)
                End If

                ' A blank or whitespace-only note is stored as NULL rather than as text.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                ' The update timestamp comes from Busca_DataHora_Servidor instead of the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' The cost centre, and the management account below, are stored only when numeric.
                ' Otherwise they are set to NULL.
                If IsNumeric(txt_Centro_Custo.Text) = True Then
                    .Fields("CD_CENTRO_CUSTO").Value = txt_Centro_Custo.Text
                Else
                    .Fields("CD_CENTRO_CUSTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Gerencial.Text) = True Then
                    .Fields("CD_CONTA_GERENCIAL").Value = txt_Conta_Gerencial.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                End If

                ' A failure here jumps to the Catch block, which cancels the pending edit.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
            Application.DoEvents()

            ' Taxes are calculated only after the item row is saved, from the quotation code, item
            ' number and product. The quotation totals are recomputed next.
            Executa_Comando_Parametrizado("EXEC SP_CALCULA_IMPOSTOS_COMPRAS_COTACAO ?, ?, ?", frm_Compras_Cotacao.lbl_Cod.Text, ed_Item.Text, txt_Produto.Text)

            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()

            Executa_Comando_Parametrizado("EXEC SP_TOTAL_COMPRAS_COTACAO ?", frm_Compras_Cotacao.lbl_Cod.Text)

            ' For a new item, CD_ID is read back from the recordset after Update and kept in
            ' lbl_ID, so the next save edits this row instead of adding one. Both branches then
            ' locate the item by its number.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbCotacaoItens.Fields("CD_ID").Value
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            Carrega_Totais_Itens()

            ' When X_Novo_Registro_Item is set, the key bound to Cd_Novo is sent after the save.
            If Variaveis.X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' State 1 is adStateOpen. Pending changes are cancelled only on an open recordset with
            ' a current record, and then the error is reported with the method name.
            If TbCotacaoItens.State = 1 AndAlso Not TbCotacaoItens.BOF AndAlso Not TbCotacaoItens.EOF Then TbCotacaoItens.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a statement on ConexaoBd.CnBanco with each value bound, in order, to a '?' placeholder
    ''' as an unnamed adVarWChar input of size 255. For example, the freight UPDATE receives
    ''' ed_Cotacao.Text as its only parameter.
    ''' </summary>
    Private Sub Executa_Comando_Parametrizado(ByVal Sql As String, ByVal ParamArray Valores() As Object)
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = ConexaoBd.CnBanco
        Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        Cmd.CommandText = Sql
        For Each Valor As Object In Valores
            Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Valor))
        Next
        ' Returned rows are not read, and errors pass up to the caller's Catch block.
        Cmd.Execute()
    End Sub

End Class
