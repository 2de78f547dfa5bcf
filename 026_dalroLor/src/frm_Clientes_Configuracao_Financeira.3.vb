' Runs the report, edit, cancel, delete and save actions of a client record form, storing the
' client's identity, linked codes and financial settings in TBL_ENTIDADES through the ADODB
' recordset TbClientes. The label lbl_Cod is the shared state every routine branches on: a numeric
' value means an existing record, anything else is treated as an entry not yet saved. Gravar
' validates the required fields, writes the row, sets Codigo_Pesquisado, calls Localizar and then
' runs the accounting follow-up steps. Relatorio_PJ may call Gravar before building a report
' filtered on the same code. Each routine reports failures through Trata_Erros and shows progress
' in frm_Principal's status bar.
Imports ADODB

Partial Public Class frm_Clientes_Configuracao_Financeira
    Inherits System.Windows.Forms.Form

    Private Sub Relatorio_PJ()

        ' The report needs a stored code to filter on, so the record is saved or offered for
        ' saving before the report is configured.
        Try

            If IsNumeric(lbl_Cod.Text) = False Then

                Call Gravar(0)

                ' The report goes ahead only if lbl_Cod holds a number after the save attempt.
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            Else

                ' The save prompt appears only when the user's permissions allow changes and
                ' btn_Editar is disabled.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            ' DoEvents lets the status text repaint before the report setup starts.
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report is filtered to the current client. For example, lbl_Cod "15" gives the
            ' formula {SEL_ENTIDADES.CD_ENTIDADE} = 15.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES.CD_ENTIDADE} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Ficha_Cadastral_PJ.lay", "FICHA CADASTRAL.", "Ficha Cadastral", Nothing, "", 0)

        Catch ex As Exception

            ' The error text gets the current method's name, found through reflection, so the
            ' report names where it came from, e.g. "Relatorio_PJ".
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' A disabled btn_Editar makes this routine do nothing, so the button state acts as its
            ' guard.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub Cancelar()

        Try

            ' A saved record is reloaded from the database through Localizar, which drops unsaved
            ' edits. An unsaved entry goes to Type_Cast and button state 1 instead.
            If IsNumeric(lbl_Cod.Text) = True Then

                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()

            Else

                Call Type_Cast(Me)
                Call Controla_Botoes(1)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            ' Only a numeric code points to a stored row. Otherwise the entry was never saved, and
            ' the user is only asked to abandon it.
            If IsNumeric(lbl_Cod.Text) = True Then

                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Cliente : " & ed_Entidade.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)

                ' Library documents tied to this form name and code are deleted before the
                ' TBL_ENTIDADES row they refer to.
                Call Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" & Me.Name & "' AND CD_REFERENCIA = " & lbl_Cod.Text & ")")
                Call Deleta_Dados("TBL_ENTIDADES", "(CD_ENTIDADE = " & lbl_Cod.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            ' Both paths end by resetting the form through Novo(2).
            Call Novo(2)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
            frm_Principal.ErrorProvider.Clear()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Saving requires a numeric code and an enabled btn_Salvar. Otherwise it returns
            ' without validating or writing.
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued Tab moves focus off the current field, and the DoEvents below processes
            ' it, so handlers tied to leaving that field run before the values are read.
            SendKeys.Send("{TAB}")

            'VERIFICA SE OS CAMPOS OBRIGATÓRIOS FORAM DIGITADOS
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            Application.DoEvents()

            ' Each blank required field gets an error icon. The check below stops the save if any
            ' error remains, and focus moves to the faulty field.
            If Trim(ed_Entidade.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_Entidade, "Razão Social do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(ed_Fantasia.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_Fantasia, "Nome Fantasia é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Trim(ed_NrCNPJ.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, ed_NrCNPJ, "Número do CNPJ/CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'INICIA GRAVAÇÃO
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            Application.DoEvents()

            Loading_Inicia(False)

            With TbClientes

                Dim Sql As String = ""

                ' A closed recordset is opened on a query that matches CD_ENTIDADE = 0, with a
                ' dynamic cursor and pessimistic locking. When it is already open and the code is
                ' numeric, it is used as it is, and the fields below are written to its current
                ' row.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = ""
                ElseIf IsNumeric(lbl_Cod.Text) = False Then
                    .Close()
                    Sql = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = ""
                End If

                ' New rows record the creating user and branch. CD_USUARIOAT is overwritten on
                ' every save.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_FILIAL").Value = Codigo_Filial
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' Optional lookup codes are stored only when numeric, and as NULL otherwise. For
                ' example, a blank seller field gives CD_VENDEDOR = NULL.
                If IsNumeric(txt_Vendedor.Text) = True Then .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text Else .Fields("CD_VENDEDOR").Value = DBNull.Value
                If IsNumeric(txt_Transportador.Text) = True Then .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text Else .Fields("CD_TRANSPORTADOR").Value = DBNull.Value
                If IsNumeric(txt_Carteira.Text) = True Then .Fields("CD_CARTEIRA").Value = txt_Carteira.Text Else .Fields("CD_CARTEIRA").Value = DBNull.Value
                If IsNumeric(txt_Forma_Pagamento.Text) = True Then .Fields("CD_FORMA_PAGAMENTO").Value = txt_Forma_Pagamento.Text Else .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                If IsNumeric(txt_Tabela_Preco.Text) = True Then .Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text Else .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                If IsNumeric(txt_Frete.Text) = True Then .Fields("CD_FRETE").Value = txt_Frete.Text Else .Fields("CD_FRETE").Value = DBNull.Value
                If IsNumeric(txt_Moeda.Text) = True Then .Fields("CD_MOEDA").Value = txt_Moeda.Text Else .Fields("CD_MOEDA").Value = DBNull.Value

                .Fields("NR_CPFCNPJ").Value = ed_NrCNPJ.Text
                .Fields("DS_ENTIDADE").Value = ed_Entidade.Text
                .Fields("DS_FANTASIA").Value = ed_Fantasia.Text

                ' Unlike the lookup codes, a blank best-day value is stored as 0 rather than NULL.
                If IsNumeric(txt_NrMelhor_Dia.Text) = True Then .Fields("NR_MELHOR_DIA").Value = txt_NrMelhor_Dia.Text Else .Fields("NR_MELHOR_DIA").Value = 0

                'Campos da ABA Configurações Financeiras
                .Fields("X_FATURAMENTO_BLOQUEADO").Value = cmb_FaturamentoBloqueado.SelectedIndex
                ' Each combo stores its SelectedIndex, meaning the position of the chosen item,
                ' which is -1 when nothing is selected.
                .Fields("X_EXIGE_ORDEM_COMPRA").Value = cmb_ExigeOC.SelectedIndex
                .Fields("X_PRECO_VENDA_CUSTO_MEDIO").Value = cmb_Vender_Preco_Custo_Medio.SelectedIndex
                .Fields("X_RETEM_ISS").Value = cmb_Retem_ISS.SelectedIndex
                .Fields("X_RETEM_INSS").Value = cmb_Retem_INSS.SelectedIndex
                .Fields("X_RETEM_IRRF").Value = cmb_Retem_IRRF.SelectedIndex
                .Fields("X_RETEM_PIS").Value = cmb_Retem_PIS.SelectedIndex
                .Fields("X_RETEM_COFINS").Value = cmb_Retem_Cofins.SelectedIndex
                .Fields("X_RETEM_CSLL").Value = cmb_Retem_CSLL.SelectedIndex
                .Fields("X_EXIBIR_HISTORICO_MOVIMENTACAO").Value = cmb_Exibir_Historico_Movimentacao.SelectedIndex
                .Fields("X_CONTRIBUINTE_REGIME_ESPECIAL").Value = cmb_ContruinteICMSRegimeEspecial.SelectedIndex

                'Informações para Boleto Bancário
                .Fields("PR_MULTA_BOLETO").Value = CDbl(txt_PrMulta.Text)
                ' CDbl throws on blank or non-numeric text, for example CDbl(""). The exception
                ' goes to the Catch block, which cancels the pending row changes.
                .Fields("PR_JUROS_BOLETO").Value = CDbl(txt_PrJuros.Text)
                .Fields("PR_DESC_BOLETO").Value = CDbl(txt_PrDesconto_Boleto.Text)
                .Fields("PR_COTA_CAPITAL_FUNRURAL").Value = CDbl(txt_PrCota_Capital_Funrural.Text)
                If IsNumeric(txt_NrDias_Desconto_Boleto.Text) = True Then .Fields("NR_DIAS_DESCONTO_BOLETO").Value = txt_NrDias_Desconto_Boleto.Text Else .Fields("NR_DIAS_DESCONTO_BOLETO").Value = 0

                ' Only this day count falls back to NULL. Its neighbours fall back to 0.
                If IsNumeric(txt_NrDiasLibera_Venda.Text) = True Then .Fields("NR_DIAS_LIBERAR_VENDAS").Value = txt_NrDiasLibera_Venda.Text Else .Fields("NR_DIAS_LIBERAR_VENDAS").Value = DBNull.Value
                If IsNumeric(txt_NrDias_Validade_Orcamento.Text) = True Then .Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value = txt_NrDias_Validade_Orcamento.Text Else .Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value = 0

                .Fields("PR_DESCONTO_FINANCEIRO").Value = CDbl(txt_PrDesconto_Financeiro.Text)

                .Fields("X_ENVIAR_DANFE_PDF").Value = cmb_Enviar_Danfe_PDF.SelectedIndex
                .Fields("X_ENVIAR_BOLETO_PDF").Value = cmb_Enviar_Boleto_PDF.SelectedIndex
                .Fields("X_ISENTO_PIS_COFINS").Value = cmb_IsentoPISCOFINS.SelectedIndex
                .Fields("X_ISENTO_ICMS").Value = cmb_IsentoICMS.SelectedIndex
                .Fields("X_DESCONTA_RETENCAO_TOTAL_NF").Value = cmb_Desconta_RetencaoNF.SelectedIndex

                ' The update timestamp comes from Busca_DataHora_Servidor, not from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Update commits every field assignment above in one write.
                .Update()

            End With


            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' For a new row, the generated CD_ENTIDADE is read back after Update and copied to the
            ' code fields. Both branches then reload the record through Localizar.
            If IsNumeric(lbl_Cod.Text) = False Then

                lbl_Cod.Text = TbClientes.Fields("CD_ENTIDADE").Value
                txt_Codigo.Text = lbl_Cod.Text

                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()

            Else
                Codigo_Pesquisado = lbl_Cod.Text

                Call Localizar()
            End If

            ' When automatic account creation applies, the account is generated either for the
            ' current company only or for all companies, depending on
            ' X_Criar_Conta_Contabil_Plano_Todas_Empresas.
            If Verifica_Empresa_Gera_Conta_Ctb_Automatica() = True Then

                If X_Criar_Conta_Contabil_Plano_Todas_Empresas = False Then

                    Call Gera_Conta_CTB_Clientes(ed_NrCNPJ.Text, ed_Entidade.Text, X_ESTRANGEIRA, txt_Codigo.Text, Codigo_Empresa, "", False)

                Else

                    Call Gera_Conta_CTB_Clientes_Todas_Empresas(ed_NrCNPJ.Text, ed_Entidade.Text, X_ESTRANGEIRA, txt_Codigo.Text, "")

                End If

            End If

            If X_Gera_Conta_Adto = True Then
                Call Gerar_Conta_Corrente_Aditantamento(Cod_Conta_CTB_Adto, lbl_Cod.Text, ed_Entidade.Text, False, False)
            End If

            ' When the form was opened from another form, the saved code is placed in that form's
            ' txt_Tecnico field and this form closes. The final "Pronto." status is skipped. A
            ' name not listed leaves the caller unchanged but still closes the form.
            If frm_Detalhamento <> "" Then

                Select Case frm_Detalhamento

                    Case "frm_Ordem_Servico_Produtos"

                        frm_Ordem_Servico_Produtos.txt_Tecnico.Text = lbl_Cod.Text

                    Case "frm_Ordem_Servico_Servicos"

                        frm_Ordem_Servico_Servicos.txt_Tecnico.Text = lbl_Cod.Text

                    Case "frm_Requisicao_Servicos"

                        frm_Requisicao_Servicos.txt_Tecnico.Text = lbl_Cod.Text

                End Select

                txt_DescCampo = ""

                Me.Close()
                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' CancelUpdate runs only on an open recordset (State 1) that sits on a record, with
            ' neither BOF nor EOF. It discards field values assigned before the failure.
            If TbClientes.State = 1 AndAlso Not TbClientes.BOF AndAlso Not TbClientes.EOF Then TbClientes.CancelUpdate()

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


End Class
