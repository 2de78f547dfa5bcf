' Prints fiscal documents for the notes selected in the dgv_Nota grid. Relatorio_Danfe clears the
' current user's temporary DANFE tables, then, for each grid row marked X_TRANSMITIR = 1 with
' return status "100", it copies that note's header, product, installment and message rows into
' those tables, keyed by Codigo_Usuario. For each such row it also generates a barcode image,
' calls Arquivo_XML_FTP and adds the note to a report selection formula. Relatorio looks up the
' branch's configured note report and builds an OR formula over the marked NF/NFS/NFSE rows. Both
' methods reset and fill the shared Variaveis.Ds_Formula_Relatorio, then call
' Centra_Pesquisa_Sem_Maximizar with frm_Configuracoes_Impressao before Centra_Relatorio opens the
' layout.
Imports ADODB

Partial Public Class frm_Outras_Notas_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the temporary DANFE tables from every qualifying grid row and prints them, choosing
    ''' the layout from the number of notes and the branch setting. The three parameters are
    ''' overwritten with each processed row's values before they are read, so the grid alone decides
    ''' which notes are printed.
    ''' </summary>
    Private Sub Relatorio_Danfe(ByVal Chave_NFE As String, ByVal Numero_Documento As String, ByVal Cod_Lancamento_NF As String)
        Try
            ' DoEvents lets the status bar repaint before the database work blocks the UI thread;
            ' the same pattern precedes each later step.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            ' Cleared so the count shown is for this run only; it stays empty when no row
            ' qualifies.
            lbl_NrDanfe_Impressas.Text = ""

            ' Cont_Danfe counts the notes written to the temp tables, and later picks single or
            ' grouped layouts; Processado records whether the count is above zero.
            Dim Cont_Danfe As Long = 0
            Dim Processado As Boolean = False

            Dim Ds_Endereco_Entrega_Embalagem As String = ""

            ' Reset so the formula holds only this run's notes; the empty check inside the loop
            ' relies on it to open the parenthesis for the first note.
            Variaveis.Ds_Formula_Relatorio = ""

            ' Committing the pending cell edit makes a checkbox the user just toggled show up in
            ' the X_TRANSMITIR values read below.
            If dgv_Nota.IsCurrentCellDirty Or Ds_Nota.HasChanges Then
                dgv_Nota.EndEdit()
                Ds_Nota.Tables("SEL_NOTAS_EMITIDAS").GetChanges()
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only the current user's rows are removed, so other users printing at the same time
            ' keep their data; the removal runs before the loop so that repeated runs don't
            ' duplicate a note's rows in the report.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PARCELAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_DEPENDENTES WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' A row is processed only when X_TRANSMITIR is non-null and equals 1 and
            ' CD_STATUS_NFE_RETORNO is "100"; every other row is skipped without a message.
            For i As Integer = 0 To dgv_Nota.RowCount - 1
                ' The null test comes first so the comparison with 1 is never made on a DBNull
                ' cell.
                If Not IsDBNull(dgv_Nota.Rows(i).Cells("X_TRANSMITIR").Value) Then
                    If dgv_Nota.Rows(i).Cells("X_TRANSMITIR").Value = 1 Then
                        If dgv_Nota.Rows(i).Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then
                            ' Key, document number and entry code of the current row drive every
                            ' query below.
                            Chave_NFE = dgv_Nota.Rows(i).Cells("NR_CHAVE_NFE").Value
                            Numero_Documento = dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value
                            Cod_Lancamento_NF = dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value

                            frm_Principal.st_Status.Text = "Aguarde... Verificando Agrotóxicos."
                            Application.DoEvents()
                            ' Reset per note so an address found for an earlier note is not
                            ' written into a later note's products.
                            Ds_Endereco_Entrega_Embalagem = ""
                            ' The branch's packaging delivery address is fetched only when at
                            ' least one product of this note has X_AGROTOXICO = 1; it is then
                            ' stamped on every product row of the note.
                            If Busca_Count("SRE_NFE_OUTRAS_NOTAS_DANFE_PRODUTOS", "CD_LANCAMENTO = " & Cod_Lancamento_NF & " AND X_AGROTOXICO = 1") > 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Buscando Endereço de Entrega Embalagens."
                                Application.DoEvents()
                                Ds_Endereco_Entrega_Embalagem = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_ENDERECO_ENTREGA_EMBALAGEM", "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & CStr(Codigo_Filial) & " AND CD_EMPRESA = " & CStr(Codigo_Empresa), "", "")
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Danfe."
                            Application.DoEvents()
                            ' Copies the note header into TMP_NFE_DANFE with the user code as a
                            ' literal first column. Addresses are cut to 60 characters, a null
                            ' NR_DOCUMENTO becomes 0, and DS_OBS joins DS_MENSAGEM and DS_OBS with
                            ' ISNULL so a single null does not blank the whole text. AL_FUNRURAL
                            ' is the FUNRURAL share of the products value, e.g. 15 over 1000 gives
                            ' 1.5, and is 0 when VL_FUNRURAL is not positive.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE(CD_USUARIO, " & _
                                "         CD_LANCAMENTO, " & _
                                "         CD_STATUS_NFE_RETORNO, " & _
                                "         NR_TIPO_NFE, " & _
                                "         NR_SERIE_DANFE, " & _
                                "         DS_NUMERACAO_VOLUMES, " & _
                                "         CD_OPERACAO, " & _
                                "         IM_LOGOMARCA, " & _
                                "         CD_CLIENTE, " & _
                                "         DS_CLIENTE, " & _
                                "         DS_EMAIL_EMITENTE, " & _
                                "         NR_DDD_EMITENTE, " & _
                                "         NR_DOCUMENTO, " & _
                                "         DS_EMITENTE, " & _
                                "         DS_ENDERECO_EMITENTE, " & _
                                "         NR_NUMERO_EMITENTE, " & _
                                "         DS_BAIRRO_EMITENTE, " & _
                                "         NR_TELEFONE_EMITENTE, " & _
                                "         DS_CIDADE_EMITENTE, " & _
                                "         DS_UF_EMITENTE, " & _
                                "         IM_CODIGO_BARRAS, " & _
                                "         NR_IE_EMITENTE, " & _
                                "         NR_IE_SUBSTITUTO_EMITENTE, " & _
                                "         NR_INSCMUNICIPAL_EMITENTE, " & _
                                "         NR_CPFCNPJ_EMITENTE, " & _
                                "         DS_ENDERECO_CLIENTE, " & _
                                "         DS_COMPLEMENTO_CLIENTE, " & _
                                "         DS_BAIRRO_CLIENTE, " & _
                                "         NR_CEP_FILIAL, " & _
                                "         NR_CEP_CLIENTE, " & _
                                "         NR_NUMERO_CLIENTE, " & _
                                "         NR_DDD_CLIENTE, " & _
                                "         NR_TELEFONE_CLIENTE, " & _
                                "         DS_CIDADE_CLIENTE, " & _
                                "         DS_UF_CLIENTE, " & _
                                "         NR_CPFCNPJ_CLIENTE, " & _
                                "         NR_IE_CLIENTE, " & _
                                "         DS_TRANSPORTADOR, " & _
                                "         DS_ENDERECO_TRANSPORTADOR, " & _
                                "         DS_BAIRRO_TRANSPORTADOR, " & _
                                "         NR_NUMERO_TRANSPORTADOR, " & _
                                "         DS_CIDADE_TRANSPORTADOR, " & _
                                "         DS_UF_TRANSPORTADOR, " & _
                                "         NR_CPFCNPJ_TRANSPORTADOR, " & _
                                "         NR_IE_TRANSPORTADOR, " & _
                                "         DS_OBS, " & _
                                "         NR_PROTOCOLO_NFE, " & _
                                "         DT_PROTOCOLO_NFE, " & _
                                "         CD_FRETE, " & _
                                "         NR_ANTT, " & _
                                "         NR_PLACA, " & _
                                "         DS_UF_PLACA, " & _
                                "         DS_ESPECIE, " & _
                                "         DS_MARCA, " & _
                                "         NR_QUANTIDADE, " & _
                                "         NR_PESO_BRUTO, " & _
                                "         NR_PESO_LIQUIDO, " & _
                                "         NR_CHAVE_NFE, " & _
                                "         DT_EMISSAO, " & _
                                "         DT_SAIDA, " & _
                                "         HR_SAIDA, " & _
                                "         VL_FRETE, " & _
                                "         VL_SEGURO, " & _
                                "         VL_OUTRAS, " & _
                                "         VL_DESCONTO, " & _
                                "         VL_ROYALTIE, " & _
                                "         VL_PRODUTOS, " & _
                                "         VL_SERVICOS, " & _
                                "         VL_TOTAL, " & _
                                "         VL_BASE_ICMS, " & _
                                "         VL_BASE_ICMS_SUBST, " & _
                                "         Vl_ICMS, " & _
                                "         Vl_ICMS_SUBST, " & _
                                "         Vl_IPI, " & _
                                "         Vl_ISS, " & _
                                "         DS_HOME_PAGE_EMITENTE, " & _
                                "         PR_COTA_CAPITAL_FUNRURAL, " & _
                                "         VL_FUNRURAL,  " & _
                                "         AL_FUNRURAL) SELECT " & _
                                "                " & CStr(Codigo_Usuario) & " , " & _
                                "         CD_LANCAMENTO, " & _
                                "         CD_STATUS_NFE_RETORNO, " & _
                                "         NR_TIPO_NFE, " & _
                                "         NR_SERIE_DANFE, " & _
                                "         DS_NUMERACAO_VOLUMES, " & _
                                "         CD_OPERACAO, " & _
                                "         IM_LOGOMARCA, " & _
                                "         CD_CLIENTE, " & _
                                "         DS_CLIENTE, " & _
                                "         DS_EMAIL_EMITENTE, " & _
                                "         NR_DDD_EMITENTE, " & _
                                "         ISNULL(NR_DOCUMENTO, 0), " & _
                                "         DS_EMITENTE, " & _
                                "         SUBSTRING(DS_ENDERECO_EMITENTE, 1, 60), " & _
                                "         NR_NUMERO_EMITENTE, " & _
                                "         DS_BAIRRO_EMITENTE, " & _
                                "         NR_TELEFONE_EMITENTE, " & _
                                "         DS_CIDADE_EMITENTE, " & _
                                "         DS_UF_EMITENTE, " & _
                                "         IM_CODIGO_BARRAS, " & _
                                "         NR_IE_EMITENTE, " & _
                                "         NR_IE_SUBSTITUTO_EMITENTE, " & _
                                "         NR_INSCMUNICIPAL_EMITENTE, " & _
                                "         NR_CPFCNPJ_EMITENTE, " & _
                                "         SUBSTRING(DS_ENDERECO_CLIENTE, 1, 60), " & _
                                "         DS_COMPLEMENTO_CLIENTE, " & _
                                "         DS_BAIRRO_CLIENTE, " & _
                                "         NR_CEP_FILIAL, " & _
                                "         NR_CEP_CLIENTE, " & _
                                "         NR_NUMERO_CLIENTE, " & _
                                "         NR_DDD_CLIENTE, " & _
                                "         NR_TELEFONE_CLIENTE, " & _
                                "         DS_CIDADE_CLIENTE, " & _
                                "         DS_UF_CLIENTE, " & _
                                "         NR_CPFCNPJ_CLIENTE, " & _
                                "         NR_IE_CLIENTE, " & _
                                "         DS_TRANSPORTADOR, " & _
                                "         SUBSTRING(DS_ENDERECO_TRANSPORTADOR, 1, 60), " & _
                                "         DS_BAIRRO_TRANSPORTADOR, " & _
                                "         NR_NUMERO_TRANSPORTADOR, " & _
                                "         DS_CIDADE_TRANSPORTADOR, " & _
                                "         DS_UF_TRANSPORTADOR, " & _
                                "         NR_CPFCNPJ_TRANSPORTADOR, " & _
                                "         NR_IE_TRANSPORTADOR, " & _
                                "         ISNULL(DS_MENSAGEM,'') + ISNULL(DS_OBS,''), " & _
                                "         NR_PROTOCOLO_NFE, " & _
                                "         DT_PROTOCOLO_NFE, " & _
                                "         CD_FRETE, " & _
                                "         NR_ANTT, " & _
                                "         NR_PLACA, " & _
                                "         DS_UF_PLACA, " & _
                                "         DS_ESPECIE, " & _
                                "         DS_MARCA, " & _
                                "         NR_QUANTIDADE, " & _
                                "         NR_PESO_BRUTO, " & _
                                "         NR_PESO_LIQUIDO, " & _
                                "         NR_CHAVE_NFE, " & _
                                "         DT_EMISSAO, " & _
                                "         DT_SAIDA, " & _
                                "         HR_SAIDA, " & _
                                "         VL_FRETE, " & _
                                "         VL_SEGURO, " & _
                                "         VL_OUTRAS, " & _
                                "         VL_DESCONTO, " & _
                                "         VL_ROYALTIE, " & _
                                "         VL_PRODUTOS, " & _
                                "         VL_SERVICOS, " & _
                                "         VL_TOTAL, " & _
                                "         VL_BASE_ICMS, " & _
                                "         VL_BASE_ICMS_SUBST, " & _
                                "         Vl_ICMS, " & _
                                "         Vl_ICMS_SUBST, " & _
                                "         Vl_IPI, " & _
                                "         Vl_ISS, " & _
                                "         DS_HOME_PAGE_EMITENTE, " & _
                                "         PR_COTA_CAPITAL_FUNRURAL, " & _
                                "         VL_FUNRURAL,  " & _
                                "  CASE WHEN VL_FUNRURAL > 0 THEN ((VL_FUNRURAL / VL_PRODUTOS) * 100) ELSE 0 END FROM DBO.SRE_NFE_OUTRAS_NOTAS_DANFE WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")

                            Dim NR_CODIGO_PRODUTO_NFE As Long = 0
                            Dim CD_EMPRESA As Long = 0

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Empresa."
                            Application.DoEvents()
                            ' The company is read from the note's own header rather than the
                            ' logged-in Codigo_Empresa, so the product code type below follows the
                            ' company that issued the note.
                            CD_EMPRESA = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_EMPRESA", "SEL_NFE_OUTRAS_NOTAS_CABECALHO", "CD_NOTA = " & Cod_Lancamento_NF, "", "")

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Código NF-e."
                            Application.DoEvents()
                            ' NR_CODIGO_PRODUTO_NFE is a per-company value that is written as a
                            ' constant into each product row of this note.
                            NR_CODIGO_PRODUTO_NFE = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CODIGO_PRODUTO_NFE", "TBL_EMPRESAS", "CD_EMPRESA = " & CStr(CD_EMPRESA), "", "")

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Produtos - NFe."
                            Application.DoEvents()
                            ' Copies the note's products into the temp table keyed by user. The
                            ' packaging address is embedded as a literal with single quotes
                            ' doubled so the SQL stays valid, DS_MATERIAL is cut to 120
                            ' characters, and the printed discount adds the item discount to the
                            ' prorated one, e.g. 5.00 + 2.50 gives 7.50.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS(CD_USUARIO, " & _
                                "        CD_LANCAMENTO, " & _
                                "        CD_ITEM, " & _
                                "        CD_MATERIAL, " & _
                                "        CD_IDENTIFICACAO, " & _
                                "        CD_MATERIAL_FORNECEDOR, " & _
                                "        NR_CODIGO_PRODUTO_NFE, " & _
                                "        CD_CME, " & _
                                "        CD_NCM, " & _
                                "        DS_ENDERECO_ENTREGA_EMBALAGEM, " & _
                                "        DS_SITTRIBUTARIA, " & _
                                "        DS_CFOP, " & _
                                "        DS_NATUREZA, " & _
                                "        DS_MATERIAL, " & _
                                "        DS_UNIDADE, " & _
                                "        DS_INFO_ADICIONAL_NFE, " & _
                                "        NR_QUANTIDADE, " & _
                                "        VL_UNITARIO, " & _
                                "        VL_ROYALTIE, " & _
                                "        AL_ROYALTIE, " & _
                                "        VL_TOTAL, " & _
                                "        VL_BASE_ICMS,VL_BASE_ICMS_SUBST, " & _
                                "        VL_ICMS,Vl_ICMS_SUBST, " & _
                                "        VL_IPI, " & _
                                "        AL_ICMS, " & _
                                "        AL_IPI, " & _
                                "        VL_DESCONTO_ITEM) SELECT " & _
                                "                                     " & CStr(Codigo_Usuario) & ", " & _
                                "         CD_LANCAMENTO, " & _
                                "         CD_ITEM, " & _
                                "         CD_MATERIAL, " & _
                                "         CD_IDENTIFICACAO, " & _
                                "         CD_MATERIAL_FORNECEDOR, " & _
                                "         " & CStr(NR_CODIGO_PRODUTO_NFE) & ", " & _
                                "         CD_CME, " & _
                                "         CD_NCM, " & _
                                "         '" & Replace(Ds_Endereco_Entrega_Embalagem, "'", "''") & "', " & _
                                "         DS_SITTRIBUTARIA, " & _
                                "         DS_CFOP, " & _
                                "         DS_NATUREZA, " & _
                                "         SUBSTRING(DS_MATERIAL, 1, 120), " & _
                                "         DS_UNIDADE, " & _
                                "         DS_INFO_ADICIONAL_NFE, " & _
                                "         NR_QUANTIDADE, " & _
                                "         VL_UNITARIO, " & _
                                "         VL_ROYALTIE, " & _
                                "         AL_ROYALTIE, " & _
                                "         VL_TOTAL, " & _
                                "         VL_BASE_ICMS,VL_BASE_ICMS_SUBST, " & _
                                "         VL_ICMS,Vl_ICMS_SUBST, " & _
                                "         VL_IPI, " & _
                                "         AL_ICMS, " & _
                                "         AL_IPI, " & _
                                "         VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO FROM DBO.SRE_NFE_OUTRAS_NOTAS_DANFE_PRODUTOS WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")

                            'buscando Parcelas-NFE
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Parcelas - NFe."
                            Application.DoEvents()
                            ' Only installments flagged X_DETALHAR_PARCELAS_XML_NFE = 1 are
                            ' copied. CD_NOTA fills CD_LANCAMENTO, and the grid's document number
                            ' is embedded as a literal, with 0 used when it is blank.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PARCELAS(CD_LANCAMENTO, " & _
                                "                                 CD_USUARIO, " & _
                                "                                 VL_PARCELA, " & _
                                "                                 NR_PARCELA, " & _
                                "                                 DT_VENCIMENTO, " & _
                                "                                 NR_PARCELAS, " & _
                                "                                 NR_DOCUMENTO) SELECT " & _
                                "                                 CD_NOTA, " & _
                                "                                 " & CStr(Codigo_Usuario) & ", " & _
                                "                                 VL_PARCELA, " & _
                                "                                 NR_PARCELA, " & _
                                "                                 DT_VENCIMENTO, " & _
                                "                                 NR_PARCELAS, " & IIf(Trim(Numero_Documento) = "", "0", Numero_Documento) & " FROM DBO.SEL_NOTAS_EMITIDAS_PARCELAS WHERE (CD_NOTA =" & Cod_Lancamento_NF & ") AND (X_DETALHAR_PARCELAS_XML_NFE = 1)")

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Mensagens."
                            Application.DoEvents()
                            ' The rows are written without CD_USUARIO, so the user cleanup above
                            ' misses them: the note's earlier rows are cleared before the insert.
                            Executar_Consulta("DELETE FROM DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO WHERE (CD_LANCAMENTO = ?)", CLng(Cod_Lancamento_NF))
                            ' Standard messages are copied as they are stored for the note, one
                            ' row per message.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO(CD_LANCAMENTO, " & _
                                "                                     DS_MENSAGEM) SELECT " & _
                                "                                     CD_NOTA, " & _
                                "       DS_MENSAGEM FROM DBO.TBL_NOTAS_EMITIDAS_MENSAGENS WHERE (CD_NOTA =" & Cod_Lancamento_NF & ")")

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Status da NF-e."
                            Application.DoEvents()
                            ' The status is read again from TBL_NOTAS_EMITIDAS instead of the
                            ' grid, and that value decides the barcode, the XML step and
                            ' frm_Chamou below.
                            Dim Status_Nfe_Retorno As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS_NFE_RETORNO", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & Cod_Lancamento_NF, "", "")

                            Dim IntNFe As New dalroLor.nfe
                            If Status_Nfe_Retorno = "100" Then
                                ' The barcode image for the access key is written under the
                                ' application folder, named by Sessao_ID, so concurrent sessions
                                ' don't share a file.
                                IntNFe.Gera_Codigo_BarraNFE(Chave_NFE, My.Application.Info.DirectoryPath & "\NFe\Imagens\Barras_" & Sessao_ID & ".jpeg")
                            End If

                            If Status_Nfe_Retorno = "100" Then
                                ' frm_Chamou is set before Arquivo_XML_FTP runs; after the loop it
                                ' holds the suffix of the last processed note.
                                frm_Chamou = Me.Name & "_Danfe"
                                Arquivo_XML_FTP(False, dgv_Nota.Rows(i).Cells("CD_CLIENTE").Value, Chave_NFE, dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value, Cod_Lancamento_NF)
                            Else
                                frm_Chamou = Me.Name & "_Pre_Danfe"
                            End If

                            ' The formula opens a parenthesis for the first note and appends OR
                            ' terms after that, e.g. notes 10 and 12 give
                            ' "({TMP_NFE_DANFE.CD_LANCAMENTO} = 10 OR
                            ' {TMP_NFE_DANFE.CD_LANCAMENTO} = 12".
                            If Trim(Variaveis.Ds_Formula_Relatorio) = "" Then
                                Variaveis.Ds_Formula_Relatorio = "({TMP_NFE_DANFE.CD_LANCAMENTO} = " & Cod_Lancamento_NF
                            Else
                                Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & " OR {TMP_NFE_DANFE.CD_LANCAMENTO} = " & Cod_Lancamento_NF
                            End If

                            Cont_Danfe += 1

                            Processado = True
                        End If
                    End If
                End If
            Next

            ' With no qualifying row the method returns before any print setup, leaving the user's
            ' temp tables empty and the label blank.
            If Processado = False Then
                Me.Cursor = Cursors.Default
                Application.DoEvents()
                Exit Sub
            Else
                lbl_NrDanfe_Impressas.Text = Cont_Danfe
            End If

            ' Closes the parenthesis opened in the loop and restricts the report to this user's
            ' rows, e.g. ") AND ({TMP_NFE_DANFE.CD_USUARIO} = 7)". This is reached only when at
            ' least one note was added, so the parentheses always balance.
            Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & ") AND ({TMP_NFE_DANFE.CD_USUARIO} = " & Codigo_Usuario & ")"

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' A false X_DANFE_PAI_RET selects portrait layouts: single for one note, grouped for
            ' several. A true flag selects landscape for one note, while several notes get a
            ' warning and the grouped portrait layout, e.g. three notes with the flag on print
            ' rel_DanfeRetrato_Agrupada.lay.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_DANFE_PAI_RET", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")) Then
                If Cont_Danfe = 1 Then
                    Centra_Relatorio("rel_DanfeRetrato.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)
                Else
                    Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)
                End If
            Else
                If Cont_Danfe = 1 Then
                    Centra_Relatorio("rel_DanfePaisagem.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)
                Else
                    MsgBox("Impressão Múltipla no Formato Paisagem não Disponível!" & vbNewLine & "Será Impresso a Danfe no Formato Retrato.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)
                End If
            End If
            ' The cursor is restored on the normal path and again in the handler, so a failure
            ' does not leave the wait cursor showing.
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' The error is reported with the method name and not rethrown; temp rows inserted
            ' before the failure stay until this user's next cleanup.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the branch's configured note report for every marked grid row that is an NF, NFS or
    ''' NFSE with a numeric document number, selecting the rows by CD_NOTA.
    ''' </summary>
    Private Sub Relatorio()
        Try
            Dim Ds_Nome_Nota As String = ""
            If Trim(Ds_Nome_Nota) = "" Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Relatório Venda Filial."
                Application.DoEvents()
                ' The report name is looked up by branch code only, without a company condition.
                Ds_Nome_Nota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_NOME_NOTA_OUTRAS", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & CStr(Codigo_Filial), "", "")
            End If
            ' Without a configured report name the user is told to check the branch or series
            ' registration, and nothing else runs.
            If Trim(Ds_Nome_Nota) = "" Then
                MsgBox("Relatório de Nota Fiscal não Configurado!" & vbNewLine & "Verifique o Nome do Relatório Configurado no [Cadastro de Filiais e/ou Cadastro de Séries].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Print configuration is shown before the rows are filtered, so it still appears when
            ' no row qualifies and the method then exits.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Variaveis.Ds_Formula_Relatorio = ""

            dgv_Nota.EndEdit()

            Dim Cmd_Builder As System.Data.OleDb.OleDbCommandBuilder

            ' Building the command builder on Dt_Adapter lets that adapter derive insert, update
            ' and delete commands from its select command when it saves.
            Cmd_Builder = New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter)

            Ds_Nota.Tables(0).GetChanges()

            ' Species, a numeric document number and X_TRANSMITIR = 1 must all hold; unlike the
            ' DANFE path, the NF-e return status is not checked here.
            For i As Long = 0 To dgv_Nota.RowCount - 1
                If Not (IsDBNull(dgv_Nota.Rows(i).Cells("DS_ESPECIE_NF").Value)) Then
                    If dgv_Nota.Rows(i).Cells("DS_ESPECIE_NF").Value = "NF" Or dgv_Nota.Rows(i).Cells("DS_ESPECIE_NF").Value = "NFS" Or dgv_Nota.Rows(i).Cells("DS_ESPECIE_NF").Value = "NFSE" Then
                        If IsNumeric(dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value) Then
                            If dgv_Nota.Rows(i).Cells("X_TRANSMITIR").Value = 1 Then
                                If Trim(Variaveis.Ds_Formula_Relatorio) = "" Then
                                    ' The terms are joined with OR and no parentheses, e.g.
                                    ' "{SRE_NOTAS_EMITIDAS.CD_NOTA} = 10 OR
                                    ' {SRE_NOTAS_EMITIDAS.CD_NOTA} = 12".
                                    Variaveis.Ds_Formula_Relatorio = "{SRE_NOTAS_EMITIDAS.CD_NOTA} = " & dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value
                                Else
                                    Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & " OR {SRE_NOTAS_EMITIDAS.CD_NOTA} = " & dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' An empty formula means no row qualified, so the report is not opened and no message
            ' is shown.
            If Trim(Variaveis.Ds_Formula_Relatorio) = "" Then
                Exit Sub
            End If

            ' The configured name is used as the layout file, with the formula left in
            ' Variaveis.Ds_Formula_Relatorio for the report to read.
            Centra_Relatorio(Ds_Nome_Nota, "DADOS DA NOTA FISCAL.", "Relatório de Nota Fiscal", Nothing, "", 0)
        Catch ex As Exception
            ' Errors are reported with the method name and not rethrown.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
