' Saves a lot record from this form into DBO.TBL_LOTES through the ADODB recordset TbLotes, after
' checking required fields through the main form's shared error provider. A non-numeric lbl_Cod
' marks a new lot, which gets AddNew and creator stamps. Otherwise the recordset's current row is
' edited in place. After Update, a new lot's generated key is read back and the form reloads
' through Localizar. If another form opened this one (frm_Detalhamento), the key is pushed into
' that form and this form closes. Any exception cancels the pending edit and goes to Trata_Erros.
Imports System.Reflection

#Region "Imports"
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
#End Region

Partial Public Class frm_Lotes
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

#End Region

#Region "Metodos"

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            'Se estiver Desabilitado Sai da Sub
            If btn_Salvar.Enabled = False Then Exit Sub

            'manda o foco pra cima do botao, para os controles serem atualizados
            SendKeys.Send("{TAB}")

            'Botao Gravar
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Processes pending messages so the status text repaints and the queued TAB is handled
            ' before the field values are read.
            Application.DoEvents()

            'Verifica se os Campos Obrigatórios estão Preenchidos

            If Trim(txt_Lote.Text) = "" Then
                ' A failed check only flags its control and does not exit, so every missing field
                ' is marked before the single check below.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nome do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Codigo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "Descrição do Lote Anual é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The product code is required only when IsIndustriaQuimicaAndOutros returns True; any
            ' non-numeric text, empty included, is flagged.
            If IsIndustriaQuimicaAndOutros() Then
                If IsNumeric(txt_Produto.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The save stops here if the error provider reports errors on this form, and focus
            ' moves to a flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            'Gravacao
            With TbLotes
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    ' The recordset is opened only when it is closed, with a pessimistic lock so
                    ' that the row being written can be saved by Update.
                    .Open("SELECT * FROM DBO.TBL_LOTES WHERE (CD_LOTE = 0)", , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                End If

                ' Creator, branch and company are stamped only on insert, while CD_USUARIOAT below
                ' is overwritten on every save.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_FILIAL").Value = Codigo_Filial
                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("DS_LOTE").Value = txt_Lote.Text

                ' Optional dates and codes store NULL when their text is not a valid date or
                ' number, so blank fields never fail the save.
                If IsDate(txt_DtFabricacao.Text) = True Then
                    .Fields("DT_FABRICACAO").Value = txt_DtFabricacao.Text
                Else
                    .Fields("DT_FABRICACAO").Value = DBNull.Value
                End If

                If IsDate(txtVencimentoSuspensaoTributos.Text) = True Then
                    .Fields("DT_VENCIMENTO_SUSPENSAO_TRIBUTOS").Value = txtVencimentoSuspensaoTributos.Text
                Else
                    .Fields("DT_VENCIMENTO_SUSPENSAO_TRIBUTOS").Value = DBNull.Value
                End If

                If IsDate(txt_DtValidade.Text) = True Then
                    .Fields("DT_VENCIMENTO").Value = txt_DtValidade.Text
                Else
                    .Fields("DT_VENCIMENTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_NrPrazo.Text) = True Then
                    .Fields("NR_PRAZO_VALIDADE").Value = txt_NrPrazo.Text
                Else
                    .Fields("NR_PRAZO_VALIDADE").Value = DBNull.Value
                End If

                If IsNumeric(txt_SubGrupo.Text) = True Then
                    .Fields("CD_SUBGRUPO").Value = txt_SubGrupo.Text
                Else
                    .Fields("CD_SUBGRUPO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Produto.Text) = True Then
                    .Fields("CD_MATERIAL").Value = txt_Produto.Text
                Else
                    .Fields("CD_MATERIAL").Value = DBNull.Value
                End If

                .Fields("DS_OBS").Value = txt_OBS.Text
                ' Drops the last five characters of the annual code. For example, "0042-ABCD" (9
                ' characters) keeps Left(..., 4) = "0042". Text shorter than five characters gives
                ' a negative length, and the exception from Left ends in the Catch below.
                .Fields("NR_LOTE_ANUAL").Value = Microsoft.VisualBasic.Left(txt_Codigo.Text, Len(txt_Codigo.Text) - 5)

                If Trim(txt_NomeTecnico.Text) <> "" Then
                    .Fields("DS_NOME_TECNICO_EMBARQUE").Value = txt_NomeTecnico.Text
                Else
                    .Fields("DS_NOME_TECNICO_EMBARQUE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Unidade.Text) = True Then
                    .Fields("CD_UNIDADE").Value = txt_Unidade.Text
                Else
                    .Fields("CD_UNIDADE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Fornecedor.Text) = True Then
                    .Fields("CD_FORNECEDOR").Value = txt_Fornecedor.Text
                Else
                    .Fields("CD_FORNECEDOR").Value = DBNull.Value
                End If

                If Trim(txt_NrLote_Original.Text) <> "" Then
                    .Fields("NR_LOTE_ORIGINAL").Value = txt_NrLote_Original.Text
                Else
                    .Fields("NR_LOTE_ORIGINAL").Value = DBNull.Value
                End If

                If Trim(txt_NrRegistro.Text) <> "" Then
                    .Fields("NR_REGISTRO").Value = txt_NrRegistro.Text
                Else
                    .Fields("NR_REGISTRO").Value = DBNull.Value
                End If

                ' These quantity and weight fields have no IsNumeric guard. Empty or non-numeric
                ' text makes CDbl throw, so the save aborts and the edit is cancelled.
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)

                .Fields("NR_QUANTIDADE_PRODUTO").Value = CDbl(txt_NrQuantidade_Produto.Text)

                .Fields("NR_PESO_BRUTO_UNITARIO").Value = CDbl(txt_PesoBrutoUnitario.Text)
                .Fields("NR_PESO_LIQUIDO_UNITARIO").Value = CDbl(txt_PesoLiquidoUnitario.Text)

                If IsNumeric(txt_Fabricante.Text) = True Then
                    .Fields("CD_FABRICANTE").Value = txt_Fabricante.Text
                Else
                    .Fields("CD_FABRICANTE").Value = DBNull.Value
                End If

                If IsDate(txt_DtEntrada.Text) = True Then
                    .Fields("DT_ENTRADA").Value = txt_DtEntrada.Text
                Else
                    .Fields("DT_ENTRADA").Value = DBNull.Value
                End If

                ' Only the first character of the combo text is stored; an item text such as "2 -
                ' X" stores "2".
                .Fields("NR_PRODUCAO").Value = Mid(cmb_Producao.Text, 1, 1)
                .Fields("NR_ORIGEM").Value = Mid(cmb_Origem.Text, 1, 1)

                ' The update time comes from Busca_DataHora_Servidor rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' With no validity date, the validation flag is forced to index 0. This changes
                ' both the stored value and the visible combo.
                If txt_DtValidade.Text = "" Then
                    cmb_Validar_Data_Validade.SelectedIndex = 0
                End If

                .Fields("X_VALIDAR_DT_VENCIMENTO").Value = cmb_Validar_Data_Validade.SelectedIndex

                ' If Update throws, the Catch calls CancelUpdate so the recordset is not left in a
                ' pending edit.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new lot, the generated key can be read only after Update has inserted the row.
            If IsNumeric(lbl_Cod.Text) = False Then
                lbl_Cod.Text = Busca_Identity("DBO.TBL_LOTES")
            End If

            ' Codigo_Pesquisado is the key Localizar reloads, so the form shows the row just
            ' saved.
            Codigo_Pesquisado = lbl_Cod.Text

            Localizar()

            ' Refreshes the chemical characteristics data after the saved lot has been reloaded.
            Get_Caracteristica_Quimica()

            ' frm_Detalhamento names the form that opened this one. The matching case receives the
            ' saved key, and a name with no case changes nothing there, although this form still
            ' closes.
            If frm_Detalhamento <> "" Then
                Select Case frm_Detalhamento
                    Case "frm_Notas_Faturamento_Itens"
                        frm_Notas_Faturamento_Itens.txt_Lote.Text = lbl_Cod.Text
                    Case "frm_Outras_Notas_Itens"
                        frm_Outras_Notas_Itens.txt_Lote.Text = lbl_Cod.Text
                    Case "frm_Pedidos_Itens"
                        frm_Pedidos_Itens.txt_Lote.Text = lbl_Cod.Text
                    Case "frm_Orcamentos_Itens"
                        frm_Orcamentos_Itens.txt_Lote.Text = lbl_Cod.Text
                    Case "frm_NotaFiscal_Entrada_Itens"
                        frm_NotaFiscal_Entrada_Itens.txt_Lote.Text = lbl_Cod.Text
                    Case "frm_Ordem_Producao_Consumo"
                        frm_Ordem_Producao_Consumo.txt_Lote.Text = lbl_Cod.Text
                    Case "frm_Ordem_Producao_Produto_Produzido"
                        frm_Ordem_Producao_Produto_Produzido.txt_Lote.Text = lbl_Cod.Text
                    Case "frm_Importar_NFe_NotaFiscal_Entrada"
                        frm_Importar_NFe_NotaFiscal_Entrada.txt_Lote.Text = lbl_Cod.Text
                    Case "frm_Importar_NFe_Outras_Notas"
                        frm_Importar_NFe_Outras_Notas.txt_Lote.Text = lbl_Cod.Text
                    Case "frm_Ordem_Producao_Controle_Lotes"
                        ' For the production lot control grid, both the key and the description go
                        ' into the grid's current row.
                        frm_Ordem_Producao_Controle_Lotes.dgv_Pesquisa.CurrentRow.Cells("CD_LOTE").Value = lbl_Cod.Text
                        frm_Ordem_Producao_Controle_Lotes.dgv_Pesquisa.CurrentRow.Cells("DS_LOTE").Value = txt_Lote.Text
                End Select

                ' The key is set again and txt_DescCampo is cleared before the final reload that
                ' runs just before this form closes.
                Codigo_Pesquisado = lbl_Cod.Text
                txt_DescCampo = ""
                Localizar()

                Me.Close()
            Else
                ' When opened on its own, the form stays open on the saved record.
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' Discards a pending AddNew or field edit, but only when the recordset is open.
            If TbLotes.State <> ADODB.ObjectStateEnum.adStateClosed Then TbLotes.CancelUpdate()
            ' The current method's name is appended through reflection so the logged error shows
            ' where it happened.
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

End Class
