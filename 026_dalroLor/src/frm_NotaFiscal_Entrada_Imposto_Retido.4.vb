' Saves one item's withheld taxes (INSS, ISSQN, IRRF, PIS, COFINS, CSLL) for an incoming invoice,
' then refreshes the screen and the invoice value. Gravar checks the form and copies its fields
' into the shared ADODB recordset TbNFEntradaItens. It calls Update, then Localizar with the item
' code and Carrega_Totais_Itens. AtualizarValorNota runs last: it calls a stored procedure, then
' reads the invoice through _ioc and rewrites its Valor from the ed_ total fields. The recordset
' is opened once and stays open, so later saves reuse it and its current row.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Models


Partial Public Class frm_NotaFiscal_Entrada_Imposto_Retido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the form's values into TbNFEntradaItens, adding a new row or overwriting the current
    ''' one. Any exception cancels the pending edit and is reported through Trata_Erros.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' A disabled Salvar button makes the save a silent no-op, so shortcut paths that call
            ' Gravar obey the same state.
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Moves focus off the control being edited, so whatever is tied to leaving it runs
            ' before the checks below.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Lets the status bar repaint before the work that follows.
            Application.DoEvents()

            ' Empty or non-numeric CME text flags the field, and the check below then stops the
            ' save.
            If Not IsNumeric(txt_CME.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza do Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' When the check reports errors, the save ends here before anything reaches the
            ' recordset.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Sql As String

            With TbNFEntradaItens

                ' The filter CD_ENTRADA = 0 opens the table without loading existing rows; the
                ' recordset only takes new or edited rows. It is opened with a pessimistic lock.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Sql = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE (CD_ENTRADA = 0)"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' A non-numeric lbl_ID means the item is not yet saved. CD_USUARIO is set only on
                ' insert, while CD_USUARIOAT is set on every save.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' When editing, these values go onto whatever row the recordset is positioned on.
                .Fields("CD_ENTRADA").Value = ed_Entrada.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_NATUREZA").Value = txt_CME.Text
                ' CDbl throws on empty or non-numeric text; the catch then cancels the edit, so no
                ' partial row is kept.
                .Fields("VL_BASE_CALCULO_INSS").Value = CDbl(txt_VlBase_INSS.Text)
                .Fields("AL_INSS").Value = CDbl(txt_Aliquota_INSS.Text)
                .Fields("VL_INSS").Value = CDbl(txt_VlINSS.Text)
                .Fields("VL_BASE_CALCULO_ISSQN").Value = CDbl(txt_VlBase_ISSQN.Text)
                .Fields("AL_ISSQN").Value = CDbl(txt_Aliquota_ISSQN.Text)
                .Fields("VL_ISSQN").Value = CDbl(txt_VlISSQN.Text)
                .Fields("VL_BASE_CALCULO_IRRF").Value = CDbl(txt_VlBase_IRRF.Text)
                .Fields("AL_IRRF").Value = CDbl(txt_Aliquota_IRRF.Text)
                .Fields("VL_IRRF").Value = CDbl(txt_VlIRRF.Text)
                .Fields("VL_BASE_CALCULO_PIS").Value = CDbl(txt_VlBase_PIS.Text)
                .Fields("AL_PIS").Value = CDbl(txt_Aliquota_PIS.Text)
                .Fields("VL_PIS").Value = CDbl(txt_VlPIS.Text)
                .Fields("VL_BASE_CALCULO_COFINS").Value = CDbl(txt_VlBase_Cofins.Text)
                .Fields("AL_COFINS").Value = CDbl(txt_Aliquota_Cofins.Text)
                .Fields("VL_COFINS").Value = CDbl(txt_VlCofins.Text)
                .Fields("VL_BASE_CALCULO_CSLL").Value = CDbl(txt_VlBase_CSLL.Text)
                .Fields("AL_CSLL").Value = CDbl(txt_Aliquota_CSLL.Text)
                .Fields("VL_CSLL").Value = CDbl(txt_VlCSLL.Text)
                .Fields("VL_CONTABIL").Value = CDbl(txt_VlContabil.Text)

                ' Index 0 stores 1; any other index, including -1 with nothing selected, stores 2.
                If cmb_PadraoArquivos.SelectedIndex = 0 Then
                    .Fields("NR_FINALIDADE_RETENCAO").Value = 1
                Else
                    .Fields("NR_FINALIDADE_RETENCAO").Value = 2
                End If

                ' Empty or unparsable payment dates are stored as NULL rather than rejected; the
                ' same holds for each tax below.
                If IsDate(txt_DtPagamento_INSS.Text) = True Then
                    .Fields("DT_PAGAMENTO_INSS").Value = txt_DtPagamento_INSS.Text
                Else
                    .Fields("DT_PAGAMENTO_INSS").Value = DBNull.Value
                End If

                If IsDate(txt_DtPagamento_ISSQN.Text) = True Then
                    .Fields("DT_PAGAMENTO_ISSQN").Value = txt_DtPagamento_ISSQN.Text
                Else
                    .Fields("DT_PAGAMENTO_ISSQN").Value = DBNull.Value
                End If

                If IsDate(txt_DtPagamento_IRRF.Text) = True Then
                    .Fields("DT_PAGAMENTO_IRRF").Value = txt_DtPagamento_IRRF.Text
                Else
                    .Fields("DT_PAGAMENTO_IRRF").Value = DBNull.Value
                End If

                If IsDate(txt_DtPagamento_PIS.Text) = True Then
                    .Fields("DT_PAGAMENTO_PIS").Value = txt_DtPagamento_PIS.Text
                Else
                    .Fields("DT_PAGAMENTO_PIS").Value = DBNull.Value
                End If

                If IsDate(txt_DtPagamento_COFINS.Text) = True Then
                    .Fields("DT_PAGAMENTO_COFINS").Value = txt_DtPagamento_COFINS.Text
                Else
                    .Fields("DT_PAGAMENTO_COFINS").Value = DBNull.Value
                End If

                If IsDate(txt_DtPagamento_CSLL.Text) = True Then
                    .Fields("DT_PAGAMENTO_CSLL").Value = txt_DtPagamento_CSLL.Text
                Else
                    .Fields("DT_PAGAMENTO_CSLL").Value = DBNull.Value
                End If

                ' The withholding code and its variation go together. When the code is not numeric
                ' both become NULL; otherwise the variation text is stored as typed.
                If IsNumeric(txt_IRRF.Text) Then
                    .Fields("CD_IMPOSTO_RETIDO_IRRF").Value = txt_IRRF.Text
                    .Fields("NR_VARIACAO_IRRF").Value = txt_Imposto_IRRF.Text
                Else
                    .Fields("CD_IMPOSTO_RETIDO_IRRF").Value = DBNull.Value
                    .Fields("NR_VARIACAO_IRRF").Value = DBNull.Value
                End If

                If IsNumeric(txt_PIS.Text) Then
                    .Fields("CD_IMPOSTO_RETIDO_PIS").Value = txt_PIS.Text
                    .Fields("NR_VARIACAO_PIS").Value = txt_Imposto_PIS.Text
                Else
                    .Fields("CD_IMPOSTO_RETIDO_PIS").Value = DBNull.Value
                    .Fields("NR_VARIACAO_PIS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Cofins.Text) Then
                    .Fields("CD_IMPOSTO_RETIDO_COFINS").Value = txt_Cofins.Text
                    .Fields("NR_VARIACAO_COFINS").Value = txt_Imposto_Cofins.Text
                Else
                    .Fields("CD_IMPOSTO_RETIDO_COFINS").Value = DBNull.Value
                    .Fields("NR_VARIACAO_COFINS").Value = DBNull.Value
                End If

                If IsNumeric(txt_CSLL.Text) Then
                    .Fields("CD_IMPOSTO_RETIDO_CSLL").Value = txt_CSLL.Text
                    .Fields("NR_VARIACAO_CSLL").Value = txt_Imposto_CSLL.Text
                Else
                    .Fields("CD_IMPOSTO_RETIDO_CSLL").Value = DBNull.Value
                    .Fields("NR_VARIACAO_CSLL").Value = DBNull.Value
                End If

                If IsNumeric(txt_TabelaCTB.Text) Then
                    .Fields("CD_TABELA_CONTABIL").Value = txt_TabelaCTB.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                End If

                ' The timestamp comes from the server rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Stores the sum of the three amounts, e.g. PIS 6.50 + COFINS 30.00 + CSLL 10.00 =
                ' 46.50.
                .Fields("VL_TOTAL_PIS_COFINS_CSSL").Value = CDbl(txt_VlPIS.Text) + CDbl(txt_VlCofins.Text) + CDbl(txt_VlCSLL.Text)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, CD_ID is read back from the recordset into lbl_ID, so the next save
            ' of this item takes the edit path.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbNFEntradaItens.Fields("CD_ID").Value
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            AtualizarValorNota(ed_Entrada.Text)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Discards the unsaved edit only when the recordset is open, so the next save does not
            ' carry half-written fields.
            If TbNFEntradaItens.State <> ADODB.ObjectStateEnum.adStateClosed Then TbNFEntradaItens.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the stored invoice value after an item save.
    ''' </summary>
    Private Sub AtualizarValorNota(codigoNota As String)

        ' CLng throws on non-numeric codes. The procedure runs before the invoice is read, so the
        ' read sees what it stored.
        ConexaoBd.CnBanco.Execute("SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA " & CLng(codigoNota))
        ' Loads every NotaCompra and filters in memory on ed_Entrada; FirstOrDefault returns
        ' Nothing when no invoice matches.
        Dim NotaFiscal = _ioc.BuscarTodosRegistros(Of Tabelas.NotaCompra)().Where(Function(x) x.Codigo = CDbl(ed_Entrada.Text)).FirstOrDefault
        ' E.g. materials 1000 minus INSS 110, ISSQN 50, IRRF 15, PIS 6.50, COFINS 30, CSLL 10 and
        ' total quantity 2 gives 1000 - 223.50 = 776.50.
        NotaFiscal.Valor = NotaFiscal.ValorMateriais - (CDbl(ed_VlINSS.Text) + CDbl(ed_VlISSQN.Text) + CDbl(ed_VlIRRF.Text) + CDbl(ed_VlPIS.Text) + CDbl(ed_VlCofins.Text) + CDbl(ed_VlCSLL.Text) + CDbl(ed_TotalQuantidade.Text))
        _ioc.Atualizar(NotaFiscal)
    End Sub

End Class
