' Builds and prints DANFE reports for the invoices ticked in the grid. For each ticked row with
' return status "100", it copies the header, product, service, installment and standard-message
' rows from the source views into per-user temporary tables. It then generates a barcode image,
' sends the XML through Arquivo_XML_FTP, and adds the launch code to a report selection formula.
' After the loop it can archive PDFs, closes the formula with a user filter, and picks a portrait,
' grouped or landscape layout from the branch's flag and the number of notes. Shared state runs
' through Variaveis.Ds_Formula_Relatorio, Variaveis.frm_Chamou, listaLancamentos and the
' Ds_Formula field.
Imports ADODB
Imports Mivorio.Empresarial.Negocios.Rotinas
Imports Mivorio.Empresarial.Negocios.Sistema
Imports System.Reflection

Imports nMivorio.Arquivos
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports dalroLor.frm_Mensagem
Imports Mivorio.Empresarial.Design.ViewModels

Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the DANFE for every ticked, status "100" row. The three parameters are overwritten
    ''' from each qualifying row before they are read, so the values passed in are never used.
    ''' </summary>
    Private Sub Relatorio_Danfe(Nr_Chave_NFE As String, Nr_Documento As String, Cod_Lancamento_NF As String)

        Try

            ' The wait cursor is set back to default on each exit path: early return, normal end
            ' and the error handler.
            Me.Cursor = Cursors.WaitCursor

            ' Cleared first so a count left over from an earlier print does not stay on screen
            ' when nothing qualifies.
            lbl_NrDanfe_Impressas.Text = ""

            Dim I As Long = 0
            Dim Li_Danfe_Impressa As Boolean = False

            ' Reset so the OR chain built in the loop starts empty and the first qualifying note
            ' opens it with a parenthesis.
            Variaveis.Ds_Formula_Relatorio = ""

            ' EndEdit commits a pending cell edit, such as a checkbox the user just clicked, so
            ' the X_TRANSMITIR values read below match what is on screen.
            If dgv_Nota.IsCurrentCellDirty = True Or Ds_Nota.HasChanges = True Then

                dgv_Nota.EndEdit()

                Ds_Nota.Tables("SEL_NOTAS_FATURAMENTO").GetChanges()

            End If

            ' Clears only this user's rows, leaving other users' pending DANFEs alone. It must run
            ' before the loop so that all notes of this run add up in the tables.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")             ' Limpa Registros de outras Danfes
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")") ' Limpa Registros de outras Danfes
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PARCELAS WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")          ' Limpa Registros de outras Danfes
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_DEPENDENTES WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")")          ' Limpa Registros de outras Danfes

            For Linha As Integer = 0 To dgv_Nota.RowCount - 1

                ' DBNull is checked before CBool, because CBool on DBNull throws and would abort
                ' the whole print.
                If Not IsDBNull(dgv_Nota.Rows(Linha).Cells("X_TRANSMITIR").Value) Then

                    If CBool(dgv_Nota.Rows(Linha).Cells("X_TRANSMITIR").Value) Then

                        ' Only rows whose grid status is "100" are loaded; other ticked rows are
                        ' skipped and do not count toward I.
                        If dgv_Nota.Rows(Linha).Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then

                            Nr_Chave_NFE = CStr(dgv_Nota.Rows(Linha).Cells("NR_CHAVE_NFE").Value)

                            Nr_Documento = CStr(dgv_Nota.Rows(Linha).Cells("NR_DOCUMENTO").Value)

                            Cod_Lancamento_NF = CStr(dgv_Nota.Rows(Linha).Cells("CD_LANCAMENTO").Value)

                            ' Records the launch code of the note being processed in the
                            ' form-level list.
                            listaLancamentos.Add(CInt(Cod_Lancamento_NF))

                            ' Stays empty unless the note has flagged products, so product rows of
                            ' ordinary notes get '' in DS_ENDERECO_ENTREGA_EMBALAGEM.
                            Dim Ds_Danfe_Endereco_Entrega As String = ""

                            ' Counts this note's product lines with X_AGROTOXICO = 1; any count
                            ' above zero triggers the lookup of the branch's packaging delivery
                            ' address.
                            Dim Qt_Produto_Agro As Long = Funcoes.Busca_Count("SRE_NFE_FATURAMENTO_DANFE_PRODUTOS", "CD_LANCAMENTO = " & Cod_Lancamento_NF & " AND X_AGROTOXICO = 1")

                            If Qt_Produto_Agro > 0 Then

                                ' The address comes from the current branch and company, not from
                                ' the note. It is later written into every product row of this
                                ' note, with single quotes doubled for the SQL literal.
                                Ds_Danfe_Endereco_Entrega = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                                                       "DS_ENDERECO_ENTREGA_EMBALAGEM",
                                                                                       "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS",
                                                                                       "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")

                            End If

                            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                            '1. DANFE

                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE(CD_USUARIO,          CD_LANCAMENTO, CD_STATUS_NFE_RETORNO, NR_TIPO_NFE, NR_SERIE_DANFE, CD_OPERACAO, NR_ORDEM_COMPRA, IM_LOGOMARCA, CD_CLIENTE, DS_CLIENTE, DS_EMAIL_EMITENTE, NR_DDD_EMITENTE, NR_DOCUMENTO,            DS_EMITENTE, DS_ENDERECO_EMITENTE,                   DS_BAIRRO_EMITENTE, NR_NUMERO_EMITENTE, NR_TELEFONE_EMITENTE, DS_CIDADE_EMITENTE, DS_UF_EMITENTE, IM_CODIGO_BARRAS, NR_IE_EMITENTE, NR_IE_SUBSTITUTO_EMITENTE, NR_INSCMUNICIPAL_EMITENTE, NR_CPFCNPJ_EMITENTE, DS_ENDERECO_CLIENTE,                   DS_COMPLEMENTO_CLIENTE, DS_BAIRRO_CLIENTE, NR_CEP_FILIAL, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, CD_FRETE, NR_ANTT, NR_PLACA, DS_UF_PLACA, DS_TRANSPORTADOR, DS_ENDERECO_TRANSPORTADOR,                   DS_BAIRRO_TRANSPORTADOR, NR_NUMERO_TRANSPORTADOR, DS_CIDADE_TRANSPORTADOR, DS_UF_TRANSPORTADOR, NR_CPFCNPJ_TRANSPORTADOR, NR_IE_TRANSPORTADOR, DS_OBS, NR_PROTOCOLO_NFE, DT_PROTOCOLO_NFE, DS_ESPECIE, DS_MARCA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_CHAVE_NFE, DT_EMISSAO, DT_SAIDA, HR_SAIDA, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_SERVICOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_BASE_ISS, Vl_ISS, DS_HOME_PAGE_EMITENTE) " &
                            "SELECT 			       " & Variaveis.Codigo_Usuario & " , CD_LANCAMENTO, CD_STATUS_NFE_RETORNO, NR_TIPO_NFE, NR_SERIE_DANFE, 1,           NR_ORDEM_COMPRA, IM_LOGOMARCA, CD_CLIENTE, DS_CLIENTE, DS_EMAIL_EMITENTE, NR_DDD_EMITENTE, ISNULL(NR_DOCUMENTO, 0), DS_EMITENTE, SUBSTRING(DS_ENDERECO_EMITENTE, 1, 60), DS_BAIRRO_EMITENTE, NR_NUMERO_EMITENTE, NR_TELEFONE_EMITENTE, DS_CIDADE_EMITENTE, DS_UF_EMITENTE, IM_CODIGO_BARRAS, NR_IE_EMITENTE, NR_IE_SUBSTITUTO_EMITENTE, NR_INSCMUNICIPAL_EMITENTE, NR_CPFCNPJ_EMITENTE, SUBSTRING(DS_ENDERECO_CLIENTE, 1, 60), DS_COMPLEMENTO_CLIENTE, DS_BAIRRO_CLIENTE, NR_CEP_FILIAL, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, CD_FRETE, NR_ANTT, NR_PLACA, DS_UF_PLACA, DS_TRANSPORTADOR, SUBSTRING(DS_ENDERECO_TRANSPORTADOR, 1, 60), DS_BAIRRO_TRANSPORTADOR, NR_NUMERO_TRANSPORTADOR, DS_CIDADE_TRANSPORTADOR, DS_UF_TRANSPORTADOR, NR_CPFCNPJ_TRANSPORTADOR, NR_IE_TRANSPORTADOR, DS_OBS, NR_PROTOCOLO_NFE, DT_PROTOCOLO_NFE, DS_ESPECIE, DS_MARCA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_CHAVE_NFE, DT_EMISSAO, DT_SAIDA, HR_SAIDA, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_SERVICOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_BASE_ISS, Vl_ISS, DS_HOME_PAGE_EMITENTE " &
                            "FROM DBO.SRE_NFE_FATURAMENTO_DANFE " &
                            "WHERE (CD_LANCAMENTO =" & Cod_Lancamento_NF & ")")

                            ' Both values feed the product insert: the note's company is read
                            ' first, then that company's NR_CODIGO_PRODUTO_NFE setting, which is
                            ' copied as a constant into each product row.
                            Dim CD_NR_CODIGO_PRODUTO_NFE As Long = 0
                            Dim CD_EMPRESA_NOTAS As Long = 0

                            ' The company is taken from the note's header view rather than
                            ' Variaveis.Codigo_Empresa, so a note of another company uses that
                            ' company's setting.
                            CD_EMPRESA_NOTAS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_EMPRESA", "SEL_NFE_FATURAMENTO_CABECALHO", "CD_LANCAMENTO = " & Cod_Lancamento_NF, "", "")
                            CD_NR_CODIGO_PRODUTO_NFE = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_CODIGO_PRODUTO_NFE", "TBL_EMPRESAS", "CD_EMPRESA = " & CD_EMPRESA_NOTAS, "", "")

                            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                            '2. DANFE_PRODUTOS_SERVICOS

                            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                            '2.1. DANFE_PRODUTOS

                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, CD_MATERIAL_FORNECEDOR,     NR_CODIGO_PRODUTO_NFE, CD_CME, CD_NCM,      DS_ENDERECO_ENTREGA_EMBALAGEM,      DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, DS_MATERIAL, DS_UNIDADE, DS_INFO_ADICIONAL_NFE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ICMS,VL_BASE_ICMS_SUBST, VL_ICMS,Vl_ICMS_SUBST, VL_IPI, AL_ICMS, AL_IPI, VL_DESCONTO_ITEM) " &
                            "SELECT 				                     " & Variaveis.Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, CD_MATERIAL_FORNECEDOR, " & CD_NR_CODIGO_PRODUTO_NFE & ", CD_CME, CD_NCM, '" & Replace(Ds_Danfe_Endereco_Entrega, "'", "''") & "', DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, DS_MATERIAL, DS_UNIDADE, DS_INFO_ADICIONAL_NFE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ICMS,VL_BASE_ICMS_SUBST, VL_ICMS,Vl_ICMS_SUBST, VL_IPI, AL_ICMS, AL_IPI, VL_DESCONTO_ITEM " &
                            "FROM DBO.SRE_NFE_FATURAMENTO_DANFE_PRODUTOS " &
                            "WHERE (CD_LANCAMENTO =" & Cod_Lancamento_NF & ")")

                            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                            '2.2. DANFE_SERVIÇOS

                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, CD_CME, CD_NCM, DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_ENDERECO_ENTREGA_EMBALAGEM, DS_INFO_ADICIONAL_NFE, VL_BASE_ICMS, VL_ICMS, VL_IPI, AL_ICMS, AL_IPI) " &
                            "SELECT 				                     " & Variaveis.Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_SERVICO,  CD_CME, CD_NCM, DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, DS_SERVICO,  DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, '',                            DS_INFO_ADICIONAL_NFE, 0,            0,       0,      0,       0      " &
                            "FROM DBO.SRE_NFE_FATURAMENTO_DANFE_SERVICOS " &
                            "WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")

                            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                            '3. DANFE_PARCELAS

                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PARCELAS(CD_LANCAMENTO,     CD_USUARIO,         VL_PARCELA, NR_PARCELA, DT_VENCIMENTO, NR_PARCELAS,     NR_DOCUMENTO) " & _
                            "SELECT 				                CD_LANCAMENTO, " & Variaveis.Codigo_Usuario & ", VL_PARCELA, NR_PARCELA, DT_VENCIMENTO, NR_PARCELAS, " & IIf(Trim(Nr_Documento) = "", "0", Nr_Documento) & _
                            " FROM DBO.SEL_NOTAS_FATURAMENTO_PARCELAS WHERE (CD_LANCAMENTO =" & _
                            Cod_Lancamento_NF & ") AND (X_DETALHAR_PARCELAS_XML_NFE = 1)")

                            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                            '4. DANFE_MENSAGENS_PADRAO

                            Executar_Consulta("DELETE FROM DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO WHERE (CD_LANCAMENTO = ?)", CLng(Cod_Lancamento_NF))

                            ' The previous rows for this launch code are deleted just before this
                            ' insert, keyed by launch code and not by user, so reprinting a note
                            ' does not duplicate its messages.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO(CD_LANCAMENTO, DS_MENSAGEM) " &
                            "SELECT 				                        CD_LANCAMENTO, DS_MENSAGEM FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS " &
                            "WHERE (CD_LANCAMENTO =" & Cod_Lancamento_NF & ")")

                            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                            '5. Gera Código de Barra

                            Dim CD_STATUS_NFE_RETORNO_VENDAS As String = Funcoes.Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_STATUS_NFE_RETORNO", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento_NF, "", "")

                            ' The barcode is written to a file named by the session ID rather than
                            ' by the note, so each qualifying row writes to the same path.
                            Dim Gera_Imagem_NFe As New nfe

                            ' The status is read again from TBL_NOTAS_FATURAMENTO instead of the
                            ' grid, so the barcode and XML steps depend on the stored value, which
                            ' may differ from a grid that has not been refreshed.
                            If CD_STATUS_NFE_RETORNO_VENDAS = "100" Then

                                Gera_Imagem_NFe.Gera_Codigo_BarraNFE(Nr_Chave_NFE, My.Application.Info.DirectoryPath & "\NFe\Imagens\Barras_" & Variaveis.Sessao_ID & ".jpeg")

                            End If

                            '****************************************************************************************************************************************************************************************
                            '*****************************************************************INTEGRAÇÃO GERENCIADOR_NFE*********************************************************************************************
                            '****************************************************************************************************************************************************************************************

                            If CD_STATUS_NFE_RETORNO_VENDAS = "100" Then

                                ' frm_Chamou tells the called routines which caller and mode are
                                ' active: "_Danfe" when the stored status is "100", "_Pre_Danfe"
                                ' otherwise. It is set to "_Danfe" again before printing.
                                Variaveis.frm_Chamou = Me.Name & "_Danfe"

                                ' The customer code and document number are read straight from the
                                ' grid row, not from the variables set above. False is passed as
                                ' the first argument.
                                Arquivo_XML_FTP(False, CStr(dgv_Nota.Rows(Linha).Cells("CD_CLIENTE").Value), Nr_Chave_NFE, CStr(dgv_Nota.Rows(Linha).Cells("NR_DOCUMENTO").Value), Cod_Lancamento_NF)

                            Else

                                Variaveis.frm_Chamou = Me.Name & "_Pre_Danfe"

                            End If

                            ' Builds a Crystal-style record filter. For launch codes 10 and 12 the
                            ' result is "({TMP_NFE_DANFE.CD_LANCAMENTO} = 10 OR
                            ' {TMP_NFE_DANFE.CD_LANCAMENTO} = 12". The open parenthesis is closed
                            ' after the loop.
                            If Trim(Variaveis.Ds_Formula_Relatorio) = "" Then
                                Variaveis.Ds_Formula_Relatorio = "({TMP_NFE_DANFE.CD_LANCAMENTO} = " & Cod_Lancamento_NF
                            Else
                                Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & " OR {TMP_NFE_DANFE.CD_LANCAMENTO} = " & Cod_Lancamento_NF
                            End If

                            I = I + 1

                            Li_Danfe_Impressa = True

                            ' The launch code is added to listaLancamentos here as well as when
                            ' the row was first selected.
                            listaLancamentos.Add(Convert.ToInt32(Cod_Lancamento_NF))

                        End If

                    End If

                End If

            Next

            ' Saves the loop's formula in the Ds_Formula field; it is copied back into the shared
            ' variable before being closed.
            Ds_Formula = Variaveis.Ds_Formula_Relatorio

            ' With no qualifying row nothing is printed. The user's temporary tables have already
            ' been emptied and stay empty.
            If Li_Danfe_Impressa = False Then

                Me.Cursor = Cursors.Default

                Application.DoEvents()

                Exit Sub

            End If

            '--------------------------------------------------------------------------------------------------------------------------------------------
            '9.1. Gera PDF DANFE para envio de Email

            If X_Gera_PDF_DANFE_Tabela_Auxiliar = True Then

                ' Second pass with the same three filters, run only when PDF archiving is on. It
                ' comes after the loop so every note's temporary data already exists when
                ' ArmazenaDANFE_TabelaAuxiliar is called.
                For Linha As Integer = 0 To dgv_Nota.RowCount - 1

                    If Not IsDBNull(dgv_Nota.Rows(Linha).Cells("X_TRANSMITIR").Value) Then

                        If CBool(dgv_Nota.Rows(Linha).Cells("X_TRANSMITIR").Value) Then

                            If dgv_Nota.Rows(Linha).Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then

                                Nr_Chave_NFE = CStr(dgv_Nota.Rows(Linha).Cells("NR_CHAVE_NFE").Value)

                                Nr_Documento = CStr(dgv_Nota.Rows(Linha).Cells("NR_DOCUMENTO").Value)

                                Cod_Lancamento_NF = CStr(dgv_Nota.Rows(Linha).Cells("CD_LANCAMENTO").Value)

                                Call Funcoes.ArmazenaDANFE_TabelaAuxiliar(Cod_Lancamento_NF, Nr_Chave_NFE)

                            End If

                        End If

                    End If

                Next

            End If

            ' Shows how many DANFEs were loaded; the Long is converted implicitly to text.
            lbl_NrDanfe_Impressas.Text = I

            ' The formula is closed from the copy saved in Ds_Formula, so the archiving step
            ' cannot affect what is appended to.
            Variaveis.Ds_Formula_Relatorio = Ds_Formula

            ' Closes the OR group and adds the user filter. With codes 10 and 12 and user 5, the
            ' result is "({TMP_NFE_DANFE.CD_LANCAMENTO} = 10 OR {TMP_NFE_DANFE.CD_LANCAMENTO} =
            ' 12) AND ({TMP_NFE_DANFE.CD_USUARIO} = 5)". This keeps other users' rows for the same
            ' notes out of the report.
            Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & ") " &
                                             "AND ({TMP_NFE_DANFE.CD_USUARIO} = " & Variaveis.Codigo_Usuario & ")"

            ' The print settings form is centred before the report is opened.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The branch's X_DANFE_PAI_RET flag picks the orientation: False gives portrait, True
            ' gives landscape.
            Dim Retorno_Danfe As Boolean = CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_DANFE_PAI_RET", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", ""))

            Variaveis.frm_Chamou = Me.Name & "_Danfe"

            ' Comparing the Boolean with 0 is true when the flag is False. For example, I = 3 with
            ' the flag False opens rel_DanfeRetrato_Agrupada.lay.
            If Retorno_Danfe = 0 Then

                ' A single note uses the one-note portrait layout; two or more use the grouped
                ' layout, which prints all codes in the formula.
                If I = 1 Then

                    Centra_Relatorio("rel_DanfeRetrato.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)

                Else

                    Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)

                End If

            Else

                If I = 1 Then

                    Centra_Relatorio("rel_DanfePaisagem.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)

                Else

                    ' Only single-note landscape is supported, so several notes with the landscape
                    ' flag fall back to the grouped portrait layout after a warning.
                    MsgBox("Impressão Múltipla no Formato Paisagem não Disponível!" & vbNewLine & "Será Impresso a Danfe no Formato Retrato.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", Nothing, "", 0)

                End If

            End If

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' The cursor is restored before the error is handled. Temporary rows inserted before
            ' the failure stay in the tables until this user's next print clears them.
            Me.Cursor = Cursors.Default
            ' The method name is appended to the message so Trata_Erros can report where the error
            ' was raised.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
