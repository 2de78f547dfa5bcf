' Saves one fiscal-operation record (table TBL_CME) from this form's controls. The save runs in a
' fixed order. It forces pending control validation, checks the required fields (which set depends
' on the operation type), and flags every failure on frm_Principal's shared ErrorProvider before
' deciding whether to stop. Only a clean pass writes the form-level ADO recordset TbCME, either by
' appending a row or by editing its current row, and commits with Update. After that it reloads
' through Localizar and, when the form was opened on behalf of another form, hands the code back
' to that form and closes.
Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

#Region "Rotinas"
    Private Sub Gravar(ByVal Comando As System.Byte)
        Try
            ' A disabled save button blocks the whole routine, so any caller gets the same guard
            ' as a button click.
            If Not btn_Salvar.Enabled Then Exit Sub

            'Coloca TAB para disparar o validating do controle em foco.
            SendKeys.Send("{TAB}")

            ' SendKeys.Send only queues the TAB keystroke. The DoEvents after the status text
            ' pumps the message loop, which lets the TAB land and the focused control's Validating
            ' run before the checks below read the controls.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            'Formata Caixas de Texto
            Formata_Campos()

            'Verifica o fornecedor de NFSe
            Dim fornecedorNFSE As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_SOFTWARE_NFSE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")

            'Verifica se é um novo registro
            If Not IsNumeric(txt_Codigo.Text) Then
                ' A non-numeric code marks a new record, and the code is filled from Busca_MaxItem
                ' before validation runs. A save that then fails validation still leaves this
                ' numeric code in the field. The next attempt skips this step, and whether it
                ' inserts or updates is decided later by Verifica_Existe.
                txt_Codigo.Text = Funcoes.Busca_MaxItem("CD_CME", "TBL_CME", "")
            End If

            ' Every check below runs even after an earlier one fails. Each failure is flagged on
            ' frm_Principal.ErrorProvider, and the flags are judged all together by
            ' Verifica_ErrorProvider, so one save attempt marks every missing field at once.
            If Trim(txt_Natureza.Text) = "" Then
                'Se existe erro Seta foco no controle com erro.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "Nome da Natureza é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' The required codes are only tested with IsNumeric here. Their actual existence in
            ' their own tables is not checked by this method.
            If Not IsNumeric(txt_CFOP_Contribuinte.Text) Then
                'Se existe erro Seta foco no controle com erro.
                Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_Contribuinte, "Código do CFOP para Contribuinte é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_CFOP_NContribuinte.Text) Then
                'Se existe erro Seta foco no controle com erro.
                Provider_Erro(frm_Principal.ErrorProvider, txt_CFOP_NContribuinte, "Código do CFOP para não Contribuinte é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_SitTributaria.Text) Then
                'Se existe erro Seta foco no controle com erro.
                Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria, "Código da Situação Tributária é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            ' The company code must be numeric because it is later written straight into
            ' CD_EMPRESA with no null fallback, unlike the optional codes.
            If Not IsNumeric(txt_Empresa.Text) Then
                'Se existe erro Seta foco no controle com erro.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Operation index 0 validates the entry-side PIS/COFINS and IPI fields, and any other
            ' index validates the exit-side ones. Both sets are still written to the record
            ' further down, with null for whichever is non-numeric.
            If cmb_Operacao.SelectedIndex = 0 Then 'Entradas

                ' The Pis/Cofins credit type is required only for entries. Its debit counterpart
                ' is checked only in the exit branch.
                If Not IsNumeric(txt_Tipo_Credito_PisCofins.Text) Then
                    'Se existe erro Seta foco no controle com erro.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Credito_PisCofins, "Código do Tipo de Crédito Pis/Cofins é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                If Not IsNumeric(txt_SitTributaria_IPI_Entrada.Text) Then
                    'Se existe erro Seta foco no controle com erro.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_IPI_Entrada, "Código da Situação Tributária IPI de Entrada é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                If Not IsNumeric(txt_SitTributaria_PIS_Entrada.Text) Then
                    'Se existe erro Seta foco no controle com erro.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_PIS_Entrada, "Código da Situação Tributária PIS de Entrada é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If


                If Not IsNumeric(txt_SitTributaria_COFINS_Entrada.Text) Then
                    'Se existe erro Seta foco no controle com erro.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_COFINS_Entrada, "Código da Situação Tributária COFINS de Entrada é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If


            Else 'Saidas 

                ' For exits, the debit type and the PIS, IPI and COFINS exit codes are required.
                ' The entry-side fields may stay blank and are then stored as null.
                If Not IsNumeric(txt_Tipo_Debito_PisCofins.Text) Then
                    'Se existe erro Seta foco no controle com erro.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Debito_PisCofins, "Código do Tipo de Débito Pis/Cofins é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                If Not IsNumeric(txt_SitTributaria_PIS_Saida.Text) Then
                    'Se existe erro Seta foco no controle com erro.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_PIS_Saida, "Código da Situação Tributária PIS de Saída é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                If Not IsNumeric(txt_SitTributaria_IPI_Saida.Text) Then
                    'Se existe erro Seta foco no controle com erro.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_IPI_Saida, "Código da Situação Tributária IPI de Saída é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                If Not IsNumeric(txt_SitTributaria_COFINS_Saida.Text) Then
                    'Se existe erro Seta foco no controle com erro.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SitTributaria_COFINS_Saida, "Código da Situação Tributária COFINS de Saída é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

            End If

            'Campos utilizados apenas para Venda a Ordem - Serão obrigatórios quando o Comportamento VENDA for A ORDEM
            If txt_TipoDoc.Enabled Or cmb_Venda_Ordem.SelectedIndex = 1 Then
                ' The document type becomes required when its box is enabled or when the
                ' Venda_Ordem combo is on index 1. Either condition alone is enough.
                If Not IsNumeric(txt_TipoDoc.Text) Then
                    'Se existe erro Seta foco no controle com erro.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If



            End If

            ' If any control still carries an ErrorProvider flag, from the checks above or from an
            ' earlier Validating, the user is warned, focus jumps to a flagged control, and the
            ' routine ends before TbCME is touched, so nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                'Seta foco no controle com erro.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The status text is refreshed and DoEvents is called again so the message shows
            ' before the recordset work begins.
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia(False)

            ' TbCME is a form-level recordset that lives across calls. It is opened here only when
            ' closed, so a recordset left open by other code keeps its current position for the
            ' edits below.
            With TbCME


                If .State = ADODB.ObjectStateEnum.adStateClosed Then

                    Dim sSQL As String

                    ' The filter CD_CME = 0 opens a cursor that holds at most the rows with that
                    ' code. It serves as a place to append new rows, not as a lookup of the record
                    ' being saved.
                    sSQL = "SELECT * FROM DBO.TBL_CME WHERE (CD_CME = 0)"
                    ' A dynamic cursor with pessimistic locking makes ADO lock a row as soon as
                    ' editing starts on it. That lock is released by Update or by CancelUpdate in
                    ' the Catch.
                    .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    sSQL = ""

                End If

                ' When the code is not found in TBL_CME, a new row is appended. When it is found,
                ' no move happens, and the assignments below overwrite whatever row TbCME
                ' currently points at. Editing therefore depends on TbCME already being positioned
                ' on that record.
                If Not Funcoes.Verifica_Existe(txt_Codigo.Text, "TBL_CME", "CD_CME", 0) Then
                    .AddNew()
                    ' CD_USUARIO is set only on insert, so it keeps the creating user.
                    ' CD_USUARIOAT below is rewritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario 'Inclusão
                End If

                ' The code is always written, including on edits. For an existing row it rewrites
                ' the same value.
                .Fields("CD_CME").Value = txt_Codigo.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario 'Atualização
                ' The situation, name and company are written as typed, with no null fallback.
                ' They were required above, so a failed check never reaches this point.
                .Fields("DS_SITTRIBUTARIA").Value = txt_SitTributaria.Text
                .Fields("DS_CME").Value = txt_Natureza.Text
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text

                ' Optional numeric codes follow one pattern: numeric text is stored as typed,
                ' anything else, including blank, becomes DBNull. For example, "5102" is stored as
                ' 5102, while "" or "abc" stores null.
                If IsNumeric(txt_CFOP_Contribuinte.Text) Then
                    .Fields("CD_CFOP_CONTRIBUINTE").Value = txt_CFOP_Contribuinte.Text
                Else
                    .Fields("CD_CFOP_CONTRIBUINTE").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_CFOP_NContribuinte.Text) Then
                    .Fields("CD_CFOP_NAO_CONTRIBUINTE").Value = txt_CFOP_NContribuinte.Text
                Else
                    .Fields("CD_CFOP_NAO_CONTRIBUINTE").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_CFOP_Servico.Text) Then
                    .Fields("CD_CFOP_SERVICO").Value = txt_CFOP_Servico.Text
                Else
                    .Fields("CD_CFOP_SERVICO").Value = System.DBNull.Value
                End If


                If IsNumeric(txt_CFOP_ECF.Text) Then
                    .Fields("CD_CFOP_ECF").Value = txt_CFOP_ECF.Text
                Else
                    .Fields("CD_CFOP_ECF").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_CME_Devolucao.Text) Then
                    .Fields("CD_CME_DEVOLUCAO").Value = txt_CME_Devolucao.Text
                Else
                    .Fields("CD_CME_DEVOLUCAO").Value = System.DBNull.Value
                End If

                ' The Venda a Ordem document type is saved whenever it is numeric, even if the
                ' Venda_Ordem combo is not on index 1.
                If IsNumeric(txt_TipoDoc.Text) Then
                    .Fields("CD_TIPO_DOCUMENTO_VENDA_ORDEM").Value = txt_TipoDoc.Text
                Else
                    .Fields("CD_TIPO_DOCUMENTO_VENDA_ORDEM").Value = System.DBNull.Value
                End If

                'PIS/COFINS
                If IsNumeric(txt_SitTributaria_IPI_Entrada.Text) Then
                    .Fields("CD_SITTRIBUTARIA_IPI_ENTRADA").Value = txt_SitTributaria_IPI_Entrada.Text
                Else
                    .Fields("CD_SITTRIBUTARIA_IPI_ENTRADA").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_SitTributaria_IPI_Saida.Text) Then
                    .Fields("CD_SITTRIBUTARIA_IPI_SAIDA").Value = txt_SitTributaria_IPI_Saida.Text
                Else
                    .Fields("CD_SITTRIBUTARIA_IPI_SAIDA").Value = System.DBNull.Value
                End If
                ' The PIS entry box feeds two columns: CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA here
                ' and CD_SITTRIBUTARIA_PIS_ENTRADA further down. The PIS exit box does the same,
                ' so each pair always holds one value.
                If IsNumeric(txt_SitTributaria_PIS_Entrada.Text) Then
                    .Fields("CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA").Value = txt_SitTributaria_PIS_Entrada.Text
                Else
                    .Fields("CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_SitTributaria_PIS_Saida.Text) Then
                    .Fields("CD_SITTRIBUTARIA_PIS_COFINS_SAIDA").Value = txt_SitTributaria_PIS_Saida.Text
                Else
                    .Fields("CD_SITTRIBUTARIA_PIS_COFINS_SAIDA").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_SitTributaria_COFINS_Entrada.Text) Then
                    .Fields("CD_SITTRIBUTARIA_COFINS_ENTRADA").Value = txt_SitTributaria_COFINS_Entrada.Text
                Else
                    .Fields("CD_SITTRIBUTARIA_COFINS_ENTRADA").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_SitTributaria_COFINS_Saida.Text) Then
                    .Fields("CD_SITTRIBUTARIA_COFINS_SAIDA").Value = txt_SitTributaria_COFINS_Saida.Text
                Else
                    .Fields("CD_SITTRIBUTARIA_COFINS_SAIDA").Value = System.DBNull.Value
                End If
                ' This is the second column fed by the PIS entry box. It repeats the same
                ' IsNumeric test, so it matches the PIS_COFINS_ENTRADA column set above.
                If IsNumeric(txt_SitTributaria_PIS_Entrada.Text) Then
                    .Fields("CD_SITTRIBUTARIA_PIS_ENTRADA").Value = txt_SitTributaria_PIS_Entrada.Text
                Else
                    .Fields("CD_SITTRIBUTARIA_PIS_ENTRADA").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_SitTributaria_PIS_Saida.Text) Then
                    .Fields("CD_SITTRIBUTARIA_PIS_SAIDA").Value = txt_SitTributaria_PIS_Saida.Text
                Else
                    .Fields("CD_SITTRIBUTARIA_PIS_SAIDA").Value = System.DBNull.Value
                End If
                'ISS
                If IsNumeric(txt_SitTributaria_ISS.Text) Then
                    .Fields("CD_SITTRIBUTARIA_ISS").Value = txt_SitTributaria_ISS.Text
                Else
                    .Fields("CD_SITTRIBUTARIA_ISS").Value = System.DBNull.Value
                End If

                ' Free-text fields are stored exactly as typed when they contain anything other
                ' than spaces. Blank or whitespace-only text becomes DBNull rather than an empty
                ' string.
                If Trim(txt_Extensao_Contabil.Text) <> "" Then
                    .Fields("DS_EXTENSAO_CONTABIL").Value = txt_Extensao_Contabil.Text
                Else
                    .Fields("DS_EXTENSAO_CONTABIL").Value = System.DBNull.Value
                End If

                If Trim(txt_Extensao_Contabil_AVista.Text) <> "" Then
                    .Fields("DS_EXTENSAO_CONTABIL_AVISTA").Value = txt_Extensao_Contabil_AVista.Text
                Else
                    .Fields("DS_EXTENSAO_CONTABIL_AVISTA").Value = System.DBNull.Value
                End If

                'Verifica se houve alteração no controle de estoque
                If cmb_Estoque.SelectedIndex <> Convert.ToInt32(.Fields("X_ESTOQUE").Value) Then
                    ' This comparison reads the stored X_ESTOQUE before it is overwritten a few
                    ' lines below, so it has to stay ahead of that assignment. When the stock
                    ' setting changed and Get_Movimentacao_Estoque reports movements, the user
                    ' only gets a warning, and the save goes on.
                    If Get_Movimentacao_Estoque() Then
                        MsgBox("A Natureza de Estoque Atual possui Movimentação de Notas Fiscais!" & _
                               vbCrLf & _
                                "Fique Atento para Novos Recalculos do Estoque.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                End If

                ' The same recordset is named explicitly here. Inside the With block it is the
                ' same object as the dotted calls.
                TbCME.Fields("NR_TIPO_TRIBUTACAO_PRESTADOR").Value = cmbTipoTributacaoPrestador.SelectedIndex

                ' The transaction code is one-based: operation index 0 (entries) stores 1, and
                ' index 1 stores 2.
                .Fields("CD_TRANSACAO").Value = cmb_Operacao.SelectedIndex + 1
                ' The combos from here on store their SelectedIndex directly. The order of each
                ' combo's items therefore defines the stored value, reordering items changes what
                ' existing rows mean, and a combo with no selection stores -1.
                .Fields("X_ESTOQUE").Value = cmb_Estoque.SelectedIndex
                .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
                .Fields("X_IPI").Value = cmb_IPI.SelectedIndex
                .Fields("X_ICMS_CONTRIBUINTE").Value = cmb_ICMS_Contribuinte.SelectedIndex
                .Fields("X_ICMS_NAO_CONTRIBUINTE").Value = cmb_ICMS_NContribuinte.SelectedIndex
                .Fields("X_SITTRIBUTARIA").Value = cmb_SubTributaria.SelectedIndex
                .Fields("X_FATURAMENTO").Value = cmb_Faturamento.SelectedIndex
                .Fields("X_REDICMS").Value = cmb_RedICMS.SelectedIndex
                .Fields("X_REDICMSST").Value = cmb_RedICMSST.SelectedIndex
                .Fields("X_DIFALIQUOTA").Value = cmb_DifAliquota.SelectedIndex
                .Fields("X_COFINS").Value = cmb_Cofins.SelectedIndex
                .Fields("X_PIS").Value = cmb_PIS.SelectedIndex
                .Fields("X_CUSTO_MEDIO").Value = cmb_CustoMedio.SelectedIndex
                .Fields("X_ZONA_FRANCA").Value = cmb_ZonaFranca.SelectedIndex
                .Fields("X_IPI_BICMS").Value = cmb_IPI_BaseICMS.SelectedIndex
                .Fields("X_IPI_BICMSST").Value = cmb_IPI_BaseICMSST.SelectedIndex
                .Fields("X_FUNRURAL").Value = cmb_Funrural.SelectedIndex
                .Fields("X_IRRF").Value = cmb_IRRF.SelectedIndex
                .Fields("X_CONTABILIDADE").Value = cmb_Contabilidade.SelectedIndex
                .Fields("NR_MOD_BC").Value = cmb_ModBC.SelectedIndex
                .Fields("NR_MOD_BCST").Value = cmb_ModBCST.SelectedIndex
                .Fields("X_CREDITA_ICMS").Value = cmb_Credita_Icms.SelectedIndex
                .Fields("X_CREDITA_ICMS_ST").Value = cmb_Credita_Icms_ST.SelectedIndex
                .Fields("X_CREDITA_PIS").Value = cmb_Credita_Pis.SelectedIndex
                .Fields("X_CREDITA_COFINS").Value = cmb_Credita_Cofins.SelectedIndex
                .Fields("X_CREDITA_PIS_COFINS_CTE").Value = cmbCreditaPisCofinsCTe.SelectedIndex
                .Fields("X_CREDITA_IPI").Value = cmb_Credito_IPI.SelectedIndex
                .Fields("X_INFORMAR_CONTA_CTB_ENTRADAS").Value = cmb_Informar_Conta_Entradas.SelectedIndex
                .Fields("X_II").Value = cmb_II.SelectedIndex
                .Fields("X_PRE_EMPREGO").Value = cmb_PreEmprego.SelectedIndex
                .Fields("X_CALC_PRECO_VENDA_MARKUP").Value = cmb_CAL_PRECO_VENDA_MARKUP.SelectedIndex
                .Fields("X_ROYALTIE").Value = cmb_Royaltie.SelectedIndex
                .Fields("X_REGRA_VENDA_SUBGRUPO").Value = cmb_RegraVenda_SubGrupo.SelectedIndex
                .Fields("X_CSLL").Value = cmb_CSLL.SelectedIndex
                .Fields("X_INSS").Value = cmb_INSS_Servico.SelectedIndex
                .Fields("X_EXIBIR_REL_FISCAL").Value = cmb_Rel_Fiscal.SelectedIndex
                .Fields("X_EXIBIR_REL_FATURAMENTO").Value = cmb_Rel_Faturamento.SelectedIndex
                .Fields("X_MOSTRAR_LMP").Value = cmb_Mostrar_LMP.SelectedIndex
                ' Only the first character of the combo text is stored. For example, text "2 -
                ' something" stores "2", and empty text stores an empty string.
                .Fields("CD_TIPO_BASE_INSS").Value = Mid(cmb_ModBCINSS.Text, 1, 1)
                .Fields("X_VENDA_ORDEM").Value = cmb_Venda_Ordem.SelectedIndex
                .Fields("X_VENDA_FORA").Value = cmb_Venda_Fora.SelectedIndex
                .Fields("X_EXPORTACAO").Value = cmb_Exportacao.SelectedIndex
                .Fields("X_DESABILITA_CALCULO_IMPOSTOS").Value = cmb_Desabilita_Calculo_Impostos.SelectedIndex
                .Fields("X_ZERA_BASE_VALOR_ICMS").Value = cmb_Zera_Base_Valor_ICMS.SelectedIndex
                .Fields("X_DEDUZIR_ICMS_NORMAL_ZERA_BASE_VALOR_ICMS").Value = cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.SelectedIndex
                .Fields("NR_BASE_ICMSST_SCANC").Value = cmb_BaseICMSST_SCANC.SelectedIndex
                .Fields("X_MOVIMENTA_LIMITE_CREDITO").Value = cmb_Movimenta_Limite_Credito.SelectedIndex
                .Fields("X_TOTAL_PRODUTO_NFE").Value = cmb_Total_Produto_Total_NFe.SelectedIndex
                .Fields("X_DIFERIMENTO_PARCIAL_ICMS").Value = cmb_Diferimento_ICMS.SelectedIndex
                .Fields("X_ATUALIZA_VALOR_REPOSICAO").Value = cmb_Atualiza_Valor_Reposicao.SelectedIndex
                .Fields("X_FRETE_BICMS").Value = cmb_Frete_BaseICMS.SelectedIndex
                .Fields("X_PAUTA_SOMENTE_BICMSST").Value = cmb_Pauta_Somente_ICMSST.SelectedIndex
                .Fields("X_OUTROS_VALORES_BICMS").Value = cmb_Outros_Valores_BaseICMS.SelectedIndex
                .Fields("X_FRETE_BIPI").Value = cmb_Soma_Frete_BIPI.SelectedIndex
                .Fields("X_ICMS_TOTAL_NF").Value = cmb_Soma_ICMS_Total_NF.SelectedIndex
                .Fields("X_II_TOTAL_NF").Value = cmb_Soma_II_Total_NF.SelectedIndex
                .Fields("X_AFRMM_TOTAL_NF").Value = cmbSomarAFRMMTotalNF.SelectedIndex
                .Fields("X_ISS").Value = cmb_ISS.SelectedIndex

                .Fields("X_OPERACAO_COMBUSTIVEL").Value = cmb_Operacao_Combustivel.SelectedIndex

                .Fields("X_SOMAR_COFINS_TOTAL_NF").Value = cmb_Somar_Cofins_Total_NF.SelectedIndex
                .Fields("X_SOMAR_PIS_TOTAL_NF").Value = cmb_Somar_PIS_Total_NF.SelectedIndex
                .Fields("X_VEICULOS_NOVOS_NFE").Value = cmb_Detalhar_Veiculos_Novos_NFe.SelectedIndex
                .Fields("X_GERAR_IMPOSTOS_RETIDOS").Value = cmb_Gerar_Retencao_Impostos_NF_Entrada.SelectedIndex
                .Fields("X_VALIDAR_PAUTA_ACIMA_VALOR").Value = cmb_Validar_Pauta_Acima_Valor.SelectedIndex

                .Fields("X_GERA_C197_AUTOMATICO").Value = cmb_Gerar_C197_Automatico.SelectedIndex

                .Fields("X_EXIBIR_HISTORICO_MATERIAL").Value = cmb_Exibir_Historico_Material.SelectedIndex

                .Fields("X_CONSIDERAR_VALOR_IPI_PDV").Value = cmb_Considerar_Valor_IPI_PDV.SelectedIndex
                .Fields("X_IPI_BASE_PIS").Value = cmb_Somar_IPI_Base_PIS.SelectedIndex
                .Fields("X_IPI_BASE_COFINS").Value = cmb_Somar_IPI_Base_Cofins.SelectedIndex

                .Fields("X_FRETE_BASE_PIS").Value = cmb_Somar_Frete_Base_PIS.SelectedIndex
                .Fields("X_FRETE_BASE_COFINS").Value = cmb_Somar_Frete_Base_Cofins.SelectedIndex

                .Fields("X_CFOP_PADRAO_ST_PDV").Value = cmb_CFOP_Padrao_ST_PDV.SelectedIndex

                .Fields("X_IMPORTAR_IMPOSTOS_XML_NFE").Value = cmb_Importar_ICMS_Conforme_XML_NFe.SelectedIndex
                .Fields("X_IMPORTAR_PIS_COFINS_XML_NFE").Value = cmb_Importar_PIS_COFINS_Conforme_XML_NFe.SelectedIndex

                .Fields("NR_GERAR_PRODUTOS_FICHA_TECNICA").Value = cmb_Gerar_Produto_Ficha_Tecnica.SelectedIndex

                .Fields("X_GERAR_OBS_PRODUTO_PRINCIPAL_FICHA_TECNICA").Value = cmb_Gerar_Obs_Produto_Principal_FT.SelectedIndex

                .Fields("X_SOMAR_ICMS_ST_TOTAL_NF").Value = cmb_Somar_ICMS_ST_Total_NF.SelectedIndex

                .Fields("X_GERA_GRUPO_REPASSE_ICMS_ST").Value = cmbGeraGrupoRepasseICMSST.SelectedIndex

                .Fields("X_PIS_COFINS_POR_QUANTIDADE").Value = cmb_Pis_Cofins_Quantidade.SelectedIndex

                .Fields("X_IPI_POR_QUANTIDADE").Value = cmb_Ipi_Quantidade.SelectedIndex

                .Fields("X_DEDUZIR_DESCONTO_RATEADO_IMPOSTOS_SERVICOS").Value = cmb_Deduzir_Desconto_Rateado_Impostos_Servicos.SelectedIndex

                .Fields("X_DEDUZIR_ICMS_NORMAL_VALOR_ICMS_ST").Value = cmb_Deduzir_Icms_Normal_Icms_ST.SelectedIndex

                ' The percentage boxes go through CDbl with no blank check. Text that CDbl cannot
                ' convert raises an exception, which sends control to the Catch with the edit
                ' cancelled.
                .Fields("NR_PERCENTUAL_DIFERIDO").Value = CDbl(txt_PrDiferimento.Text)
                .Fields("NR_PERCENTUAL_IRRF_PRODUTO").Value = CDbl(txt_PrIRRFProduto.Text)
                .Fields("NR_PERCENTUAL_CSLL_PRODUTO").Value = CDbl(txt_PrCSLLProduto.Text)
                .Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value = CDbl(txt_NrAliquota_Tributo_NF.Text)
                .Fields("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO").Value = CDbl(txt_NrAliquota_Tributo_NF_Importacao.Text)

                .Fields("X_IMPORTAR_IMPOSTOS_IPI_XML_NFE").Value = cmb_Importar_IPI_Conforme_XML_NFe.SelectedIndex
                .Fields("NR_EXIBILIDADE_ISS_NFE").Value = cmb_Exibilidade_ISS_NFe.SelectedIndex
                .Fields("X_INDICADOR_INCENTIVO_ISS").Value = cmb_indIncentivo.SelectedIndex
                .Fields("X_SIMPLES_FATURAMENTO_ENTREGA_FUTURA").Value = cmb_Simples_Faturamento_Entrega_Futura.SelectedIndex
                .Fields("X_ENVIAR_CALCULO_ISS_TRANSMISSAO_NFSE").Value = cmbEnviarCalculoISSTransmissaoNfse.SelectedIndex
                .Fields("NR_TIPO_MENSAGEM_CREDITO_ICMSST").Value = cmb_Mensagem_Credito_BaseValorST.SelectedIndex
                .Fields("X_EXIGIBILIDADE_SUSPENSA").Value = cmb_Gerar_Base_ISS.SelectedIndex
                'NOVAS REGRAS CME
                .Fields("X_ATUALIZA_DT_ULTIMA_COMPRA").Value = cmb_AtualizaUltimaCompra.SelectedIndex
                .Fields("X_GERAR_ICMS_ST_RETIDO_ANTERIORMENTE").Value = cmb_GerarICMSSTRetidoAnteriormente.SelectedIndex
                .Fields("X_DEDUZIR_ICMS_DESONERADO").Value = cmbDeduzirIcmsDesonerado.SelectedIndex
                .Fields("NR_MOVIMENTACAO").Value = cmbMovimentacao.SelectedIndex
                .Fields("X_SENAR").Value = cmbSenar.SelectedIndex


                .Fields("X_DEDUZIR_ICMS_BASE_PIS_COFINS_CUPONS").Value = cmbDiminuirIcmsBasePisCofinsCupons.SelectedIndex

                .Fields("X_DESCONTAR_DEDUCOES_ISSQN").Value = cmbDescontarDeducoesBCISSQN.SelectedIndex


                ' The ISSQN retention type is written only when cdUtilizaAPI is 4. In any other
                ' case the column is left as it was: the prior value on an edit, the table default
                ' on an insert. Index 0 counts as no selection.
                If cdUtilizaAPI = 4 Then

                    If cmbTipoRetencaoISSQN.SelectedIndex > 0 Then
                        .Fields("NR_TIPO_RET_ISSQN").Value = cmbTipoRetencaoISSQN.SelectedIndex
                    Else
                        .Fields("NR_TIPO_RET_ISSQN").Value = Nothing
                    End If
                End If

                'Somente para SISNFE é tabela 1 da iss e para os outros tem que mapear
                If fornecedorNFSE = "SISNFE" Then
                    ' For the SISNFE provider, read earlier from TBL_EMPRESAS_FILIAIS for the
                    ' current branch and company, the combo index is stored directly. Any other
                    ' provider stores the code parsed from the item text.
                    .Fields("NR_TRIBUTACAO_ISSQN").Value = cmb_Tributacao_ISSQN.SelectedIndex
                Else
                    ' A SelectedIndex of -1 means nothing was picked, and the column receives
                    ' Nothing instead of a parsed code.
                    If cmb_Tributacao_ISSQN.SelectedIndex <> -1 Then
                        ' The code is the text before the first hyphen. For example, "7-abc"
                        ' splits into "7" and "abc", and "7" is stored.
                        Dim retorno = Split(cmb_Tributacao_ISSQN.Text, "-")

                        .Fields("NR_TRIBUTACAO_ISSQN").Value = retorno(0)
                        ' The label is refreshed during the save with the text ObterTagTributacao
                        ' returns for the parsed code, so the screen reflects what was just
                        ' stored.
                        lblLetraTributacao.Text = " INFORMAÇÃO NA TAG TRIBUTAÇÃO: " & ObterTagTributacao(retorno(0))


                    Else
                        .Fields("NR_TRIBUTACAO_ISSQN").Value = Nothing
                    End If
                End If

                .Fields("X_GERA_LOCAL_PRESTACAO_NFSE_INFORMADO").Value = cmbGeraLocalPrestacaoNFSEInformado.SelectedIndex


                ' The rule boxes below are stored as free text under the same blank-to-null rule.
                ' They are not parsed or checked here.
                If Trim(txt_Regra_Custo_Final.Text) <> "" Then
                    .Fields("DS_REGRA_CUSTO_FINAL").Value = txt_Regra_Custo_Final.Text
                Else
                    .Fields("DS_REGRA_CUSTO_FINAL").Value = System.DBNull.Value
                End If


                If Trim(txt_Regra_OBS_NF.Text) <> "" Then
                    .Fields("DS_REGRA_OBS_NF").Value = txt_Regra_OBS_NF.Text
                Else
                    .Fields("DS_REGRA_OBS_NF").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_OBS_Item.Text) <> "" Then
                    .Fields("DS_REGRA_OBS_ITEM").Value = txt_Regra_OBS_Item.Text
                Else
                    .Fields("DS_REGRA_OBS_ITEM").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Base_ICMS.Text) <> "" Then
                    .Fields("DS_REGRA_BASE_ICMS").Value = txt_Regra_Base_ICMS.Text
                Else
                    .Fields("DS_REGRA_BASE_ICMS").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Base_ICMSST.Text) <> "" Then
                    .Fields("DS_REGRA_BASE_ICMSST").Value = txt_Regra_Base_ICMSST.Text
                Else
                    .Fields("DS_REGRA_BASE_ICMSST").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_ICMS.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_ICMS").Value = txt_Regra_Valor_ICMS.Text
                Else
                    .Fields("DS_REGRA_VALOR_ICMS").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_ICMSST.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_ICMSST").Value = txt_Regra_Valor_ICMSST.Text
                Else
                    .Fields("DS_REGRA_VALOR_ICMSST").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Base_IPI.Text) <> "" Then
                    .Fields("DS_REGRA_BASE_IPI").Value = txt_Regra_Base_IPI.Text
                Else
                    .Fields("DS_REGRA_BASE_IPI").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_IPI.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_IPI").Value = txt_Regra_Valor_IPI.Text
                Else
                    .Fields("DS_REGRA_VALOR_IPI").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Base_PIS.Text) <> "" Then
                    .Fields("DS_REGRA_BASE_PIS").Value = txt_Regra_Base_PIS.Text
                Else
                    .Fields("DS_REGRA_BASE_PIS").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_PIS.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_PIS").Value = txt_Regra_Valor_PIS.Text
                Else
                    .Fields("DS_REGRA_VALOR_PIS").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Base_Cofins.Text) <> "" Then
                    .Fields("DS_REGRA_BASE_COFINS").Value = txt_Regra_Base_Cofins.Text
                Else
                    .Fields("DS_REGRA_BASE_COFINS").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_Cofins.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_COFINS").Value = txt_Regra_Valor_Cofins.Text
                Else
                    .Fields("DS_REGRA_VALOR_COFINS").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Receita_PIS_Cofins.Text) <> "" Then
                    .Fields("DS_REGRA_RECEITA_PIS_COFINS").Value = txt_Regra_Receita_PIS_Cofins.Text
                Else
                    .Fields("DS_REGRA_RECEITA_PIS_COFINS").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_Pis_Retido.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_PIS_RETIDO").Value = txt_Regra_Valor_Pis_Retido.Text
                Else
                    .Fields("DS_REGRA_VALOR_PIS_RETIDO").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_Cofins_Retido.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_COFINS_RETIDO").Value = txt_Regra_Valor_Cofins_Retido.Text
                Else
                    .Fields("DS_REGRA_VALOR_COFINS_RETIDO").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Custo_Operacao.Text) <> "" Then
                    .Fields("DS_REGRA_CUSTO_OPERACAO").Value = txt_Regra_Custo_Operacao.Text
                Else
                    .Fields("DS_REGRA_CUSTO_OPERACAO").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Base_ICMS_ST_GNRE.Text) <> "" Then
                    .Fields("DS_REGRA_BASE_ICMS_ST_GNRE").Value = txt_Regra_Base_ICMS_ST_GNRE.Text
                Else
                    .Fields("DS_REGRA_BASE_ICMS_ST_GNRE").Value = System.DBNull.Value
                End If


                If Trim(txt_Regra_Valor_ICMS_ST_GNRE.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_ICMS_ST_GNRE").Value = txt_Regra_Valor_ICMS_ST_GNRE.Text
                Else
                    .Fields("DS_REGRA_VALOR_ICMS_ST_GNRE").Value = System.DBNull.Value
                End If


                'GNRE
                If Trim(txt_Regra_Valor_ICMS_GNRE.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_ICMS_GNRE").Value = txt_Regra_Valor_ICMS_GNRE.Text
                Else
                    .Fields("DS_REGRA_VALOR_ICMS_GNRE").Value = System.DBNull.Value
                End If
                'DIFAL
                If Trim(txt_Regra_DIFAL_Base_ICMS_UF_Destino.Text) <> "" Then
                    .Fields("DS_REGRA_BASE_CALCULO_ICMS_UF_DESTINO").Value = txt_Regra_DIFAL_Base_ICMS_UF_Destino.Text
                Else
                    .Fields("DS_REGRA_BASE_CALCULO_ICMS_UF_DESTINO").Value = System.DBNull.Value
                End If
                If Trim(txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_ICMS_UF_DESTINO").Value = txt_Regra_DIFAL_Base_ICMS_Valor_UF_Destino.Text
                Else
                    .Fields("DS_REGRA_VALOR_ICMS_UF_DESTINO").Value = System.DBNull.Value
                End If
                If Trim(txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_ICMS_UF_REMETENTE").Value = txt_Regra_DIFAL_Base_ICMS_Valor_UF_Remetente.Text
                Else
                    .Fields("DS_REGRA_VALOR_ICMS_UF_REMETENTE").Value = System.DBNull.Value
                End If


                If Trim(txt_Regra_Base_Credito_ICMSST.Text) <> "" Then
                    .Fields("DS_REGRA_BASE_CREDITO_ICMS_ST").Value = txt_Regra_Base_Credito_ICMSST.Text
                Else
                    .Fields("DS_REGRA_BASE_CREDITO_ICMS_ST").Value = System.DBNull.Value
                End If

                If Trim(txt_Regra_Valor_Credito_ICMSST.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_CREDITO_ICMS_ST").Value = txt_Regra_Valor_Credito_ICMSST.Text
                Else
                    .Fields("DS_REGRA_VALOR_CREDITO_ICMS_ST").Value = System.DBNull.Value
                End If

                If Trim(txtEnquadramentoIPI.Text) <> "" Then
                    .Fields("CD_ENQUADRAMENTO").Value = txtEnquadramentoIPI.Text
                Else
                    .Fields("CD_ENQUADRAMENTO").Value = System.DBNull.Value
                End If

                ' These two integration codes are one-based: combo index 0 stores 1, and index 1
                ' stores 2.
                .Fields("CD_INTF_BASE_ICMS").Value = cmb_Base_Icms_Zero.SelectedIndex + 1
                .Fields("CD_INTF_DIF_BICMS_VLCONTABIL").Value = cmb_Diferenca_Base_Valor_Contabil.SelectedIndex + 1
                .Fields("NR_TIPO_IMPOSTO_INTEGRACAO").Value = cmb_TipoImpostoIntegracao.SelectedIndex

                ' The ST operation box feeds CD_OPERACAO_FISCAL, and the plain operation box feeds
                ' CD_OPERACAO_FISCAL_BENEFICIO. The names of the controls and the columns do not
                ' line up.
                If IsNumeric(txt_Operacao_ST.Text) Then
                    .Fields("CD_OPERACAO_FISCAL").Value = txt_Operacao_ST.Text
                Else
                    .Fields("CD_OPERACAO_FISCAL").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Operacao.Text) Then
                    .Fields("CD_OPERACAO_FISCAL_BENEFICIO").Value = txt_Operacao.Text
                Else
                    .Fields("CD_OPERACAO_FISCAL_BENEFICIO").Value = System.DBNull.Value
                End If
                If IsNumeric(txtCodigoBeneficioPresumido.Text) Then
                    .Fields("CD_OPERACAO_FISCAL_BENEFICIO_PRESUMIDO").Value = txtCodigoBeneficioPresumido.Text
                Else
                    .Fields("CD_OPERACAO_FISCAL_BENEFICIO_PRESUMIDO").Value = System.DBNull.Value
                End If
                ' Both the debit and credit PIS/COFINS types are written on every save, whatever
                ' the operation type. Only the one that matches the operation was required above.
                If IsNumeric(txt_Tipo_Debito_PisCofins.Text) Then
                    .Fields("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value = txt_Tipo_Debito_PisCofins.Text
                Else
                    .Fields("CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS").Value = System.DBNull.Value
                End If
                If IsNumeric(txt_Tipo_Credito_PisCofins.Text) Then
                    .Fields("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value = txt_Tipo_Credito_PisCofins.Text
                Else
                    .Fields("CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS").Value = System.DBNull.Value
                End If
                ' The ANP operation numbers use the blank test, not IsNumeric. Any non-blank text
                ' is passed to the column as typed.
                If Trim(txt_Operacao_ANP.Text) <> "" Then
                    .Fields("NR_OPERACAO_ANP").Value = txt_Operacao_ANP.Text
                Else
                    .Fields("NR_OPERACAO_ANP").Value = System.DBNull.Value
                End If
                If Trim(txt_Operacao_ANP_Nao_Regulados.Text) <> "" Then
                    .Fields("NR_OPERACAO_ANP_NAO_REGULADO").Value = txt_Operacao_ANP_Nao_Regulados.Text
                Else
                    .Fields("NR_OPERACAO_ANP_NAO_REGULADO").Value = System.DBNull.Value
                End If
                .Fields("X_SCANC").Value = cmb_Scanc.SelectedIndex
                .Fields("X_ISIMP").Value = cmb_ISIMP.SelectedIndex
                .Fields("CD_ANTECIPACAO").Value = cmb_Antecipacao_ST.SelectedIndex
                .Fields("X_ICMS_DESONERADO").Value = cmb_ICMS_Desonerado.SelectedIndex
                .Fields("NR_MOTIVO_ICMS_DESONERADO").Value = cmb_motDesICMS.SelectedIndex
                ' The stored value is whatever RetornarCodigoMotivoDesoneracaoIcmsSt returns for
                ' the selected index, not the index itself as with the neighbouring combos.
                .Fields("NR_MOTIVO_DESONERACAO_ICMS_ST").Value = RetornarCodigoMotivoDesoneracaoIcmsSt(cmbMotivoDesoneracaoIcmsST.SelectedIndex, False)

                '03/04/2018 - Alterações no Banco de dados para requisito 12193
                If frm_Principal.st_UF.Text = "RS" Then
                    ' The annex fields are touched only when the branch state is "RS". Elsewhere
                    ' they keep their prior values. Both fields are set together: both from the
                    ' form when a non-zero type and an annex id are given, otherwise both null.
                    If cmb_TipoAnexo.SelectedIndex <> 0 And Trim(txt_Anexo.Text) <> "" Then
                        Dim tipoAnexo = Split(cmb_TipoAnexo.Text, "-")
                        ' The annex type is the text after the first hyphen of the combo item,
                        ' converted with CDbl. For example, "abc-3" stores 3.
                        .Fields("CD_TIPO_ANEXO").Value = CDbl(tipoAnexo(1))
                        .Fields("ID_CME_ANEXO").Value = CDbl(txt_Anexo.Text)
                    Else
                        .Fields("CD_TIPO_ANEXO").Value = System.DBNull.Value
                        .Fields("ID_CME_ANEXO").Value = System.DBNull.Value
                    End If
                End If

                .Fields("X_GERAR_DADOS_CREDITO_PRESUMIDO").Value = cmbGerarDadosCreditoPresumido.SelectedIndex
                ' A blank presumed-credit percentage stores 0 instead of null. Any other text goes
                ' through CDbl.
                .Fields("NR_PERCENTUAL_CREDITO_PRESUMIDO").Value = If(txtPercentualCreditoPresumido.Text <> "", CDbl(txtPercentualCreditoPresumido.Text), 0)

                ' The update timestamp comes from Busca_DataHora_Servidor and is rewritten on
                ' every save, including inserts.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If Trim(txt_Regra_Ressarcimento_ICMS_ST.Text) <> "" Then
                    .Fields("DS_REGRA_RESSARCIMENTO_ICMS_ST").Value = txt_Regra_Ressarcimento_ICMS_ST.Text
                Else
                    .Fields("DS_REGRA_RESSARCIMENTO_ICMS_ST").Value = System.DBNull.Value
                End If

                '1a NOVAS REGRAS FUNTTEL E SEUS CALCULOS
                .Fields("NR_PERCENTUAL_FUST").Value = CDbl(txtPercentualFust.Text)
                ' Like the other percentages, FUST and Funtel go through CDbl with no blank check,
                ' so blank text fails the conversion and ends in the Catch.
                .Fields("NR_PERCENTUAL_FUNTEL").Value = CDbl(txtPercentualFuntel.Text)

                If Trim(txtRegraBaseFUST.Text) <> "" Then
                    .Fields("DS_REGRA_BASE_FUST").Value = txtRegraBaseFUST.Text
                Else
                    .Fields("DS_REGRA_BASE_FUST").Value = System.DBNull.Value
                End If

                If Trim(txtRegraBaseFunttel.Text) <> "" Then
                    .Fields("DS_REGRA_BASE_FUNTTEL").Value = txtRegraBaseFunttel.Text
                Else
                    .Fields("DS_REGRA_BASE_FUNTTEL").Value = System.DBNull.Value
                End If

                If Trim(txtRegraValorFUST.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_FUST").Value = txtRegraValorFUST.Text
                Else
                    .Fields("DS_REGRA_VALOR_FUST").Value = System.DBNull.Value
                End If

                If Trim(txtRegraValorFunttel.Text) <> "" Then
                    .Fields("DS_REGRA_VALOR_FUNTTEL").Value = txtRegraValorFunttel.Text
                Else
                    .Fields("DS_REGRA_VALOR_FUNTTEL").Value = System.DBNull.Value
                End If

                'Novas Regras LCP116/2003
                If IsNumeric(txtClassificacaoTributariaIBSCBS.Text) Then
                    ' The IBS/CBS classification and the operation indicator follow the optional
                    ' numeric pattern: numeric text is stored, anything else becomes null.
                    .Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = txtClassificacaoTributariaIBSCBS.Text
                Else
                    .Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = System.DBNull.Value
                End If

                If IsNumeric(txtCodigoIndicadorOperacao.Text) Then
                    .Fields("CD_INDICADOR_OPERACAO").Value = txtCodigoIndicadorOperacao.Text
                Else
                    .Fields("CD_INDICADOR_OPERACAO").Value = System.DBNull.Value
                End If

                ' The four IBS/CBS/selective-tax switches are stored as combo indexes, like the
                ' other flags.
                .Fields("X_CALCULAR_IBS_UF").Value = cmbCalcularIBSUf.SelectedIndex
                .Fields("X_CALCULAR_IBS_MUNICIPAL").Value = cmbCalcularIBSMunicipal.SelectedIndex
                .Fields("X_CALCULAR_CBS").Value = cmbCalcularCBS.SelectedIndex
                .Fields("X_CALCULAR_IMPOSTO_SELETIVO").Value = cmbCalcularImpostoSeletivo.SelectedIndex

                If Trim(txtRegraBaseIBSCBS.Text) <> "" Then
                    .Fields("DS_REGRA_BASE_IBS_CBS").Value = txtRegraBaseIBSCBS.Text
                Else
                    .Fields("DS_REGRA_BASE_IBS_CBS").Value = System.DBNull.Value
                End If

                If Trim(txtRegraBaseImpostoSeletivo.Text) <> "" Then
                    .Fields("DS_REGRA_BASE_IMPOSTO_SELETIVO").Value = txtRegraBaseImpostoSeletivo.Text
                Else
                    .Fields("DS_REGRA_BASE_IMPOSTO_SELETIVO").Value = System.DBNull.Value
                End If

                ' The municipal benefit number uses the blank test, so non-numeric text is kept as
                ' typed.
                If Trim(txtNumeroBeneficioMunicipal.Text) <> "" Then
                    .Fields("NR_BENEFICIO_MUNICIPAL").Value = txtNumeroBeneficioMunicipal.Text
                Else
                    .Fields("NR_BENEFICIO_MUNICIPAL").Value = System.DBNull.Value
                End If

                .Fields("X_CREDITO_PRESUMIDO_IBS_CBS").Value = cmbCreditoPresumido.SelectedIndex
                If IsNumeric(txtCreditoPresumido.Text) Then
                    ' The presumed credit code and the accounting account are written through
                    ' TbCME by name, which is the same recordset as the With block.
                    TbCME.Fields("CD_CREDITO_PRESUMIDO_IBS_CBS").Value = txtCreditoPresumido.Text
                Else
                    TbCME.Fields("CD_CREDITO_PRESUMIDO_IBS_CBS").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_ContaContabilEDF.Text) Then
                    TbCME.Fields("CD_CTB_DEBITADA_CREDITADA_EDF").Value = txt_ContaContabilEDF.Text
                Else
                    TbCME.Fields("CD_CTB_DEBITADA_CREDITADA_EDF").Value = System.DBNull.Value
                End If

                ' Update is the only call that writes the row. Any exception before it leaves a
                ' pending edit or insert that the Catch cancels.
                .Update()

            End With

            ' From here on the row is committed. A failure below still reaches the Catch, but with
            ' nothing pending to cancel.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Codigo_Pesquisado is set to the saved code before Localizar runs, so the reload
            ' targets this record.
            Codigo_Pesquisado = txt_Codigo.Text
            Localizar()

            ' A non-empty frm_Detalhamento means this form was opened for another form. The saved
            ' code is copied into that form's txt_CME box, and then this form closes. A name not
            ' listed in the Select leaves every caller unchanged but still closes this form.
            If frm_Detalhamento <> "" Then

                Select Case frm_Detalhamento
                    Case "frm_Notas_Faturamento_Itens"
                        frm_Notas_Faturamento_Itens.txt_CME.Text = txt_Codigo.Text

                    Case "frm_Notas_Faturamento_Servicos"
                        frm_Notas_Faturamento_Servicos.txt_CME.Text = txt_Codigo.Text

                    Case "frm_Outras_Notas_Itens"
                        frm_Outras_Notas_Itens.txt_CME.Text = txt_Codigo.Text

                    Case "frm_Pedidos_Itens"
                        frm_Pedidos_Itens.txt_CME.Text = txt_Codigo.Text

                    Case "frm_NotaFiscal_Entrada_Itens"
                        frm_NotaFiscal_Entrada_Itens.txt_CME.Text = txt_Codigo.Text


                End Select

                Codigo_Pesquisado = txt_Codigo.Text
                ' txt_DescCampo is cleared and Localizar runs again with the saved code before
                ' Me.Close.
                txt_DescCampo = ""

                Call Localizar()

                '* Libera e Fecha o Formulário.
                Me.Close()
            Else
                ' With no calling form, the screen stays open on the saved record, and only the
                ' status text changes.
                frm_Principal.st_Status.Text = "Pronto."
            End If

        Catch ex As Exception
            ' CancelUpdate runs only when the recordset is open (state 1), sits on a real row, and
            ' has a pending edit. This releases the pessimistic lock and discards partly assigned
            ' fields without raising a second error.
            If TbCME.State = 1 AndAlso Not TbCME.BOF AndAlso Not TbCME.EOF AndAlso TbCME.EditMode <> ADODB.EditModeEnum.adEditNone Then TbCME.CancelUpdate()
            ' The message passed to Trata_Erros includes the method name, so the report shows
            ' where the save failed.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub
#End Region
End Class
