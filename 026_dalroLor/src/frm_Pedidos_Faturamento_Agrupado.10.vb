' Prints DANFE documents, or a delivery term, for every grid row marked with X_IMPRIMIR = 1. It
' copies each marked note's header, items, installments and messages from source views into
' per-user temporary tables, then runs a report filtered to those notes. Rows whose DS_ORIGEM_NF
' is "NFV" read from the faturamento objects keyed by CD_LANCAMENTO. Every other origin reads from
' the outras notas and notas emitidas objects, some of them keyed by CD_NOTA. The temporary tables
' are emptied for Codigo_Usuario first and then refilled in a fixed order for each note. While
' doing this the method builds a record-selection formula in Ds_Formula_Relatorio, sets frm_Chamou
' from each note's NF-e status, optionally saves one PDF per note, and finally picks the layout
' from Comando, the note count and the branch's landscape flag.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports MRG.Controls.UI

Partial Public Class frm_Pedidos_Faturamento_Agrupado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando = 0 prints the DANFE and any other value prints the delivery term. The other three
    ''' parameters are reassigned from each marked row before they are used, so the values passed in
    ''' never reach the SQL.
    ''' </summary>
    Private Sub Relatorio_Danfe(ByVal Comando As Int64, ByVal Nr_Chave_NFE As String, ByVal Nr_Documento As String, ByVal Cod_Lancamento_NF As String)

        ' Set only inside the per-note PDF loop, where it receives the output path for each note's
        ' PDF.
        Dim Ds_Arquivo As String = ""

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' The whole method runs on the UI thread, so each DoEvents lets the status bar text
            ' repaint before the next blocking database call.
            Application.DoEvents()

            Cursor = Cursors.WaitCursor

            ' Cleared at the start, so the label stays empty when nothing is marked.
            lbl_NrDanfe_Impressas.Text = ""

            ' Counts the marked notes. The count later chooses between the single and grouped
            ' layouts and also gates the frm_Chamou reset on the first authorized note.
            Dim Nr_Danfe_Impressas As Int64 = 0
            Dim Existe_Marcado As Boolean = False
            ' Set only when at least one marked row has origin "NFV". The delivery term branch
            ' refuses to print without it.
            Dim Existe_Termo_Entrega As Boolean = False

            ' Ds_Formula_Relatorio is form-level state shared with the report routines, so it is
            ' reset here to keep notes from a previous call out of the filter.
            Ds_Formula_Relatorio = ""

            If dgv_Nota.IsCurrentCellDirty = True Or Ds_Nota.HasChanges Then
                ' Commits a pending grid edit so that a checkbox the user just clicked is already
                ' reflected in X_IMPRIMIR when the loop below reads it.
                dgv_Nota.EndEdit()
                Dim Nota_Alterada As DataTable = Ds_Nota.Tables("SEL_NOTAS_FATURAMENTO").GetChanges
            End If

            '----------------------------------------------------------------
            'Limpa Tabelas Temporárias
            '----------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            ' The deletes must come before any insert. Each one is scoped to CD_USUARIO, so the
            ' report sees only this run's rows and other users' rows in the shared tables are left
            ' alone.
            Application.DoEvents()

            ' Five deletes, one per temporary table that the inserts below fill: header, items,
            ' installments, dependents and messages.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PARCELAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_DEPENDENTES WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' Scans every grid row. A row is processed only when X_IMPRIMIR is non-null and equals
            ' 1; a null or any other value skips it.
            For i = 0 To dgv_Nota.RowCount - 1
                If IsDBNull(dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value) = False Then
                    If dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value = 1 Then

                        ' Single quotes are doubled because the origin text is spliced into the
                        ' INSERT statements as a SQL string literal.
                        Dim Ds_Origem_Nota = dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value.ToString.Replace("'", "''")

                        ' Any single NFV row is enough to enable the delivery term, even if other
                        ' marked rows have different origins.
                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFV" Then
                            Existe_Termo_Entrega = True
                        End If

                        ' These cells are read into String variables; a DBNull cell cannot be
                        ' converted and raises an exception that lands in the Catch block.
                        Nr_Chave_NFE = dgv_Nota.Rows(i).Cells("NR_CHAVE_NFE").Value
                        Nr_Documento = dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value
                        Cod_Lancamento_NF = dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value

                        '----------------------------------------------------------------
                        'Vefica Se Existem Agrotóxicos
                        '----------------------------------------------------------------
                        frm_Principal.st_Status.Text = "Aguarde... Verificando Agrotóxicos."
                        ' The packaging return address is looked up only when the note has at
                        ' least one item with X_AGROTOXICO = 1.
                        Application.DoEvents()

                        ' Declared inside the loop, so it returns to "" for every note. A note
                        ' without such items writes an empty address into each of its item rows.
                        Dim Endereco_Empresa_Entrega_Embalagem As String = ""

                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFV" Then

                            ' The item view checked here matches the note's origin. NFV uses the
                            ' faturamento products view; other origins use the outras notas
                            ' products view.
                            If Busca_Count("SRE_NFE_FATURAMENTO_DANFE_PRODUTOS", "CD_LANCAMENTO = " & Cod_Lancamento_NF & " AND X_AGROTOXICO = 1") > 0 Then

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Endereço de Entrega Embalagens."
                                Application.DoEvents()

                                ' The address comes from the current company and branch
                                ' (Codigo_Empresa and Codigo_Filial), not from the company of the
                                ' note itself.
                                Endereco_Empresa_Entrega_Embalagem = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENDERECO_ENTREGA_EMBALAGEM", "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

                            End If

                        Else

                            ' Same check as the NFV branch, run against the items of non-NFV
                            ' notes.
                            If Busca_Count("SRE_NFE_OUTRAS_NOTAS_DANFE_PRODUTOS", "CD_LANCAMENTO = " & Cod_Lancamento_NF & " AND X_AGROTOXICO = 1") > 0 Then

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Endereço de Entrega Embalagens."
                                Application.DoEvents()

                                ' The same branch-level lookup as the NFV case, so both origins
                                ' share one address source.
                                Endereco_Empresa_Entrega_Embalagem = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENDERECO_ENTREGA_EMBALAGEM", "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

                            End If

                        End If

                        '----------------------------------------------------------------
                        'Gera Danfe
                        '----------------------------------------------------------------
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Danfe."
                        ' One header row is written per note. NFV notes get CD_OPERACAO fixed at
                        ' 1; other origins copy CD_OPERACAO from their view and also carry volume
                        ' numbering, royalty and FUNRURAL columns.
                        Application.DoEvents()

                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFV" Then

                            '----------------------------------------------------------------
                            'Gera Danfe Nota Fiscal Normal
                            '----------------------------------------------------------------
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE" & _
                               "(CD_USUARIO,          CD_LANCAMENTO, DS_ORIGEM_NF,       CD_STATUS_NFE_RETORNO, NR_TIPO_NFE, NR_SERIE_DANFE, CD_OPERACAO, NR_ORDEM_COMPRA, " & _
                               "IM_LOGOMARCA, CD_CLIENTE, DS_CLIENTE, DS_EMAIL_EMITENTE, NR_DDD_EMITENTE, NR_DOCUMENTO, " & _
                               "DS_EMITENTE, DS_ENDERECO_EMITENTE, DS_BAIRRO_EMITENTE, NR_NUMERO_EMITENTE, NR_TELEFONE_EMITENTE, DS_CIDADE_EMITENTE, DS_UF_EMITENTE, " & _
                               "IM_CODIGO_BARRAS, NR_IE_EMITENTE, NR_IE_SUBSTITUTO_EMITENTE, NR_INSCMUNICIPAL_EMITENTE, NR_CPFCNPJ_EMITENTE, " & _
                               "DS_ENDERECO_CLIENTE, " & _
                               "DS_COMPLEMENTO_CLIENTE, DS_BAIRRO_CLIENTE, NR_CEP_FILIAL, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, " & _
                               "CD_FRETE, NR_ANTT, NR_PLACA, DS_UF_PLACA, DS_TRANSPORTADOR, " &
                               "DS_ENDERECO_TRANSPORTADOR, " & _
                               "DS_BAIRRO_TRANSPORTADOR, NR_NUMERO_TRANSPORTADOR, DS_CIDADE_TRANSPORTADOR, DS_UF_TRANSPORTADOR, NR_CPFCNPJ_TRANSPORTADOR, NR_IE_TRANSPORTADOR, DS_OBS, " & _
                               "NR_PROTOCOLO_NFE, DT_PROTOCOLO_NFE, DS_ESPECIE, DS_MARCA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_CHAVE_NFE, DT_EMISSAO, DT_SAIDA, HR_SAIDA, " & _
                               "VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_SERVICOS, VL_TOTAL, " & _
                               "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_BASE_ISS, Vl_ISS, DS_HOME_PAGE_EMITENTE) " & _
                               "SELECT 			       " & Codigo_Usuario & " , CD_LANCAMENTO, '" & Ds_Origem_Nota & "', CD_STATUS_NFE_RETORNO, NR_TIPO_NFE, NR_SERIE_DANFE, 1, " & _
                               "          NR_ORDEM_COMPRA, IM_LOGOMARCA, CD_CLIENTE, DS_CLIENTE, DS_EMAIL_EMITENTE, NR_DDD_EMITENTE, ISNULL(NR_DOCUMENTO, 0), DS_EMITENTE, " & _
                               "SUBSTRING(DS_ENDERECO_EMITENTE, 1, 60), DS_BAIRRO_EMITENTE, NR_NUMERO_EMITENTE, NR_TELEFONE_EMITENTE, DS_CIDADE_EMITENTE, DS_UF_EMITENTE, " & _
                               "IM_CODIGO_BARRAS, NR_IE_EMITENTE, NR_IE_SUBSTITUTO_EMITENTE, NR_INSCMUNICIPAL_EMITENTE, NR_CPFCNPJ_EMITENTE, " & _
                               "SUBSTRING(DS_ENDERECO_CLIENTE, 1, 60), " & _
                               "DS_COMPLEMENTO_CLIENTE, DS_BAIRRO_CLIENTE, NR_CEP_FILIAL, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, " & _
                               "CD_FRETE, NR_ANTT, NR_PLACA, DS_UF_PLACA, DS_TRANSPORTADOR, " &
                               "SUBSTRING(DS_ENDERECO_TRANSPORTADOR, 1, 60), " & _
                               "DS_BAIRRO_TRANSPORTADOR, NR_NUMERO_TRANSPORTADOR, DS_CIDADE_TRANSPORTADOR, DS_UF_TRANSPORTADOR, NR_CPFCNPJ_TRANSPORTADOR, NR_IE_TRANSPORTADOR, DS_OBS, " & _
                               "NR_PROTOCOLO_NFE, DT_PROTOCOLO_NFE, DS_ESPECIE, DS_MARCA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_CHAVE_NFE, DT_EMISSAO, DT_SAIDA, HR_SAIDA, " & _
                               "VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_SERVICOS, VL_TOTAL, " & _
                               "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_BASE_ISS, Vl_ISS, DS_HOME_PAGE_EMITENTE " & _
                               "FROM DBO.SRE_NFE_FATURAMENTO_DANFE " & _
                               "WHERE (CD_LANCAMENTO =" & Cod_Lancamento_NF & ")")

                        Else

                            '----------------------------------------------------------------
                            'Gera Danfe Nota Fiscal Avulsa
                            '----------------------------------------------------------------
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE" & _
                              "(CD_USUARIO,          CD_LANCAMENTO, DS_ORIGEM_NF,       CD_STATUS_NFE_RETORNO, NR_TIPO_NFE, NR_SERIE_DANFE, DS_NUMERACAO_VOLUMES, CD_OPERACAO, " & _
                              "IM_LOGOMARCA, CD_CLIENTE, DS_CLIENTE, DS_EMAIL_EMITENTE, NR_DDD_EMITENTE, NR_DOCUMENTO, " & _
                              "DS_EMITENTE, DS_ENDERECO_EMITENTE, NR_NUMERO_EMITENTE, DS_BAIRRO_EMITENTE, NR_TELEFONE_EMITENTE, DS_CIDADE_EMITENTE, " &
                              "DS_UF_EMITENTE, IM_CODIGO_BARRAS, NR_IE_EMITENTE, NR_IE_SUBSTITUTO_EMITENTE, NR_INSCMUNICIPAL_EMITENTE, NR_CPFCNPJ_EMITENTE, " & _
                              "DS_ENDERECO_CLIENTE, " & _
                              "DS_COMPLEMENTO_CLIENTE, DS_BAIRRO_CLIENTE, NR_CEP_FILIAL, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, " & _
                              "DS_TRANSPORTADOR, " &
                              "DS_ENDERECO_TRANSPORTADOR, " & _
                              "DS_BAIRRO_TRANSPORTADOR, NR_NUMERO_TRANSPORTADOR, DS_CIDADE_TRANSPORTADOR, DS_UF_TRANSPORTADOR, NR_CPFCNPJ_TRANSPORTADOR, NR_IE_TRANSPORTADOR, DS_OBS, " & _
                              "NR_PROTOCOLO_NFE, DT_PROTOCOLO_NFE, CD_FRETE, NR_ANTT, NR_PLACA, DS_UF_PLACA, " &
                              "DS_ESPECIE, DS_MARCA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_CHAVE_NFE, DT_EMISSAO, DT_SAIDA, HR_SAIDA, " & _
                              "VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_ROYALTIE, VL_PRODUTOS, VL_SERVICOS, VL_TOTAL, " & _
                              "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, Vl_ISS, DS_HOME_PAGE_EMITENTE, " & _
                              "PR_COTA_CAPITAL_FUNRURAL, VL_FUNRURAL,  AL_FUNRURAL) " & _
                              "SELECT 			       " & Codigo_Usuario & " , CD_LANCAMENTO, '" & Ds_Origem_Nota & "', CD_STATUS_NFE_RETORNO, NR_TIPO_NFE, NR_SERIE_DANFE, DS_NUMERACAO_VOLUMES, CD_OPERACAO, " & _
                              "IM_LOGOMARCA, CD_CLIENTE, DS_CLIENTE, DS_EMAIL_EMITENTE, NR_DDD_EMITENTE, ISNULL(NR_DOCUMENTO, 0), " & _
                              "DS_EMITENTE, SUBSTRING(DS_ENDERECO_EMITENTE, 1, 60), NR_NUMERO_EMITENTE, DS_BAIRRO_EMITENTE, NR_TELEFONE_EMITENTE, DS_CIDADE_EMITENTE, DS_UF_EMITENTE, " & _
                              "IM_CODIGO_BARRAS, NR_IE_EMITENTE, NR_IE_SUBSTITUTO_EMITENTE, NR_INSCMUNICIPAL_EMITENTE, NR_CPFCNPJ_EMITENTE, " & _
                              "SUBSTRING(DS_ENDERECO_CLIENTE, 1, 60), " & _
                              "DS_COMPLEMENTO_CLIENTE, DS_BAIRRO_CLIENTE, NR_CEP_FILIAL, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, " & _
                              "DS_TRANSPORTADOR, " &
                              "SUBSTRING(DS_ENDERECO_TRANSPORTADOR, 1, 60), " & _
                              "DS_BAIRRO_TRANSPORTADOR, NR_NUMERO_TRANSPORTADOR, DS_CIDADE_TRANSPORTADOR, DS_UF_TRANSPORTADOR, NR_CPFCNPJ_TRANSPORTADOR, NR_IE_TRANSPORTADOR, ISNULL(DS_MENSAGEM,'') + ISNULL(DS_OBS,''), " & _
                              "NR_PROTOCOLO_NFE, DT_PROTOCOLO_NFE, CD_FRETE, NR_ANTT, NR_PLACA, DS_UF_PLACA, " & _
                              "DS_ESPECIE, DS_MARCA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_CHAVE_NFE, DT_EMISSAO, DT_SAIDA, HR_SAIDA, " & _
                              "VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_ROYALTIE, VL_PRODUTOS, VL_SERVICOS, VL_TOTAL, " & _
                              "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, Vl_ISS, DS_HOME_PAGE_EMITENTE, " & _
                              "PR_COTA_CAPITAL_FUNRURAL, VL_FUNRURAL, " & _
                              "CASE WHEN VL_FUNRURAL > 0 THEN ((VL_FUNRURAL / VL_PRODUTOS) * 100) ELSE 0 END " & _
                              "FROM DBO.SRE_NFE_OUTRAS_NOTAS_DANFE " & _
                              "WHERE (CD_LANCAMENTO =" & Cod_Lancamento_NF & ")")

                        End If

                        ' Both values are declared per note, so one note's company cannot leak
                        ' into the next.
                        Dim Cd_Nr_Codigo_Produto_NFe As Int64 = 0
                        Dim Cd_Empresa As Int64 = 0

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Empresa."
                        Application.DoEvents()

                        ' The company code is read from the header view that matches the origin.
                        ' The non-NFV view is filtered on CD_NOTA, using the same grid
                        ' CD_LANCAMENTO value.
                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFV" Then

                            Cd_Empresa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_EMPRESA", "SEL_NFE_FATURAMENTO_CABECALHO", "CD_LANCAMENTO = " & Cod_Lancamento_NF, "", "")

                        Else

                            Cd_Empresa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_EMPRESA", "SEL_NFE_OUTRAS_NOTAS_CABECALHO", "CD_NOTA = " & Cod_Lancamento_NF, "", "")

                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Código NF-e."
                        Application.DoEvents()

                        ' The company's NR_CODIGO_PRODUTO_NFE is spliced as a literal into every
                        ' item row of this note, so all items of a note share one value.
                        Cd_Nr_Codigo_Produto_NFe = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CODIGO_PRODUTO_NFE", "TBL_EMPRESAS", "CD_EMPRESA = " & Cd_Empresa, "", "")

                        '----------------------------------------------------------------
                        'Gera Danfe - Produtos
                        '----------------------------------------------------------------
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Produtos - NFe."
                        ' NFV items are copied as stored. Other origins cut DS_MATERIAL to 120
                        ' characters, add royalty columns, and store VL_DESCONTO_ITEM +
                        ' VL_DESCONTO_RATEADO as the item discount, e.g. 5.00 + 2.50 = 7.50.
                        Application.DoEvents()

                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFV" Then

                            ' CD_USUARIO and DS_ORIGEM_NF are written on every temporary row so
                            ' the later report filters can match them.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS" & _
                               "(CD_USUARIO,          CD_LANCAMENTO, DS_ORIGEM_NF,       CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, CD_MATERIAL_FORNECEDOR,     NR_CODIGO_PRODUTO_NFE, CD_CME, CD_NCM,      DS_ENDERECO_ENTREGA_EMBALAGEM,      DS_SITTRIBUTARIA, " & _
                               "DS_CFOP, DS_NATUREZA, DS_MATERIAL, DS_UNIDADE, DS_INFO_ADICIONAL_NFE, NR_QUANTIDADE, " & _
                               "VL_UNITARIO, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, VL_IPI, AL_ICMS, AL_IPI, VL_DESCONTO_ITEM) " & _
                               "SELECT 				                     " & Codigo_Usuario & " , CD_LANCAMENTO, '" & Ds_Origem_Nota & "', CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, CD_MATERIAL_FORNECEDOR, " & Cd_Nr_Codigo_Produto_NFe & ", CD_CME, CD_NCM, '" & Replace(Endereco_Empresa_Entrega_Embalagem, "'", "''") & "', DS_SITTRIBUTARIA, " & _
                               "DS_CFOP, DS_NATUREZA, DS_MATERIAL, DS_UNIDADE, DS_INFO_ADICIONAL_NFE, NR_QUANTIDADE, " & _
                               "VL_UNITARIO, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, VL_IPI, AL_ICMS, AL_IPI, VL_DESCONTO_ITEM " & _
                               "FROM DBO.SRE_NFE_FATURAMENTO_DANFE_PRODUTOS " & _
                               "WHERE (CD_LANCAMENTO =" & Cod_Lancamento_NF & ")")

                        Else

                            ' If either discount column is NULL, the SQL sum for that item is NULL
                            ' rather than the other value.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS" & _
                               "(CD_USUARIO,          CD_LANCAMENTO, DS_ORIGEM_NF,       CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, CD_MATERIAL_FORNECEDOR,     NR_CODIGO_PRODUTO_NFE, CD_CME, CD_NCM,      DS_ENDERECO_ENTREGA_EMBALAGEM,      DS_SITTRIBUTARIA, " & _
                               "DS_CFOP, DS_NATUREZA, DS_MATERIAL,                    DS_UNIDADE, DS_INFO_ADICIONAL_NFE, NR_QUANTIDADE, " & _
                               "VL_UNITARIO, VL_ROYALTIE, AL_ROYALTIE, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, VL_IPI, AL_ICMS, AL_IPI, VL_DESCONTO_ITEM) " & _
                               "SELECT 				                     " & Codigo_Usuario & " , CD_LANCAMENTO, '" & Ds_Origem_Nota & "', CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, CD_MATERIAL_FORNECEDOR, " & Cd_Nr_Codigo_Produto_NFe & ", CD_CME, CD_NCM, '" & Replace(Endereco_Empresa_Entrega_Embalagem, "'", "''") & "', DS_SITTRIBUTARIA, " &
                               "DS_CFOP, DS_NATUREZA, SUBSTRING(DS_MATERIAL, 1, 120),     DS_UNIDADE, DS_INFO_ADICIONAL_NFE, NR_QUANTIDADE, " & _
                               "VL_UNITARIO, VL_ROYALTIE, AL_ROYALTIE, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, VL_IPI, AL_ICMS, AL_IPI, VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO " & _
                               "FROM DBO.SRE_NFE_OUTRAS_NOTAS_DANFE_PRODUTOS " & _
                               "WHERE (CD_LANCAMENTO =" & Cod_Lancamento_NF & ")")

                        End If

                        '----------------------------------------------------------------
                        'Gera Danfe - Serviços
                        '----------------------------------------------------------------
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Serviços - NFe."
                        ' Services exist only for NFV notes. They go into the same item table as
                        ' products, with CD_SERVICO stored as CD_MATERIAL and DS_SERVICO as
                        ' DS_MATERIAL.
                        Application.DoEvents()

                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFV" Then

                            ' Tax columns are filled with 0 and the packaging address with '',
                            ' because the services view supplies neither.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS" & _
                                "(CD_USUARIO,          CD_LANCAMENTO, DS_ORIGEM_NF,       CD_ITEM, CD_MATERIAL, CD_CME, CD_NCM, DS_SITTRIBUTARIA, " & _
                                "DS_CFOP, DS_NATUREZA, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, " & _
                                "DS_ENDERECO_ENTREGA_EMBALAGEM, DS_INFO_ADICIONAL_NFE, VL_BASE_ICMS, VL_ICMS, VL_IPI, AL_ICMS, AL_IPI) " & _
                                "SELECT 				                     " & Codigo_Usuario & " , CD_LANCAMENTO, '" & Ds_Origem_Nota & "', CD_ITEM, CD_SERVICO,  CD_CME, CD_NCM, DS_SITTRIBUTARIA, " & _
                                "DS_CFOP, DS_NATUREZA, DS_SERVICO,  DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, " & _
                                "'',                            DS_INFO_ADICIONAL_NFE, 0,            0,       0,      0,       0      " & _
                                "FROM DBO.SRE_NFE_FATURAMENTO_DANFE_SERVICOS " & _
                                "WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")

                        End If

                        '----------------------------------------------------------------
                        'Gera Danfe - Parcelas
                        '----------------------------------------------------------------
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Parcelas - NFe."
                        ' Only installments flagged with X_DETALHAR_PARCELAS_XML_NFE = 1 are
                        ' copied. NR_DOCUMENTO is taken from the grid as a literal, and a blank
                        ' value becomes 0.
                        Application.DoEvents()

                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFV" Then

                            ' The CD_LANCAMENTO column comes from the source view, while the
                            ' document number is the one read from the current grid row.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PARCELAS" & _
                                "(CD_LANCAMENTO, DS_ORIGEM_NF,       CD_USUARIO,             VL_PARCELA, NR_PARCELA, DT_VENCIMENTO, NR_PARCELAS,     NR_DOCUMENTO) " & _
                                "SELECT 				                CD_LANCAMENTO, '" & Ds_Origem_Nota & "', " & Codigo_Usuario & ", VL_PARCELA, NR_PARCELA, DT_VENCIMENTO, NR_PARCELAS, " & _
                                IIf(Trim(Nr_Documento) = "", "0", Nr_Documento) & " FROM DBO.SEL_NOTAS_FATURAMENTO_PARCELAS " & _
                                "WHERE (CD_LANCAMENTO =" & Cod_Lancamento_NF & ") AND (X_DETALHAR_PARCELAS_XML_NFE = 1)")

                        Else

                            ' Installments of other origins come from the notas emitidas view,
                            ' keyed by CD_NOTA, which is stored into the CD_LANCAMENTO column of
                            ' the temporary table.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PARCELAS" & _
                                "(CD_LANCAMENTO, DS_ORIGEM_NF,       CD_USUARIO,             VL_PARCELA, NR_PARCELA, DT_VENCIMENTO, NR_PARCELAS,     NR_DOCUMENTO) " & _
                                "SELECT 				                CD_NOTA,       '" & Ds_Origem_Nota & "', " & Codigo_Usuario & ", VL_PARCELA, NR_PARCELA, DT_VENCIMENTO, NR_PARCELAS, " & _
                                IIf(Trim(Nr_Documento) = "", "0", Nr_Documento) & " FROM DBO.SEL_NOTAS_EMITIDAS_PARCELAS " & _
                                "WHERE (CD_NOTA =" & Cod_Lancamento_NF & ") AND (X_DETALHAR_PARCELAS_XML_NFE = 1)")

                        End If

                        '----------------------------------------------------------------
                        'Gera Danfe - Mensagens
                        '----------------------------------------------------------------
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Mensagens."
                        ' Standard messages are copied one row per source message, keyed the same
                        ' way as the installments of each origin.
                        Application.DoEvents()

                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFV" Then

                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO" & _
                                "(CD_LANCAMENTO, DS_ORIGEM_NF,       DS_MENSAGEM, CD_USUARIO) " & _
                                "SELECT 				                        CD_LANCAMENTO, '" & Ds_Origem_Nota & "', DS_MENSAGEM, " & Codigo_Usuario & " FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS " & _
                                "WHERE (CD_LANCAMENTO =" & Cod_Lancamento_NF & ")")

                        Else

                            ' CD_NOTA from the notas emitidas messages table is stored as
                            ' CD_LANCAMENTO so that both origins can be joined on one column.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO" & _
                                "(CD_LANCAMENTO, DS_ORIGEM_NF,       DS_MENSAGEM, CD_USUARIO) " & _
                                "SELECT 				                        CD_NOTA,       '" & Ds_Origem_Nota & "', DS_MENSAGEM, " & Codigo_Usuario & " FROM DBO.TBL_NOTAS_EMITIDAS_MENSAGENS " & _
                                "WHERE (CD_NOTA =" & Cod_Lancamento_NF & ")")

                        End If

                        '----------------------------------------------------------------
                        'Status NFe (Nota Retorno)
                        '----------------------------------------------------------------
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Status da NF-e."
                        ' The status is read from the base notes table for the origin, not from
                        ' the temporary header row that was just inserted.
                        Application.DoEvents()

                        Dim CD_Status_NFE As String = ""

                        If dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value = "NFV" Then

                            ' Busca_Campo_Tabela returns the field as text, and the string
                            ' comparison below depends on that.
                            CD_Status_NFE = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS_NFE_RETORNO", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento_NF, "", "")

                        Else

                            CD_Status_NFE = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS_NFE_RETORNO", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & Cod_Lancamento_NF, "", "")

                        End If

                        ' A new instance is created for every note, but it is used only when the
                        ' status is "100".
                        Dim estado_nfe As New nfe

                        ' The image path depends only on the application folder and Sessao_ID.
                        ' Every note with status "100" therefore writes the same file, and the
                        ' last one wins.
                        If CD_Status_NFE = "100" Then
                            estado_nfe.Gera_Codigo_BarraNFE(Nr_Chave_NFE, My.Application.Info.DirectoryPath & "\NFe\Imagens\" & "Barras_" & Sessao_ID & ".jpeg")
                        End If

                        '----------------------------------------------------------------
                        'Download Arquivo XML no FTP
                        '----------------------------------------------------------------
                        If CD_Status_NFE = "100" Then

                            ' frm_Chamou is reassigned on every marked row. Once any marked row
                            ' is not authorized, the report runs as pre-DANFE.
                            If Nr_Danfe_Impressas = 0 Or frm_Chamou <> Me.Name & "_Pre_Danfe" Then frm_Chamou = Me.Name & "_Danfe"

                            ' Called only when the status is "100". Just before this call the
                            ' first marked note always resets frm_Chamou to "_Danfe", so a
                            ' "_Pre_Danfe" value from an earlier call does not carry over.
                            Call Arquivo_XML_FTP(False, dgv_Nota.Rows(i).Cells("CD_CLIENTE_NOTA").Value, Nr_Chave_NFE, dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value, Cod_Lancamento_NF)

                        Else

                            ' Example with three notes whose statuses are 100, other and 100. Note
                            ' 1 sets "_Danfe" and note 2 sets "_Pre_Danfe". Note 3 sees
                            ' Nr_Danfe_Impressas = 2 and frm_Chamou already "_Pre_Danfe", so the
                            ' value stays "_Pre_Danfe".
                            frm_Chamou = Me.Name & "_Pre_Danfe"

                        End If

                        '---------------------------------------------------------------------------------
                        'Monta String Com as Notas Imprimidas e Exibe Quantas Notas Foram Impressas
                        '---------------------------------------------------------------------------------
                        If Trim(Ds_Formula_Relatorio) = "" Then
                            ' The opening parenthesis is left open on purpose. It is closed,
                            ' together with the user filter, after the loop.
                            Ds_Formula_Relatorio = "({TMP_NFE_DANFE.CD_LANCAMENTO} = " & Cod_Lancamento_NF
                        Else
                            ' Example: launches 10 and then 12 give
                            ' "({TMP_NFE_DANFE.CD_LANCAMENTO} = 10 OR
                            ' {TMP_NFE_DANFE.CD_LANCAMENTO} = 12".
                            Ds_Formula_Relatorio &= " OR {TMP_NFE_DANFE.CD_LANCAMENTO} = " & Cod_Lancamento_NF
                        End If

                        ' Counted only after all inserts for this note have succeeded.
                        Nr_Danfe_Impressas += 1
                        Existe_Marcado = True

                    End If
                End If
            Next

            ' The grouped formula is saved to Ds_Formula because the PDF loop below overwrites
            ' Ds_Formula_Relatorio with a filter for one note at a time.
            Ds_Formula = Ds_Formula_Relatorio

            ' With nothing marked, no report is opened and no message is shown. Only the cursor is
            ' restored.
            If Existe_Marcado = False Then

                Cursor = Cursors.Default
                Application.DoEvents()

            Else

                '----------------------------------------------------------------
                'Grava PDF do Danfe na Tabela Auxiliar - Pode Ser Utilizado Pelo BI
                '----------------------------------------------------------------
                If X_Gera_PDF_DANFE_Tabela_Auxiliar = True Then

                    ' A second pass over the same marked rows. The temporary tables already hold
                    ' every note, so each pass here only narrows the report filter to one note.
                    For i = 0 To dgv_Nota.RowCount - 1
                        If IsDBNull(dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value) = False Then
                            If dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value = 1 Then

                                ' The values are re-read from the grid because the first loop left
                                ' the variables holding the last marked row.
                                Nr_Chave_NFE = dgv_Nota.Rows(i).Cells("NR_CHAVE_NFE").Value
                                Nr_Documento = dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value
                                Cod_Lancamento_NF = dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value

                                ' One PDF per note, named after its access key, so printing the
                                ' same note again targets the same file name.
                                Ds_Arquivo = My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Nr_Chave_NFE & ".pdf"

                                '----------------------------------------------------------------------------
                                'Define a Sql Que Será Executada No Relatório
                                '----------------------------------------------------------------------------
                                Ds_Formula_Relatorio = "{TMP_NFE_DANFE.CD_LANCAMENTO} = " & Cod_Lancamento_NF &
                                                       " AND {TMP_NFE_DANFE.DS_ORIGEM_NF} = '" & dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value.ToString & "'" &
                                                       " AND {TMP_NFE_DANFE.CD_USUARIO} = " & Codigo_Usuario

                                Dim Opcao_Visualizacao As New Opcoes_Relatorio

                                ' The report is rendered to Ds_Arquivo without being displayed,
                                ' one file per note.
                                Opcao_Visualizacao.X_Exibir_Relatorio = False

                                ' The portrait layout is always used here, whatever the branch's
                                ' landscape setting.
                                Centra_Relatorio("rel_DanfeRetrato.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda",
                                                 Opcao_Visualizacao, Ds_Arquivo, 0)

                                ' Runs after Centra_Relatorio has been given the PDF path, and
                                ' receives the same launch code and access key.
                                Call ArmazenaDANFE_TabelaAuxiliar(Cod_Lancamento_NF, Nr_Chave_NFE)

                            End If
                        End If
                    Next

                End If

                ' Shows how many notes were processed, whichever report is printed next.
                lbl_NrDanfe_Impressas.Text = Nr_Danfe_Impressas

                Ds_Formula_Relatorio = Ds_Formula
                ' Closes the parenthesis opened in the loop and restricts to the current user.
                ' Example: "(... = 10 OR ... = 12) AND ({TMP_NFE_DANFE.CD_USUARIO} = 7)".
                Ds_Formula_Relatorio &= ") AND ({TMP_NFE_DANFE.CD_USUARIO} = " & Codigo_Usuario & ")"

                ' Shown before the report is chosen, in both Comando branches.
                Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

                ' X_DANFE_PAI_RET is read for the current branch. True selects the landscape
                ' layout.
                Dim DanfePaisagem As Boolean = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DANFE_PAI_RET", "TBL_EMPRESAS_FILIAIS",
                                                                  "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

                ' A zero Comando prints the DANFE; any other value goes to the delivery term
                ' branch.
                If Comando = 0 Then

                    If Not DanfePaisagem Then

                        ' One note uses the single-note layout; two or more use the grouped
                        ' layout.
                        If Nr_Danfe_Impressas = 1 Then

                            Call Centra_Relatorio("rel_DanfeRetrato.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)

                        Else

                            Call Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)

                        End If

                    Else

                        ' Landscape is available only for a single note.
                        If Nr_Danfe_Impressas = 1 Then

                            Call Centra_Relatorio("rel_DanfePaisagem.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)

                        Else

                            ' With several notes in landscape mode, the user is warned and the
                            ' grouped portrait layout is printed instead.
                            MsgBox("Impressão Múltipla no Formato Paisagem não Disponível!" & vbNewLine &
                                   "Será Impresso a Danfe no Formato Retrato.", vbExclamation, My.Application.Info.Title)

                            Call Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)

                        End If

                    End If

                Else

                    ' The term is printed only if at least one marked note was NFV; otherwise only
                    ' a warning is shown.
                    If Existe_Termo_Entrega = True Then

                        ' Overrides the "_Danfe" or "_Pre_Danfe" value set in the loop, so the
                        ' term run uses its own mode.
                        frm_Chamou = Me.Name & "_Termo_Entrega"

                        ' Uses the same grouped formula, which covers every marked note, including
                        ' any that are not NFV.
                        Call Centra_Relatorio("rel_Nota_Fiscal_Termo_Entrega.lay", "Termo de Entrega.", "Termo de Entrega", Nothing, "", 0)

                    Else

                        MsgBox("NENHUM TERMO DE ENTREGA A SER IMPRESSO!" & vbNewLine &
                               "VERIFIQUE SE EXISTEM NOTAS DE VENDA SELECIONADAS.", vbExclamation, My.Application.Info.Title)

                    End If

                End If

                ' Restored only on this path; the nothing-marked path restores it separately.
                Cursor = Cursors.Default

            End If

        Catch ex As Exception
            ' The statements run one by one with no transaction in this method, so rows inserted
            ' before a failure stay in the temporary tables until the next run deletes them.
            Cursor = Cursors.Default
            ' The error text carries the method name so the handler can report where the failure
            ' occurred.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
