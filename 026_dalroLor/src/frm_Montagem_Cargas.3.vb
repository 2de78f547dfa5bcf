' Builds and prints load reports for the rows selected in dgv_Pesquisa, and handles the form's
' load, show, key and close events. Relatorio first removes the current user's rows from two
' temporary tables. It then copies each selected load's header and item data from six database
' views into those tables, and opens one of five report layouts filtered on the collected load
' codes. Relatorio_Em_Execucao keeps a second run from starting while one is still filling the
' tables, since status updates pump messages through Application.DoEvents. The shared frm_Chamou
' is set when printing, cleared on close and refilled on show when empty.
Imports ADODB
Imports System.Text

Partial Public Class frm_Montagem_Cargas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Re-entry guard for Relatorio. It is set on entry and cleared only in the Finally block, so
    ''' every exit path resets it, including the early Exit Sub statements inside the Try. While it
    ''' is True, a print key that reaches the form through a DoEvents call is ignored. That stops a
    ''' second run from deleting the temporary rows while the first run is still inserting them.
    ''' </summary>
    Private Relatorio_Em_Execucao As Boolean

#Region "Relatorio - Imprimir"
    ''' <summary>
    ''' Comando picks the layout: 0 to 4 each open a report, and any other value still fills the
    ''' temporary tables but opens nothing. The data path is fixed: delete this user's temporary
    ''' rows, insert six row sets per selected load, then set Ds_Formula_Relatorio and call
    ''' Centra_Relatorio. The report reads the tables filled here, so the delete and inserts must
    ''' finish before the Select Case.
    ''' </summary>
    Private Sub Relatorio(ByVal Comando As Long)

        ' Returns at once if a previous call has not reached its Finally block yet.
        If Relatorio_Em_Execucao Then Exit Sub
        Relatorio_Em_Execucao = True

        Try

            ' An empty grid exits before any temporary table is touched. Because this Exit Sub
            ' sits inside the Try, the Finally block still clears the guard flag.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            ' Collects the CD_CARGA values of the selected rows as a semicolon-separated list, for
            ' example "12;15". It is later expanded into the report's selection formula.
            Dim Cd_Cargas As New StringBuilder

            ' Stores this form's name in the shared frm_Chamou before the print settings form is
            ' shown. The FormClosed handler clears it again.
            frm_Chamou = Me.Name

            'Carrega o Formulário com as configurações de Periodos e Tenta_Imprimir definir o Formato do Relatorio
            '=========================================================================================================
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            '=========================================================================================================

            '=========================================================================================================
            ' Carrega os dados a serem impressos
            '=========================================================================================================

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            ' Lets the status bar repaint before the blocking Execute calls. This is also the
            ' point where queued key presses can run, which is why the guard flag exists.
            Application.DoEvents()

            ' Only the current user's rows are deleted, so other users' pending report data is
            ' kept. Every insert below stamps Codigo_Usuario into CD_USUARIO, which keeps each
            ' user's data apart. Running the delete first stops a repeated print from doubling the
            ' rows.
            CnBanco.Execute("DELETE FROM DBO.TMP_CARGAS_NOTAS_FISCAIS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ' Item rows are cleared with the same user filter, so headers and items always start
            ' empty together.
            CnBanco.Execute("DELETE FROM DBO.TMP_CARGAS_NOTAS_FISCAIS_ITENS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            Dim nCt As Int32

            nCt = 0

            ' Visits every grid row but acts only on selected ones, in grid order. Each selected
            ' load gets three header inserts and three item inserts, so five selected loads cause
            ' thirty INSERT ... SELECT statements.
            For nCt = 0 To Me.dgv_Pesquisa.RowCount - 1

                If dgv_Pesquisa.Rows(nCt).Selected = True Then

                    ' A selected row with a non-numeric CD_CARGA ends the whole run here, with no
                    ' report opened. Rows inserted for earlier selected loads stay in the
                    ' temporary tables until the next run deletes them. The value is concatenated
                    ' straight into the SQL and the formula, so this check is the only validation
                    ' it gets.
                    If Not IsNumeric(dgv_Pesquisa.Rows(nCt).Cells("CD_CARGA").Value) Then Exit Sub

                    ' The first code is appended bare and each later one is prefixed with ";". For
                    ' loads 12 and 15 the builder holds "12;15", with no leading or trailing
                    ' separator.
                    If Cd_Cargas.Length = 0 Then

                        Cd_Cargas.Append(dgv_Pesquisa.Rows(nCt).Cells("CD_CARGA").Value)
                    Else

                        Cd_Cargas.Append(String.Format(";{0}", dgv_Pesquisa.Rows(nCt).Cells("CD_CARGA").Value))
                    End If


                    ' These two status texts are set back to back, so the first one only shows for
                    ' as long as the DoEvents call takes.
                    frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                    Application.DoEvents()

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados NF - Faturamento."
                    Application.DoEvents()

                    ' Copies the header rows of this load from SEL_CARGAS_NF_FATURAMENTO into
                    ' TMP_CARGAS_NOTAS_FISCAIS. The column list and the SELECT list must match
                    ' position by position. The third value is the literal user code, which fills
                    ' CD_USUARIO.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_NOTAS_FISCAIS " &
                                    "(CD_LANCAMENTO, CD_CARGA, " &
                                    "    CD_USUARIO, " &
                                    "        NR_SEQUENCIA, " &
                                    "CD_ORIGEM, " &
                                    "CD_VEICULO, " &
                                    "CD_CLIENTE, " &
                                    "CD_RESPONSAVEL, " &
                                    "CD_CARTEIRA, " &
                                    "CD_STATUS, " &
                                    "CD_FORMA_PAGAMENTO, " &
                                    "CD_VENDEDOR, " &
                                    "DT_EMISSAO_NF, " &
                                    "NR_DOCUMENTO, " &
                                    "NR_PESO_BRUTO, " &
                                    "NR_PESO_LIQUIDO, " &
                                    "NR_DDD_CLIENTE, " &
                                    "NR_TELEFONE_CLIENTE, " &
                                    "NR_FAX_CLIENTE, " &
                                    "NR_CELULAR_CLIENTE, " &
                                    "NR_CPFCNPJ_CLIENTE, " &
                                    "NR_IE_CLIENTE, " &
                                    "NR_CEP_CLIENTE, " &
                                    "NR_NUMERO_CLIENTE, " &
                                    "VL_FRETE, " &
                                    "VL_SEGURO, " &
                                    "VL_OUTRAS, " &
                                    "VL_DESCONTO, " &
                                    "VL_PRODUTOS, " &
                                    "VL_TOTAL, " &
                                    "VL_BASE_ICMS, " &
                                    "VL_BASE_ICMS_SUBST, " &
                                    "VL_BASE_IPI, " &
                                    "Vl_ICMS, " &
                                    "Vl_ICMS_SUBST, " &
                                    "Vl_IPI, " &
                                    "DS_ORIGEM, " &
                                    "DS_CLIENTE, " &
                                    "DS_VEICULO, " &
                                    "DS_RESPONSAVEL, " &
                                    "DS_ENDERECO_CLIENTE, " &
                                    "DS_BAIRRO_CLIENTE, " &
                                    "DS_LETRA_CLIENTE, " &
                                    "DS_COMPLEMENTO_CLIENTE, " &
                                    "DS_CIDADE_CLIENTE, " &
                                    "DS_UF_CLIENTE, " &
                                    "DS_FORMA_PAGAMENTO, " &
                                    "DS_VENDEDOR, " &
                                    "DS_STATUS, " &
                                    "DS_CARTEIRA)" &
                                    "SELECT" &
                                    "                                    CD_LANCAMENTO, CD_CARGA, " & Codigo_Usuario & ", NR_SEQUENCIA, CD_ORIGEM, CD_VEICULO, CD_CLIENTE, CD_RESPONSAVEL, CD_CARTEIRA, CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, NR_FAX_CLIENTE, NR_CELULAR_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_ORIGEM, DS_CLIENTE, DS_VEICULO, DS_RESPONSAVEL, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, DS_LETRA_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, DS_FORMA_PAGAMENTO, DS_VENDEDOR, DS_STATUS, DS_CARTEIRA FROM DBO.SEL_CARGAS_NF_FATURAMENTO WHERE CD_CARGA = " & dgv_Pesquisa.Rows(nCt).Cells("CD_CARGA").Value)

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados NF - Outras."
                    Application.DoEvents()

                    ' Same column layout as the previous insert, but the source is
                    ' SEL_CARGAS_NF_EMITIDAS. Both sets of rows land in the same temporary table
                    ' for the same load. A column added to the table has to be added to all three
                    ' header inserts.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_NOTAS_FISCAIS " &
                                    "(CD_LANCAMENTO, CD_CARGA, " &
                                    "    CD_USUARIO, " &
                                    "        NR_SEQUENCIA, " &
                                    "CD_ORIGEM, " &
                                    "CD_VEICULO, " &
                                    "CD_CLIENTE, " &
                                    "CD_RESPONSAVEL, " &
                                    "CD_CARTEIRA, " &
                                    "CD_STATUS, " &
                                    "CD_FORMA_PAGAMENTO, " &
                                    "CD_VENDEDOR, " &
                                    "DT_EMISSAO_NF, " &
                                    "NR_DOCUMENTO, " &
                                    "NR_PESO_BRUTO, " &
                                    "NR_PESO_LIQUIDO, " &
                                    "NR_DDD_CLIENTE, " &
                                    "NR_TELEFONE_CLIENTE, " &
                                    "NR_FAX_CLIENTE, " &
                                    "NR_CELULAR_CLIENTE, " &
                                    "NR_CPFCNPJ_CLIENTE, " &
                                    "NR_IE_CLIENTE, " &
                                    "NR_CEP_CLIENTE, " &
                                    "NR_NUMERO_CLIENTE, " &
                                    "VL_FRETE, " &
                                    "VL_SEGURO, " &
                                    "VL_OUTRAS, " &
                                    "VL_DESCONTO, " &
                                    "VL_PRODUTOS, " &
                                    "VL_TOTAL, " &
                                    "VL_BASE_ICMS, " &
                                    "VL_BASE_ICMS_SUBST, " &
                                    "VL_BASE_IPI, " &
                                    "Vl_ICMS, " &
                                    "Vl_ICMS_SUBST, " &
                                    "Vl_IPI, " &
                                    "DS_ORIGEM, " &
                                    "DS_CLIENTE, " &
                                    "DS_VEICULO, " &
                                    "DS_RESPONSAVEL, " &
                                    "DS_ENDERECO_CLIENTE, " &
                                    "DS_BAIRRO_CLIENTE, " &
                                    "DS_LETRA_CLIENTE, " &
                                    "DS_COMPLEMENTO_CLIENTE, " &
                                    "DS_CIDADE_CLIENTE, " &
                                    "DS_UF_CLIENTE, " &
                                    "DS_FORMA_PAGAMENTO, " &
                                    "DS_VENDEDOR, " &
                                    "DS_STATUS, " &
                                    "DS_CARTEIRA)" &
                                    "SELECT" &
                                    "                                    CD_LANCAMENTO, CD_CARGA, " & Codigo_Usuario & ", NR_SEQUENCIA, CD_ORIGEM, CD_VEICULO, CD_CLIENTE, CD_RESPONSAVEL, CD_CARTEIRA, CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, NR_FAX_CLIENTE, NR_CELULAR_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_ORIGEM, DS_CLIENTE, DS_VEICULO, DS_RESPONSAVEL, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, DS_LETRA_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, DS_FORMA_PAGAMENTO, DS_VENDEDOR, DS_STATUS, DS_CARTEIRA FROM DBO.SEL_CARGAS_NF_EMITIDAS WHERE CD_CARGA = " & dgv_Pesquisa.Rows(nCt).Cells("CD_CARGA").Value)

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Pedidos."
                    Application.DoEvents()

                    ' Third header source, SEL_CARGAS_PEDIDOS, with the same column list, so order
                    ' rows sit next to the invoice rows of the load.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_NOTAS_FISCAIS " &
                                    "(CD_LANCAMENTO, CD_CARGA, " &
                                    "    CD_USUARIO, " &
                                    "        NR_SEQUENCIA, " &
                                    "CD_ORIGEM, " &
                                    "CD_VEICULO, " &
                                    "CD_CLIENTE, " &
                                    "CD_RESPONSAVEL, " &
                                    "CD_CARTEIRA, " &
                                    "CD_STATUS, " &
                                    "CD_FORMA_PAGAMENTO, " &
                                    "CD_VENDEDOR, " &
                                    "DT_EMISSAO_NF, " &
                                    "NR_DOCUMENTO, " &
                                    "NR_PESO_BRUTO, " &
                                    "NR_PESO_LIQUIDO, " &
                                    "NR_DDD_CLIENTE, " &
                                    "NR_TELEFONE_CLIENTE, " &
                                    "NR_FAX_CLIENTE, " &
                                    "NR_CELULAR_CLIENTE, " &
                                    "NR_CPFCNPJ_CLIENTE, " &
                                    "NR_IE_CLIENTE, " &
                                    "NR_CEP_CLIENTE, " &
                                    "NR_NUMERO_CLIENTE, " &
                                    "VL_FRETE, " &
                                    "VL_SEGURO, " &
                                    "VL_OUTRAS, " &
                                    "VL_DESCONTO, " &
                                    "VL_PRODUTOS, " &
                                    "VL_TOTAL, " &
                                    "VL_BASE_ICMS, " &
                                    "VL_BASE_ICMS_SUBST, " &
                                    "VL_BASE_IPI, " &
                                    "Vl_ICMS, " &
                                    "Vl_ICMS_SUBST, " &
                                    "Vl_IPI, " &
                                    "DS_ORIGEM, " &
                                    "DS_CLIENTE, " &
                                    "DS_VEICULO, " &
                                    "DS_RESPONSAVEL, " &
                                    "DS_ENDERECO_CLIENTE, " &
                                    "DS_BAIRRO_CLIENTE, " &
                                    "DS_LETRA_CLIENTE, " &
                                    "DS_COMPLEMENTO_CLIENTE, " &
                                    "DS_CIDADE_CLIENTE, " &
                                    "DS_UF_CLIENTE, " &
                                    "DS_FORMA_PAGAMENTO, " &
                                    "DS_VENDEDOR, " &
                                    "DS_STATUS, " &
                                    "DS_CARTEIRA)" &
                                    "SELECT" &
                                    "                                    CD_LANCAMENTO, CD_CARGA, " & Codigo_Usuario & ", NR_SEQUENCIA, CD_ORIGEM, CD_VEICULO, CD_CLIENTE, CD_RESPONSAVEL, CD_CARTEIRA, CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, NR_FAX_CLIENTE, NR_CELULAR_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_ORIGEM, DS_CLIENTE, DS_VEICULO, DS_RESPONSAVEL, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, DS_LETRA_CLIENTE, DS_COMPLEMENTO_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, DS_FORMA_PAGAMENTO, DS_VENDEDOR, DS_STATUS, DS_CARTEIRA FROM DBO.SEL_CARGAS_PEDIDOS WHERE CD_CARGA = " & dgv_Pesquisa.Rows(nCt).Cells("CD_CARGA").Value)


                    ' The item inserts mirror the three header sources, using the matching *_ITENS
                    ' views. They write to TMP_CARGAS_NOTAS_FISCAIS_ITENS with the user code in
                    ' the third position.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados NF Faturamento - Itens."
                    Application.DoEvents()
                    ' Item rows from SEL_CARGAS_NF_FATURAMENTO_ITENS. The SELECT list order must
                    ' match the 32 listed target columns.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_NOTAS_FISCAIS_ITENS " &
                                    "(CD_LANCAMENTO, CD_CARGA, " &
                                    "    CD_USUARIO, " &
                                    "        CD_CLIENTE, " &
                                    "CD_ITEM, " &
                                    "CD_MATERIAL, " &
                                    "DS_MATERIAL, " &
                                    "DS_UNIDADE, " &
                                    "CD_IDENTIFICACAO, " &
                                    "DS_TIPO_EMBALAGEM, " &
                                    "DT_EMISSAO_NF, " &
                                    "NR_DOCUMENTO, " &
                                    "NR_PESO_BRUTO, " &
                                    "NR_PESO_LIQUIDO, " &
                                    "NR_QUANTIDADE, " &
                                    "VL_FRETE, " &
                                    "VL_SEGURO, " &
                                    "VL_OUTRAS, " &
                                    "VL_DESCONTO, " &
                                    "VL_PRODUTOS, " &
                                    "VL_TOTAL, " &
                                    "VL_BASE_ICMS, " &
                                    "VL_BASE_ICMS_SUBST, " &
                                    "VL_BASE_IPI, " &
                                    "Vl_ICMS, " &
                                    "Vl_ICMS_SUBST, " &
                                    "Vl_IPI, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL_ITEM, " &
                                    "VL_DESCONTO_ITEM, " &
                                    "CD_ORIGEM, " &
                                    "DS_ORIGEM, " &
                                    "DS_CLIENTE) " &
                                    "SELECT" &
                                    "                                          CD_LANCAMENTO, CD_CARGA, " & Codigo_Usuario & ", CD_CLIENTE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_IDENTIFICACAO, DS_TIPO_EMBALAGEM, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_QUANTIDADE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_UNITARIO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, CD_ORIGEM, DS_ORIGEM, DS_CLIENTE FROM DBO.SEL_CARGAS_NF_FATURAMENTO_ITENS WHERE CD_CARGA = " & dgv_Pesquisa.Rows(nCt).Cells("CD_CARGA").Value)


                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados NF Outras - Itens."
                    Application.DoEvents()
                    ' Item rows from SEL_CARGAS_NF_EMITIDAS_ITENS, with the same column order as
                    ' the previous item insert.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_NOTAS_FISCAIS_ITENS " &
                                    "(CD_LANCAMENTO, CD_CARGA, " &
                                    "    CD_USUARIO, " &
                                    "        CD_CLIENTE, " &
                                    "CD_ITEM, " &
                                    "CD_MATERIAL, " &
                                    "DS_MATERIAL, " &
                                    "DS_UNIDADE, " &
                                    "CD_IDENTIFICACAO, " &
                                    "DS_TIPO_EMBALAGEM, " &
                                    "DT_EMISSAO_NF, " &
                                    "NR_DOCUMENTO, " &
                                    "NR_PESO_BRUTO, " &
                                    "NR_PESO_LIQUIDO, " &
                                    "NR_QUANTIDADE, " &
                                    "VL_FRETE, " &
                                    "VL_SEGURO, " &
                                    "VL_OUTRAS, " &
                                    "VL_DESCONTO, " &
                                    "VL_PRODUTOS, " &
                                    "VL_TOTAL, " &
                                    "VL_BASE_ICMS, " &
                                    "VL_BASE_ICMS_SUBST, " &
                                    "VL_BASE_IPI, " &
                                    "Vl_ICMS, " &
                                    "Vl_ICMS_SUBST, " &
                                    "Vl_IPI, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL_ITEM, " &
                                    "VL_DESCONTO_ITEM, " &
                                    "CD_ORIGEM, " &
                                    "DS_ORIGEM, " &
                                    "DS_CLIENTE) " &
                                    "SELECT" &
                                    "                                          CD_LANCAMENTO, CD_CARGA, " & Codigo_Usuario & ", CD_CLIENTE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_IDENTIFICACAO, DS_TIPO_EMBALAGEM, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_QUANTIDADE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_UNITARIO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, CD_ORIGEM, DS_ORIGEM, DS_CLIENTE FROM DBO.SEL_CARGAS_NF_EMITIDAS_ITENS WHERE CD_CARGA = " & dgv_Pesquisa.Rows(nCt).Cells("CD_CARGA").Value)



                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Pedidos - Itens."
                    Application.DoEvents()
                    ' Item rows from SEL_CARGAS_PEDIDOS_ITENS. This is the last of the six inserts
                    ' for the selected load.
                    CnBanco.Execute("INSERT INTO DBO.TMP_CARGAS_NOTAS_FISCAIS_ITENS " &
                                    "(CD_LANCAMENTO, CD_CARGA, " &
                                    "    CD_USUARIO, " &
                                    "        CD_CLIENTE, " &
                                    "CD_ITEM, " &
                                    "CD_MATERIAL, " &
                                    "DS_MATERIAL, " &
                                    "DS_UNIDADE, " &
                                    "CD_IDENTIFICACAO, " &
                                    "DS_TIPO_EMBALAGEM, " &
                                    "DT_EMISSAO_NF, " &
                                    "NR_DOCUMENTO, " &
                                    "NR_PESO_BRUTO, " &
                                    "NR_PESO_LIQUIDO, " &
                                    "NR_QUANTIDADE, " &
                                    "VL_FRETE, " &
                                    "VL_SEGURO, " &
                                    "VL_OUTRAS, " &
                                    "VL_DESCONTO, " &
                                    "VL_PRODUTOS, " &
                                    "VL_TOTAL, " &
                                    "VL_BASE_ICMS, " &
                                    "VL_BASE_ICMS_SUBST, " &
                                    "VL_BASE_IPI, " &
                                    "Vl_ICMS, " &
                                    "Vl_ICMS_SUBST, " &
                                    "Vl_IPI, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL_ITEM, " &
                                    "VL_DESCONTO_ITEM, " &
                                    "CD_ORIGEM, " &
                                    "DS_ORIGEM, " &
                                    "DS_CLIENTE) " &
                                    "SELECT" &
                                    "                                          CD_LANCAMENTO, CD_CARGA, " & Codigo_Usuario & ", CD_CLIENTE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, CD_IDENTIFICACAO, DS_TIPO_EMBALAGEM, DT_EMISSAO_NF, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_QUANTIDADE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_UNITARIO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, CD_ORIGEM, DS_ORIGEM, DS_CLIENTE FROM DBO.SEL_CARGAS_PEDIDOS_ITENS WHERE CD_CARGA = " & dgv_Pesquisa.Rows(nCt).Cells("CD_CARGA").Value)


                End If
            Next

            ' All five cases build the same formula and differ only in the layout file and
            ' subtitle passed to Centra_Relatorio. Replacing each ";" turns "12;15" into
            ' "{SEL_CARGAS.CD_CARGA} = 12 OR {SEL_CARGAS.CD_CARGA} = 15". A single load gives just
            ' "{SEL_CARGAS.CD_CARGA} = 12".
            Select Case Comando
                Case 0

                    ' Same filter as case 1: only the selected loads were copied.
                    Ds_Formula_Relatorio = "{SEL_CARGAS.CD_CARGA} = " & Cd_Cargas.ToString.Replace(";", " OR {SEL_CARGAS.CD_CARGA} = ")

                    ' Opens rel_Cargas.lay. The filter in Ds_Formula_Relatorio has to be assigned
                    ' before this call.
                    Centra_Relatorio("rel_Cargas.lay", "RELATÓRIO DA CARGA", "Relatórios da Carga.", Nothing, "", 0)


                Case 1

                    Ds_Formula_Relatorio = "{SEL_CARGAS.CD_CARGA} = " & Cd_Cargas.ToString.Replace(";", " OR {SEL_CARGAS.CD_CARGA} = ")

                    ' Opens the layout for the selected route, filtered on the same load codes.
                    Centra_Relatorio("rel_Cargas_Rota_Selecionada.lay", "RELATÓRIO DA CARGA", "Relatórios da Carga.", Nothing, "", 0)


                Case 2

                    Ds_Formula_Relatorio = "{SEL_CARGAS.CD_CARGA} = " & Cd_Cargas.ToString.Replace(";", " OR {SEL_CARGAS.CD_CARGA} = ")

                    ' Opens the selected-route layout limited to invoices. Only the file name and
                    ' subtitle change.
                    Centra_Relatorio("rel_Cargas_Rota_Selecionada_Somente_Notas_Fiscais.lay", "RELATÓRIO DA CARGA", "Relatórios da Carga - Somente Notas Fiscais.", Nothing, "", 0)

                Case 3

                    Ds_Formula_Relatorio = "{SEL_CARGAS.CD_CARGA} = " & Cd_Cargas.ToString.Replace(";", " OR {SEL_CARGAS.CD_CARGA} = ")

                    ' Opens the selected-route layout limited to products.
                    Centra_Relatorio("rel_Cargas_Rota_Selecionada_Somente_Produtos.lay", "RELATÓRIO DA CARGA", "Relatórios da Carga - Somente Produtos.", Nothing, "", 0)

                Case 4

                    Ds_Formula_Relatorio = "{SEL_CARGAS.CD_CARGA} = " & Cd_Cargas.ToString.Replace(";", " OR {SEL_CARGAS.CD_CARGA} = ")

                    ' Opens the selected-route layout with products grouped.
                    Centra_Relatorio("rel_Cargas_Rota_Selecionada_Produtos_Agrupados.lay", "RELATÓRIO DA CARGA", "Relatórios da Carga - Produtos Agrupados.", Nothing, "", 0)

            End Select

        Catch ex As Exception

            ' Any failure in a delete, insert or report call ends the run here and is reported
            ' through Trata_Erros with the method name. Rows inserted before the failure stay in
            ' the temporary tables until the next run clears them.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

            ' Runs on normal completion, on every Exit Sub and after an exception, so a failed run
            ' never blocks later prints.
            Relatorio_Em_Execucao = False

        End Try

    End Sub

#End Region

#Region "Eventos"
    ''' <summary>
    ''' Clears the shared frm_Chamou, so the next form shown starts without a stale caller. Then it
    ''' disposes this form.
    ''' </summary>
    Private Sub frm_Montagem_Cargas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' The Shown handler of a form reloads frm_Chamou from frm_Nome only when it is empty,
            ' and this reset lets that happen.
            frm_Chamou = String.Empty

            Me.Dispose()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    ''' <summary>
    ''' Maps the shared key codes Cd_Imprimir, Cd_Pesquisar and Cd_Sair to print, search and close.
    ''' The "e.Shift = 0" test compares the Shift flag to False, so each shortcut fires only without
    ''' Shift held.
    ''' </summary>
    Private Sub frm_Montagem_Cargas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' The print key always runs report mode 0, the full load report of the selected loads.
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then

                ' Handled stays False, so the key is not marked as consumed by this handler.
                e.Handled = False

                Relatorio(0)

                ' Returns after printing so the search and exit checks below are skipped for this
                ' key press.
                Exit Sub

            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False

                ' Unbinds the grid before searching, so the old rows and selection are gone while
                ' Pesquisar rebuilds the result.
                dgv_Pesquisa.DataSource = Nothing

                ' The search runs between Loading_Inicia and Loading_Fim. An exception in
                ' Pesquisar jumps to the Catch and skips Loading_Fim.
                Loading_Inicia(False)
                Pesquisar()
                Loading_Fim(False)


            End If

            ' Close raises FormClosed, which clears frm_Chamou and disposes the form.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                Close()

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each key character is passed to Enter_Tab together with this form.
    ''' </summary>
    Private Sub frm_Montagem_Cargas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Enter_Tab(Me, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Alinha_Header is called while the form loads, before it is first shown.
    ''' </summary>
    Private Sub frm_Montagem_Cargas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Alinha_Header()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the setup steps in order: images, menu tips, saved form settings, caller name,
    ''' maximize, field formatting, then the series query. An exception at any step skips the steps
    ''' after it.
    ''' </summary>
    Private Sub frm_Montagem_Cargas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Carrega_Imagens()

            Dicas_BarraMenu(Me, Nav_Bar)

            Carrega_Configuracoes_Formulario(Me)

            ' Only an empty frm_Chamou is replaced with frm_Nome, so a value another form has
            ' already set is kept.
            If frm_Chamou = "" Then

                frm_Chamou = frm_Nome

            End If

            Me.WindowState = FormWindowState.Maximized

            Formata_Campos()

            ' This recordset is local and is closed at the end of the With block. It is used only
            ' to count matching series rows.
            Dim Rst_Geral As New Recordset
            Dim Sql As String

            With Rst_Geral

                .ActiveConnection = CnBanco

                ' A client-side cursor makes RecordCount return the real row count, which the
                ' visibility test below depends on.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Looks for note series of the current company whose DS_ESPECIE_NF is 'MDF' or
                ' 'MDFE'. Codigo_Empresa is concatenated into the SQL as it is.
                Sql = "SELECT CD_FILIAL, DS_SERIE, CD_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (DS_ESPECIE_NF = 'MDF' OR DS_ESPECIE_NF = 'MDFE')"

                ' In the ADODB enums, 2 and 1 are adOpenDynamic and adLockReadOnly. With a client
                ' cursor ADO supplies a static cursor, which the count needs.
                .Open(Sql, , 2, 1)

                Sql = String.Empty

                ' btn_Gerar_Manifesto_de_Carga is shown if at least one matching series exists,
                ' and hidden when there are none.
                If Not .RecordCount <= 0 Then

                    btn_Gerar_Manifesto_de_Carga.Visible = True

                Else

                    btn_Gerar_Manifesto_de_Carga.Visible = False

                End If

                ' Closes the recordset on the success path. If Open or the count throws, control
                ' goes to the Catch and this Close does not run.
                .Close()

            End With


        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Closes the form, which goes through the same FormClosed cleanup as the exit key.
    ''' </summary>
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            Close()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

End Class
