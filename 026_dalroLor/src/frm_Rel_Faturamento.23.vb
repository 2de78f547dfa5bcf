' Fills the per-user temporary commission tables behind the billing commission report and then
' calls Relatorio to print it. Comissoes validates the date fields and turns the form's filter
' boxes into SQL WHERE fragments through Lista_Codigos and Lista_Textos. It then deletes the
' user's previous rows and copies sales lines whose chosen commission percentage is above zero
' from the note, service and PDV views. Returned items are added afterwards, some through a single
' INSERT ... SELECT and some row by row from ADO recordsets whose values are written into the
' INSERT text. Every temporary row carries CD_USUARIO = Codigo_Usuario, so the delete has to run
' before the inserts, and the final row check reads only the current user's data.
#Region "Imports"

Imports dalroLor.Estruturas
Imports VB = Microsoft.VisualBasic
Imports Mivorio.Empresarial.Negocios.ContasAReceber
Imports nMivorio.Negocios.Estruturas.Empresarial.Compras

#End Region

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole report pipeline synchronously on the UI thread, in this order: validate,
    ''' build filters, clear, insert sales, insert returns, check for rows, print. cmb_Percentual
    ''' decides which percentage column feeds PR_COMISSAO and which rows qualify. A value other than
    ''' the six texts handled below inserts no sales rows, so the final check exits before
    ''' Relatorio. Any exception, including the ArgumentException that Lista_Codigos raises for a
    ''' non-numeric code, lands in the single Catch and is passed to Trata_Erros.
    ''' </summary>
    Private Sub Comissoes()
        Try
            ' Setting the status text and then calling Application.DoEvents lets the main form
            ' repaint before the next blocking database call. The same pair is repeated before
            ' each long step, so the user can see which stage is running.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' Each invalid date is flagged on its own control through Provider_Erro instead of
            ' returning at once, so both missing dates can be marked in a single pass before the
            ' check below.
            If Not IsDate(txt_DtInicial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' The order comparison runs only when both texts parse, because CDate on a non-date
            ' would throw. A final date earlier than the initial date is flagged on txt_DtInicial.
            ' Equal dates pass and give a one-day range.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ' Verifica_ErrorProvider is consulted after all three checks. When it returns True the
            ' user gets one warning, Seta_Foco_Erro moves focus to a flagged control, and the
            ' method leaves before Loading_Inicia, so no loading state is started and no table is
            ' touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Starts the loading state that Loading_Fim(False) ends after the last insert. The
            ' early exits at the row count check come after Loading_Fim.
            Call Loading_Inicia(False)

            ' Two WHERE strings are kept in step. Ds_Sql is used against the note product view,
            ' both PDV views and the grouped product view, while Ds_SqlUnicaNF is used only
            ' against the note service views. They get the same conditions, except that the
            ' product filter goes to Ds_Sql alone and the service filter goes to Ds_SqlUnicaNF
            ' alone.
            Dim Ds_Sql As String = ""
            Dim Ds_SqlUnicaNF As String = ""

            ' Every sales source is limited to rows with a positive CD_LANCAMENTO,
            ' X_EXIBIR_REL_FATURAMENTO = 1 and CD_STATUS = 2. Each INSERT below adds its own
            ' percentage-above-zero and document-not-null conditions on top of these.
            Ds_Sql = "(CD_LANCAMENTO > 0) AND (X_EXIBIR_REL_FATURAMENTO = 1) AND (CD_STATUS = 2)"
            Ds_SqlUnicaNF = "(CD_LANCAMENTO > 0) AND (X_EXIBIR_REL_FATURAMENTO = 1) AND (CD_STATUS = 2)"

            ' The range covers whole days: the initial date is written with 00:00:00 and the final
            ' date with 23:59:59, and style 102 of CONVERT reads the text as year, month, day. A
            ' search with the same initial and final date therefore returns every emission time on
            ' that day.
            Ds_Sql &= " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd 00:00:00") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd 23:59:59") & "', 102))"
            Ds_SqlUnicaNF &= " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd 00:00:00") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd 23:59:59") & "', 102))"

            ' Plain assignment restarts the filter description on each run, and every active
            ' filter below appends one more line to it.
            Ds_Filtro_Relatorio = "Data de Emissão: " & txt_DtInicial.Text & " à " & txt_DtFinal.Text

            ' Lista_Codigos expands a semicolon list into an OR chain inside the parentheses. For
            ' example, ed_Empresa holding "1;3" yields "(CD_EMPRESA = 1 OR CD_EMPRESA = 3)", and
            ' the parentheses keep the OR from escaping the surrounding AND chain. A single code
            ' gives "(CD_EMPRESA = 1)".
            If Trim(ed_Empresa.Text) <> "" Then
                Ds_Sql &= " AND (CD_EMPRESA = " & Lista_Codigos(ed_Empresa.Text, "CD_EMPRESA") & ")"
                Ds_SqlUnicaNF &= " AND (CD_EMPRESA = " & Lista_Codigos(ed_Empresa.Text, "CD_EMPRESA") & ")"
                ' The appended text starts with the literal fragment ' & Chr(13) & ', which closes
                ' a quoted segment, adds Chr(13) and opens a new one. Ds_Filtro_Relatorio
                ' therefore reads as an expression of quoted lines joined by carriage returns
                ' rather than as plain text.
                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Empresa: " & ed_Empresa.Text & " - " & lbl_Empresa.Text
            End If

            If Trim(ed_Filial.Text) <> "" Then
                Ds_Sql &= " AND (CD_FILIAL = " & Lista_Codigos(ed_Filial.Text, "CD_FILIAL") & ")"
                Ds_SqlUnicaNF &= " AND (CD_FILIAL = " & Lista_Codigos(ed_Filial.Text, "CD_FILIAL") & ")"
                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Filial: " & ed_Filial.Text & " - " & lbl_Filial.Text
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Ds_Sql &= " AND (CD_CLIENTE = " & Lista_Codigos(txt_Entidade.Text, "CD_CLIENTE") & ")"
                Ds_SqlUnicaNF &= " AND (CD_CLIENTE = " & Lista_Codigos(txt_Entidade.Text, "CD_CLIENTE") & ")"
                ' Only the entity description has its apostrophes doubled. Inside the quoted
                ' segments described above, a lone apostrophe in a name would end the segment
                ' early.
                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Entidade: " & txt_Entidade.Text & " - " & Replace(lbl_Entidade.Text, "'", "''")
            End If

            ' The seller condition is written against CD_VENDEDOR. In 'Agrupamento' mode Ds_Sql is
            ' rewritten later, so the same codes are then compared against CD_VENDEDOR_AGRUPADO.
            If Trim(txt_Vendedor.Text) <> "" Then
                Ds_Sql &= " AND (CD_VENDEDOR = " & Lista_Codigos(txt_Vendedor.Text, "CD_VENDEDOR") & ")"
                Ds_SqlUnicaNF &= " AND (CD_VENDEDOR = " & Lista_Codigos(txt_Vendedor.Text, "CD_VENDEDOR") & ")"
                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Vendedor: " & txt_Vendedor.Text & " - " & lbl_Vendedor.Text
            End If

            ' The indicating seller goes through Lista_Textos, so each entry is compared as a
            ' quoted text literal rather than as a validated number. For example, "A;B" yields
            ' "(CD_VENDEDOR_INDICADOR = 'A' OR CD_VENDEDOR_INDICADOR = 'B')".
            If Trim(txt_Vendedor_Indicador_Venda.Text) <> "" Then
                Ds_Sql &= " AND (CD_VENDEDOR_INDICADOR = " & Lista_Textos(txt_Vendedor_Indicador_Venda.Text, "CD_VENDEDOR_INDICADOR") & ")"
                Ds_SqlUnicaNF &= " AND (CD_VENDEDOR_INDICADOR = " & Lista_Textos(txt_Vendedor_Indicador_Venda.Text, "CD_VENDEDOR_INDICADOR") & ")"
                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Vendedor Indicador: " & txt_Vendedor_Indicador_Venda.Text & " - " & lbl_Vendedor_Indicador_Venda.Text
            End If

            ' The carteira and payment form filters follow the same pattern and go into both WHERE
            ' strings. Neither of them is applied in any of the return stages further down.
            If Trim(txt_Carteira.Text) <> "" Then
                Ds_Sql &= " AND (CD_CARTEIRA = " & Lista_Codigos(txt_Carteira.Text, "CD_CARTEIRA") & ")"
                Ds_SqlUnicaNF &= " AND (CD_CARTEIRA = " & Lista_Codigos(txt_Carteira.Text, "CD_CARTEIRA") & ")"
                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Carteira: " & txt_Carteira.Text & " - " & lbl_Carteira.Text
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                Ds_Sql &= " AND (CD_FORMA_PAGAMENTO = " & Lista_Codigos(txt_FrPagto.Text, "CD_FORMA_PAGAMENTO") & ")"
                Ds_SqlUnicaNF &= " AND (CD_FORMA_PAGAMENTO = " & Lista_Codigos(txt_FrPagto.Text, "CD_FORMA_PAGAMENTO") & ")"
                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Forma de Pagamento: " & txt_FrPagto.Text & " - " & lbl_FrPagto.Text
            End If

            ' The product filter is added to Ds_Sql only. It narrows note product lines and both
            ' PDV sources, but it leaves note services untouched, since their code column is
            ' CD_SERVICO.
            If Trim(txt_Produto.Text) <> "" Then
                Ds_Sql &= " AND (CD_MATERIAL = " & Lista_Codigos(txt_Produto.Text, "CD_MATERIAL") & ")"
                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Produto: " & txt_Produto.Text & " - " & lbl_Produto.Text
            End If

            ' The service filter is added to Ds_SqlUnicaNF only, so it narrows the note service
            ' views and has no effect on product or PDV rows.
            If Trim(txt_Servico.Text) <> "" Then
                Ds_SqlUnicaNF &= " AND (CD_SERVICO = " & Lista_Codigos(txt_Servico.Text, "CD_SERVICO") & ")"
                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Serviço: " & txt_Servico.Text & " - " & lbl_Servico.Text
            End If

            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                Ds_Sql &= " AND (CD_GRUPO_ENTIDADE = " & Lista_Codigos(txt_Grupo_Entidade.Text, "CD_GRUPO_ENTIDADE") & ")"
                Ds_SqlUnicaNF &= " AND (CD_GRUPO_ENTIDADE = " & Lista_Codigos(txt_Grupo_Entidade.Text, "CD_GRUPO_ENTIDADE") & ")"
                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Grupo Entidade: " & txt_Grupo_Entidade.Text & " - " & lbl_Grupo_Entidade.Text
            End If

            If Trim(txt_Regiao.Text) <> "" Then
                Ds_Sql &= " AND (CD_REGIAO = " & Lista_Codigos(txt_Regiao.Text, "CD_REGIAO") & ")"
                Ds_SqlUnicaNF &= " AND (CD_REGIAO = " & Lista_Codigos(txt_Regiao.Text, "CD_REGIAO") & ")"
                Ds_Filtro_Relatorio &= "' & Chr(13) & 'Região: " & txt_Regiao.Text & " - " & lbl_Regiao.Text
            End If


            ' String.Format here produces the same " AND (CD_GRUPO = ...)" shape as the
            ' concatenations above, and the filter description labels the entry 'Grupo Produto'.
            If Trim(txt_Grupo.Text) <> "" Then
                Ds_Sql = String.Format("{0} AND (CD_GRUPO = {1})", Ds_Sql, Lista_Codigos(txt_Grupo.Text, "CD_GRUPO"))
                Ds_SqlUnicaNF = String.Format("{0} AND (CD_GRUPO = {1})", Ds_SqlUnicaNF, Lista_Codigos(txt_Grupo.Text, "CD_GRUPO"))

                Ds_Filtro_Relatorio = String.Format("{0}' & Chr(13) & 'Grupo Produto: {1} - {2}",
                    Ds_Filtro_Relatorio, txt_Grupo.Text, lbl_Grupo.Text)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Clears only the current user's rows from all four temporary tables before any
            ' insert. Without this, a second run by the same user would add to the first run's
            ' rows, and the row count check would see stale data. Other users' rows are left alone
            ' because every statement filters on CD_USUARIO.
            CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO_COMISSOES                     WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO_COMISSOES_AGRUPADA            WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES          WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES_AGRUPADA WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' At most one of the six percentage modes runs, chosen by an exact match on
            ' cmb_Percentual.Text. In 'Cadastro do Vendedor' mode PR_COMISSAO is filled from
            ' PR_COMISSAO_VENDEDOR, and only rows where that column is above zero are copied. Four
            ' of the other modes repeat the same four INSERTs with a different source column, and
            ' 'Agrupamento' uses its own views and table.
            If cmb_Percentual.Text = "Cadastro do Vendedor" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Comissões Notas de Faturamento."
                ' Copies note product lines tagged 'NFV'. VL_TOTAL_PRODUTOS is the net value and
                ' VL_DESCONTO the combined discount: VL_TOTAL 100, VL_DESCONTO_RATEADO 5 and
                ' VL_DESCONTO_ITEM 2.5 give 92.5 and 7.5. NR_DOCUMENTO fills both NR_DOCUMENTO and
                ' NR_CUPOM_FISCAL, and lines without a document number are left out.
                Application.DoEvents()

                '*** Produtos ***'
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                                   PR_COMISSAO,          VL_DESCONTO,                            CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					               " & Codigo_Usuario & " , 'NFV',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL - (VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM), PR_COMISSAO_VENDEDOR, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO WHERE (" & Ds_Sql & ") AND PR_COMISSAO_VENDEDOR > 0 AND NR_DOCUMENTO IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento - Serviços." '*** SERVIÇO ***
                Application.DoEvents()

                ' Note service lines, tagged 'NFS', are stored in the product-shaped columns:
                ' CD_SERVICO goes into CD_MATERIAL and DS_SERVICO into DS_MATERIAL. VL_TOTAL is
                ' copied with no discount subtracted, VL_DESCONTO is fixed at 0, and the price
                ' table and supervisor columns are not filled. This insert uses Ds_SqlUnicaNF, so
                ' the service filter applies here and the product filter does not.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, PR_COMISSAO,          VL_FRETE_FOB, VL_DESCONTO) SELECT					               " & Codigo_Usuario & " , 'NFS',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_SERVICO,  CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_SERVICO,  DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL,		   PR_COMISSAO_VENDEDOR, VL_FRETE_FOB, 0 FROM DBO.SRE_REL_FATURAMENTO_SERVICOS WHERE (" & Ds_SqlUnicaNF & ") AND PR_COMISSAO_VENDEDOR > 0 AND NR_DOCUMENTO IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Comissões PDV."
                Application.DoEvents()

                ' PDV product sales are tagged 'PDV'. CD_PDV takes the place of CD_LANCAMENTO, and
                ' NR_CUPOM_FISCAL fills both document columns. The discount is VL_DESCONTO plus
                ' VL_DESCONTO_ITEM instead of the rateado column used for notes, and rows without
                ' a cupom number are skipped.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO,    NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                           PR_COMISSAO,          VL_DESCONTO,                    CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR) SELECT					               " & Codigo_Usuario & " , 'PDV',      CD_PDV,        CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_CUPOM_FISCAL, NR_CUPOM_FISCAL, VL_TOTAL - (VL_DESCONTO + VL_DESCONTO_ITEM), PR_COMISSAO_VENDEDOR, VL_DESCONTO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO_PDV WHERE (" & Ds_Sql & ") AND PR_COMISSAO_VENDEDOR > 0 AND NR_CUPOM_FISCAL IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Comissões PDV - Serviço." '*** SERVIÇO ***
                Application.DoEvents()

                ' PDV service lines share the 'PDV' tag with PDV products, so DS_ORIGEM alone does
                ' not tell them apart. Unlike the PDV product insert, CD_LANCAMENTO comes from the
                ' view's own CD_LANCAMENTO and DS_CIDADE comes from DS_CIDADE_ENTIDADE. The filter
                ' is Ds_Sql, so a product filter also applies here.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE,          CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO,    NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                           PR_COMISSAO,          VL_DESCONTO,                    CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR) SELECT					               " & Codigo_Usuario & " , 'PDV',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE_ENTIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_CUPOM_FISCAL, NR_CUPOM_FISCAL, VL_TOTAL - (VL_DESCONTO + VL_DESCONTO_ITEM), PR_COMISSAO_VENDEDOR, VL_DESCONTO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO_PDV_SERVICOS WHERE (" & Ds_Sql & ") AND PR_COMISSAO_VENDEDOR > 0 AND NR_CUPOM_FISCAL IS NOT NULL")

            End If

            ' 'Cadastro do Produto' mode repeats the four inserts of the seller mode with
            ' PR_COMISSAO_MATERIAL as the percentage. That column is used both for the value
            ' copied into PR_COMISSAO and for the above-zero condition.
            If cmb_Percentual.Text = "Cadastro do Produto" Then
                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento."
                Application.DoEvents()

                '*** Produtos ***'
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                                   PR_COMISSAO,          VL_DESCONTO,                            CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					               " & Codigo_Usuario & " , 'NFV',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL - (VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM), PR_COMISSAO_MATERIAL, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO WHERE (" & Ds_Sql & ") AND PR_COMISSAO_MATERIAL > 0 AND NR_DOCUMENTO IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento - Serviços." '*** SERVIÇO ***
                Application.DoEvents()

                ' As in every mode, the note service insert filters with Ds_SqlUnicaNF and stores
                ' an undiscounted VL_TOTAL with VL_DESCONTO set to 0.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, PR_COMISSAO,          VL_FRETE_FOB, VL_DESCONTO) SELECT					               " & Codigo_Usuario & " , 'NFS',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_SERVICO,  CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_SERVICO,  DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL,		    PR_COMISSAO_MATERIAL, VL_FRETE_FOB, 0 FROM DBO.SRE_REL_FATURAMENTO_SERVICOS WHERE (" & Ds_SqlUnicaNF & ") AND PR_COMISSAO_MATERIAL > 0 AND NR_DOCUMENTO IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Comissões PDV."
                Application.DoEvents()

                '*** Produtos ***'
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO,    NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                           PR_COMISSAO,          VL_DESCONTO,                    CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR) SELECT					               " & Codigo_Usuario & " , 'PDV',      CD_PDV,        CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_CUPOM_FISCAL, NR_CUPOM_FISCAL, VL_TOTAL - (VL_DESCONTO + VL_DESCONTO_ITEM), PR_COMISSAO_MATERIAL, VL_DESCONTO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO_PDV WHERE (" & Ds_Sql & ") AND PR_COMISSAO_MATERIAL > 0 AND NR_CUPOM_FISCAL IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Comissões PDV - Serviço." '*** SERVIÇO ***
                Application.DoEvents()

                '*** Serviços ***'
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE,          CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO,    NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                           PR_COMISSAO,          VL_DESCONTO,                    CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR) SELECT					               " & Codigo_Usuario & " , 'PDV',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE_ENTIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_CUPOM_FISCAL, NR_CUPOM_FISCAL, VL_TOTAL - (VL_DESCONTO + VL_DESCONTO_ITEM), PR_COMISSAO_MATERIAL, VL_DESCONTO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO_PDV_SERVICOS WHERE (" & Ds_Sql & ") AND PR_COMISSAO_MATERIAL > 0 AND NR_CUPOM_FISCAL IS NOT NULL")

            End If

            ' 'Nota Fiscal' mode takes each source view's PR_COMISSAO column unchanged, both as
            ' the stored value and in the above-zero condition.
            If cmb_Percentual.Text = "Nota Fiscal" Then
                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento."
                Application.DoEvents()

                '*** Produtos ***'
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                                   PR_COMISSAO, VL_DESCONTO,                            CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					               " & Codigo_Usuario & " , 'NFV',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL - (VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM), PR_COMISSAO, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO WHERE (" & Ds_Sql & ") AND PR_COMISSAO > 0 AND NR_DOCUMENTO IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento - Serviços." '*** SERVIÇO ***
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, PR_COMISSAO, VL_FRETE_FOB, VL_DESCONTO) SELECT					               " & Codigo_Usuario & " , 'NFS',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_SERVICO,  CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_SERVICO,  DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL,		    PR_COMISSAO, VL_FRETE_FOB, 0 FROM DBO.SRE_REL_FATURAMENTO_SERVICOS WHERE (" & Ds_SqlUnicaNF & ") AND PR_COMISSAO > 0 AND NR_DOCUMENTO IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Comissões PDV."
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO,    NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                           PR_COMISSAO, VL_DESCONTO,                    CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR) SELECT					               " & Codigo_Usuario & " , 'PDV',      CD_PDV,        CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_CUPOM_FISCAL, NR_CUPOM_FISCAL, VL_TOTAL - (VL_DESCONTO + VL_DESCONTO_ITEM), PR_COMISSAO, VL_DESCONTO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO_PDV WHERE (" & Ds_Sql & ") AND PR_COMISSAO > 0 AND NR_CUPOM_FISCAL IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Comissões PDV - Serviço." '*** SERVIÇO ***
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE,          CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO,    NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                           PR_COMISSAO, VL_DESCONTO,                    CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR) SELECT					               " & Codigo_Usuario & " , 'PDV',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE_ENTIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_CUPOM_FISCAL, NR_CUPOM_FISCAL, VL_TOTAL - (VL_DESCONTO + VL_DESCONTO_ITEM), PR_COMISSAO, VL_DESCONTO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO_PDV_SERVICOS WHERE (" & Ds_Sql & ") AND PR_COMISSAO > 0 AND NR_CUPOM_FISCAL IS NOT NULL")

            End If

            ' 'Forma de Pagamento' mode uses PR_COMISSAO_FORMA_PAGAMENTO, and the four inserts are
            ' otherwise the same as in the seller mode.
            If cmb_Percentual.Text = "Forma de Pagamento" Then
                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento."
                Application.DoEvents()

                '*** Produtos ***'
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                                   PR_COMISSAO,                 VL_DESCONTO,                            CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					               " & Codigo_Usuario & " , 'NFV',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL - (VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM), PR_COMISSAO_FORMA_PAGAMENTO, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO WHERE (" & Ds_Sql & ") AND PR_COMISSAO_FORMA_PAGAMENTO > 0 AND NR_DOCUMENTO IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento - Serviços." '*** SERVIÇO ***
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, PR_COMISSAO,                 VL_FRETE_FOB, VL_DESCONTO) SELECT					               " & Codigo_Usuario & " , 'NFS',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_SERVICO,  CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_SERVICO,  DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL,		   PR_COMISSAO_FORMA_PAGAMENTO, VL_FRETE_FOB, 0 FROM DBO.SRE_REL_FATURAMENTO_SERVICOS WHERE (" & Ds_SqlUnicaNF & ") AND PR_COMISSAO_FORMA_PAGAMENTO > 0 AND NR_DOCUMENTO IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Comissões PDV."
                Application.DoEvents()

                '*** Produtos ***'
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO,    NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                           PR_COMISSAO,                 VL_DESCONTO,                    CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR) SELECT					               " & Codigo_Usuario & " , 'PDV',      CD_PDV,        CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_CUPOM_FISCAL, NR_CUPOM_FISCAL, VL_TOTAL - (VL_DESCONTO + VL_DESCONTO_ITEM), PR_COMISSAO_FORMA_PAGAMENTO, VL_DESCONTO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO_PDV WHERE (" & Ds_Sql & ") AND PR_COMISSAO_FORMA_PAGAMENTO > 0 AND NR_CUPOM_FISCAL IS NOT NULL")
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Comissões PDV - Serviço." '*** SERVIÇO ***
                Application.DoEvents()

                '*** Serviços ***'
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE,          CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO,    NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                           PR_COMISSAO,                 VL_DESCONTO,                    CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR) SELECT					               " & Codigo_Usuario & " , 'PDV',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE_ENTIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_CUPOM_FISCAL, NR_CUPOM_FISCAL, VL_TOTAL - (VL_DESCONTO + VL_DESCONTO_ITEM), PR_COMISSAO_FORMA_PAGAMENTO, VL_DESCONTO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO_PDV_SERVICOS WHERE (" & Ds_Sql & ") AND PR_COMISSAO_FORMA_PAGAMENTO > 0 AND NR_CUPOM_FISCAL IS NOT NULL")

            End If

            ' 'Agrupamento' mode writes to TMP_FATURAMENTO_COMISSOES_AGRUPADA instead, reads the
            ' COMISSAO_AGRUPADA views and has no PDV inserts. Its product insert selects the
            ' seller from CD_VENDEDOR_AGRUPADO, so the WHERE text is rewritten first.
            If cmb_Percentual.Text = "Agrupamento" Then
                ' Replace changes every occurrence, including those inside OR chains and inside
                ' CD_VENDEDOR_INDICADOR, so the second Replace undoes the unwanted change. For
                ' example, "(CD_VENDEDOR = 5) AND (CD_VENDEDOR_INDICADOR = 'X')" first becomes
                ' "(CD_VENDEDOR_AGRUPADO = 5) AND (CD_VENDEDOR_AGRUPADO_INDICADOR = 'X')" and then
                ' "(CD_VENDEDOR_AGRUPADO = 5) AND (CD_VENDEDOR_INDICADOR = 'X')". Swapping the two
                ' lines would leave the broken indicator name in place.
                Ds_Sql = Replace(Ds_Sql, "CD_VENDEDOR", "CD_VENDEDOR_AGRUPADO")
                Ds_Sql = Replace(Ds_Sql, "CD_VENDEDOR_AGRUPADO_INDICADOR", "CD_VENDEDOR_INDICADOR")

                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento."
                Application.DoEvents()

                ' Grouped note products are tagged 'NFV' and carry CD_ITEM_AGRUPAMENTO. They store
                ' CD_VENDEDOR_AGRUPADO as CD_VENDEDOR and PR_COMISSAO_AGRUPADO as PR_COMISSAO,
                ' with the same net value and discount arithmetic as the other note inserts. Cost,
                ' quantity, unit price and price table columns are not filled.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_AGRUPADA(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_ITEM_AGRUPAMENTO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR_INDICADOR, CD_VENDEDOR,          CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, PR_COMISSAO,                      VL_DESCONTO,                                                  CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					                        " & Codigo_Usuario & " , 'NFV',      CD_LANCAMENTO, CD_ITEM, CD_ITEM_AGRUPAMENTO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR_INDICADOR, CD_VENDEDOR_AGRUPADO, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL - (VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM), PR_COMISSAO_AGRUPADO, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_AGRUPADA WHERE (" & Ds_Sql & ") AND PR_COMISSAO_AGRUPADO > 0 AND NR_DOCUMENTO IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento - Serviços." '*** SERVIÇO ***
                Application.DoEvents()

                ' Grouped note services subtract both discounts, as the product inserts do. This
                ' differs from the ungrouped service inserts, which store VL_TOTAL and a zero
                ' discount.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_AGRUPADA(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_ITEM_AGRUPAMENTO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR_INDICADOR, CD_VENDEDOR,          CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, PR_COMISSAO,                      VL_DESCONTO,                                                  CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					                        " & Codigo_Usuario & " , 'NFS',      CD_LANCAMENTO, CD_ITEM, CD_ITEM_AGRUPAMENTO, CD_EMPRESA, CD_FILIAL, CD_SERVICO,  CD_CLIENTE, CD_CME, CD_VENDEDOR_INDICADOR, CD_VENDEDOR_AGRUPADO, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_SERVICO,  DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL - (VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM), PR_COMISSAO_AGRUPADO, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO_COMISSAO_AGRUPADA_SERVICOS WHERE (" & Ds_SqlUnicaNF & ") AND PR_COMISSAO_AGRUPADO > 0 AND NR_DOCUMENTO IS NOT NULL")

            End If

            ' 'Cadastro do Cliente' mode uses PR_COMISSAO_CLIENTE, and its four inserts mirror the
            ' seller mode.
            If cmb_Percentual.Text = "Cadastro do Cliente" Then
                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento."
                Application.DoEvents()

                '*** Produtos ***'
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                                   PR_COMISSAO,                   VL_DESCONTO,                            CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT " & Codigo_Usuario & " , 'NFV',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL - (VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM), PR_COMISSAO_CLIENTE, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO WHERE (" & Ds_Sql & ") AND PR_COMISSAO_CLIENTE > 0 AND NR_DOCUMENTO IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento - Serviços." '*** SERVIÇO ***
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, PR_COMISSAO,                 VL_FRETE_FOB, VL_DESCONTO) SELECT " & Codigo_Usuario & " , 'NFS',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_SERVICO,  CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_SERVICO,  DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL,		   PR_COMISSAO_CLIENTE, VL_FRETE_FOB, 0 FROM DBO.SRE_REL_FATURAMENTO_SERVICOS WHERE (" & Ds_SqlUnicaNF & ") AND PR_COMISSAO_CLIENTE > 0 AND NR_DOCUMENTO IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Comissões PDV."
                Application.DoEvents()

                '*** Produtos ***'
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO,    NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                           PR_COMISSAO,                   VL_DESCONTO,                    CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR) SELECT " & Codigo_Usuario & " , 'PDV',      CD_PDV,        CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_CUPOM_FISCAL, NR_CUPOM_FISCAL, VL_TOTAL - (VL_DESCONTO + VL_DESCONTO_ITEM), PR_COMISSAO_CLIENTE, VL_DESCONTO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO_PDV WHERE (" & Ds_Sql & ") AND PR_COMISSAO_CLIENTE > 0 AND NR_CUPOM_FISCAL IS NOT NULL")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Comissões PDV - Serviço." '*** SERVIÇO ***
                Application.DoEvents()

                '*** Serviços ***'
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE,          CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO,    NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                           PR_COMISSAO,                 VL_DESCONTO,                    CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR) SELECT " & Codigo_Usuario & " , 'PDV',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE_ENTIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_CUPOM_FISCAL, NR_CUPOM_FISCAL, VL_TOTAL - (VL_DESCONTO + VL_DESCONTO_ITEM), PR_COMISSAO_CLIENTE, VL_DESCONTO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO_PDV_SERVICOS WHERE (" & Ds_Sql & ") AND PR_COMISSAO_CLIENTE > 0 AND NR_CUPOM_FISCAL IS NOT NULL")
            End If

            ' Returns are gathered in three stages. The first copies whole return views, the
            ' second loops over billing returns received as entry notes, and the third loops over
            ' returned purchase notes. All of them write to the returns tables, never to the sales
            ' tables.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Devoluções."
            Application.DoEvents()

            ' A client-side cursor makes RecordCount report the real row count, which the loop
            ' guard below depends on; a server-side forward-only cursor can report -1.
            Dim Rst_Itens As New ADODB.Recordset

            With Rst_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Ds_SqlTemp holds each recordset query, and Ds_SqlDevolucao is rebuilt several times
            ' below for different sources.
            Dim Ds_SqlTemp As String = ""
            Dim Ds_SqlDevolucao As String = ""

            ' Return rows are dated by DT_ENTRADA when NR_FORMA_EMISSAO = 1 and by DT_EMISSAO
            ' otherwise. Both bounds are written as dates with no time part, unlike the sales
            ' range above.
            Ds_SqlDevolucao = "((CASE WHEN NR_FORMA_EMISSAO = 1 THEN DT_ENTRADA ELSE DT_EMISSAO END) BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            ' Only the empresa, filial, seller, group, entity and region filters are applied to
            ' this first return stage. The other form filters narrow sales only.
            If Trim(ed_Empresa.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_EMPRESA = " & Lista_Codigos(ed_Empresa.Text, "CD_EMPRESA") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_FILIAL = " & Lista_Codigos(ed_Filial.Text, "CD_FILIAL") & ")"
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_VENDEDOR = " & Lista_Codigos(txt_Vendedor.Text, "CD_VENDEDOR") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                Ds_SqlDevolucao = String.Format("{0} AND (CD_GRUPO = {1})", Ds_SqlDevolucao, Lista_Codigos(txt_Grupo.Text, "CD_GRUPO"))
            End If

            ' IsNullOrWhiteSpace on the trimmed text gives the same result as the Trim(...) <> ""
            ' tests used for the other filters.
            If Not String.IsNullOrWhiteSpace(txt_Entidade.Text.Trim) Then
                Ds_SqlDevolucao = String.Format("{0} AND (CD_CLIENTE = {1})", Ds_SqlDevolucao, Lista_Codigos(txt_Entidade.Text, "CD_CLIENTE"))
            End If

            If Trim(txt_Regiao.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_REGIAO = " & Lista_Codigos(txt_Regiao.Text, "CD_REGIAO") & ")"
            End If

            ' In the seller mode, returns from SRE_REL_OUTRAS_NOTAS_DEVOLUCOES are copied whole
            ' with the tag 'DVO', using the gross VL_TOTAL as the product value and
            ' PR_COMISSAO_VENDEDOR as the percentage. Unlike the sales inserts, there is no
            ' above-zero condition on the percentage.
            If cmb_Percentual.Text = "Cadastro do Vendedor" Then ' '** Produtos **'
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                Application.DoEvents()

                ' Ds_SqlDevolucao ends with a closing parenthesis, so the appended "AND" needs no
                ' leading space for the statement to parse. Rows whose NR_DOCUMENTO is null are
                ' excluded by this condition.
                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO,           NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, PR_COMISSAO,          VL_DESCONTO,                            CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					                          " & Codigo_Usuario & " , 'DVO',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, ISNULL(NR_DOCUMENTO,0), ISNULL(NR_DOCUMENTO,0),    VL_TOTAL         , PR_COMISSAO_VENDEDOR, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES WHERE " & Ds_SqlDevolucao & "AND NR_DOCUMENTO IS NOT NULL")
                ' PDV returns set X_DEVOLUCAO to 1 and take VL_TOTAL_PRODUTOS and PR_COMISSAO
                ' straight from the PDV return view, with VL_DESCONTO_RATEADO as the only
                ' discount. The PDV view is filtered by Ds_SqlDevolucao alone.
                CnBanco.Execute("INSERT INTO DBO.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO, X_DEVOLUCAO,CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO,  CD_CME,  CD_CLIENTE, CD_VENDEDOR,    DS_MATERIAL, DS_UNIDADE,   DT_EMISSAO,  NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE,   VL_UNITARIO, VL_TOTAL_PRODUTOS,  PR_COMISSAO,    VL_FRETE_FOB,   VL_DESCONTO,          DS_ORIGEM)  SELECT 				                " & Codigo_Usuario & ",      1,     CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO,  CD_CME,  CD_CLIENTE, CD_VENDEDOR,    DS_MATERIAL, DS_UNIDADE,   DT_EMISSAO,  NR_DOCUMENTO, NR_DOCUMENTO,    NR_QUANTIDADE,   VL_UNITARIO, VL_TOTAL_PRODUTOS,  PR_COMISSAO,    VL_FRETE_FOB,   VL_DESCONTO_RATEADO, 'DVO'  FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES_PDV  WHERE " & Ds_SqlDevolucao)
            End If

            ' The product mode repeats the two return inserts with PR_COMISSAO_MATERIAL in the
            ' note insert, while the PDV return insert still takes the view's PR_COMISSAO.
            If cmb_Percentual.Text = "Cadastro do Produto" Then ' '** Produtos **'
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, PR_COMISSAO,          VL_DESCONTO,                            CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					                          " & Codigo_Usuario & " , 'DVO',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL,          PR_COMISSAO_MATERIAL, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES WHERE " & Ds_SqlDevolucao & "AND NR_DOCUMENTO IS NOT NULL")
                CnBanco.Execute("INSERT INTO DBO.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO, X_DEVOLUCAO,CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO,  CD_CME,  CD_CLIENTE, CD_VENDEDOR,    DS_MATERIAL, DS_UNIDADE,   DT_EMISSAO,  NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE,   VL_UNITARIO, VL_TOTAL_PRODUTOS,  PR_COMISSAO,    VL_FRETE_FOB,   VL_DESCONTO,          DS_ORIGEM)  SELECT 				                " & Codigo_Usuario & ",      1,     CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO,  CD_CME,  CD_CLIENTE, CD_VENDEDOR,    DS_MATERIAL, DS_UNIDADE,   DT_EMISSAO,  NR_DOCUMENTO, NR_DOCUMENTO,    NR_QUANTIDADE,   VL_UNITARIO, VL_TOTAL_PRODUTOS,  PR_COMISSAO,    VL_FRETE_FOB,   VL_DESCONTO_RATEADO, 'DVO'  FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES_PDV  WHERE " & Ds_SqlDevolucao)
            End If


            ' In 'Nota Fiscal' mode the PDV return insert also requires a document number, in line
            ' with the note return insert above it.
            If cmb_Percentual.Text = "Nota Fiscal" Then ' '** Produtos **'
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, PR_COMISSAO, VL_DESCONTO,                            CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					                          " & Codigo_Usuario & " , 'DVO',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL         , PR_COMISSAO, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES WHERE " & Ds_SqlDevolucao & "AND NR_DOCUMENTO IS NOT NULL")
                CnBanco.Execute("INSERT INTO DBO.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO, X_DEVOLUCAO,CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO,  CD_CME,  CD_CLIENTE, CD_VENDEDOR,    DS_MATERIAL, DS_UNIDADE,   DT_EMISSAO,  NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE,   VL_UNITARIO, VL_TOTAL_PRODUTOS,  PR_COMISSAO,    VL_FRETE_FOB,   VL_DESCONTO,          DS_ORIGEM)  SELECT 				                   " & Codigo_Usuario & ",      1,     CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO,  CD_CME,  CD_CLIENTE, CD_VENDEDOR,    DS_MATERIAL, DS_UNIDADE,   DT_EMISSAO,  NR_DOCUMENTO, NR_DOCUMENTO,    NR_QUANTIDADE,   VL_UNITARIO, VL_TOTAL_PRODUTOS,  PR_COMISSAO,    VL_FRETE_FOB,   VL_DESCONTO_RATEADO, 'DVO'  FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES_PDV  WHERE " & Ds_SqlDevolucao & "AND NR_DOCUMENTO IS NOT NULL")
            End If

            ' Grouped returns go to the grouped returns table with the tag 'DVF'. The seller comes
            ' from CD_VENDEDOR_AGRUPADO, and the net-value arithmetic matches the sales inserts.
            If cmb_Percentual.Text = "Agrupamento" Then
                frm_Principal.st_Status.Text = "Aguarde... Comissões Notas de Faturamento."
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES_AGRUPADA(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_ITEM_AGRUPAMENTO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR_INDICADOR, CD_VENDEDOR,          CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS,                                   PR_COMISSAO,          VL_DESCONTO,                            CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					                                   " & Codigo_Usuario & " , 'DVF',      CD_LANCAMENTO, CD_ITEM, CD_ITEM_AGRUPAMENTO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR_INDICADOR, CD_VENDEDOR_AGRUPADO, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL - (VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM), PR_COMISSAO_AGRUPADO, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES_COMISSOES_AGRUPADA WHERE " & Ds_SqlDevolucao)
            End If

            ' 'Forma de Pagamento' returns store PR_COMISSAO_FORMA_PAGAMENTO in both the note and
            ' the PDV return inserts.
            If cmb_Percentual.Text = "Forma de Pagamento" Then ' '** Produtos **'
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, PR_COMISSAO,          VL_DESCONTO,                            CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					                          " & Codigo_Usuario & " , 'DVO',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL,          PR_COMISSAO_FORMA_PAGAMENTO, VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES WHERE " & Ds_SqlDevolucao & "AND NR_DOCUMENTO IS NOT NULL")
                CnBanco.Execute("INSERT INTO DBO.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO,           X_DEVOLUCAO,    CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO,  CD_CME,  CD_CLIENTE, CD_VENDEDOR,    DS_MATERIAL, DS_UNIDADE,   DT_EMISSAO,  NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE,   VL_UNITARIO, VL_TOTAL_PRODUTOS,  PR_COMISSAO,                    VL_FRETE_FOB,   VL_DESCONTO,          DS_ORIGEM)  SELECT 				                " & Codigo_Usuario & ",   1,              CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO,  CD_CME,  CD_CLIENTE, CD_VENDEDOR,    DS_MATERIAL, DS_UNIDADE,   DT_EMISSAO,  NR_DOCUMENTO, NR_DOCUMENTO,    NR_QUANTIDADE,   VL_UNITARIO, VL_TOTAL_PRODUTOS,  PR_COMISSAO_FORMA_PAGAMENTO,    VL_FRETE_FOB,   VL_DESCONTO_RATEADO, 'DVO'  FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES_PDV  WHERE " & Ds_SqlDevolucao)
            End If

            ' 'Cadastro do Cliente' returns store PR_COMISSAO_CLIENTE in both inserts.
            If cmb_Percentual.Text = "Cadastro do Cliente" Then ' '** Produtos **'
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                Application.DoEvents()

                CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL, VL_TOTAL_PRODUTOS, PR_COMISSAO,          VL_DESCONTO,                            CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					                          " & Codigo_Usuario & " , 'DVO',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO,    VL_TOTAL,          PR_COMISSAO_CLIENTE,  VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM, CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES WHERE " & Ds_SqlDevolucao & "AND NR_DOCUMENTO IS NOT NULL")
                CnBanco.Execute("INSERT INTO DBO.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO,           X_DEVOLUCAO, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO,  CD_CME,  CD_CLIENTE, CD_VENDEDOR,    DS_MATERIAL, DS_UNIDADE,   DT_EMISSAO,  NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE,   VL_UNITARIO, VL_TOTAL_PRODUTOS,  PR_COMISSAO,            VL_FRETE_FOB,   VL_DESCONTO,          DS_ORIGEM)  SELECT 				                " & Codigo_Usuario & ",   1,           CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO,  CD_CME,  CD_CLIENTE, CD_VENDEDOR,    DS_MATERIAL, DS_UNIDADE,   DT_EMISSAO,  NR_DOCUMENTO, NR_DOCUMENTO,    NR_QUANTIDADE,   VL_UNITARIO, VL_TOTAL_PRODUTOS,  PR_COMISSAO_CLIENTE,    VL_FRETE_FOB,   VL_DESCONTO_RATEADO, 'DVO'  FROM DBO.SRE_REL_OUTRAS_NOTAS_DEVOLUCOES_PDV  WHERE " & Ds_SqlDevolucao)
            End If

            With Rst_Itens
                ' State 1 is adStateOpen. A freshly created recordset is closed, so this only
                ' takes effect if the block is reached with the recordset already open.
                If .State = 1 Then .Close()

                ' Selects entry note items with status 2 and an entry date in range that point to
                ' a billing note through CD_NOTA_FATURAMENTO_DEVOLUCAO. The aliases rename the
                ' entry columns to the names the loop reads: the billing note id becomes
                ' CD_LANCAMENTO, the entry id becomes CD_ENTRADA_DEVOLUCAO, and the entry date
                ' becomes DT_EMISSAO. ISNULL turns a missing document number into 0, so the
                ' concatenated INSERT gets a number there.
                Ds_SqlTemp = "SELECT CD_NOTA_FATURAMENTO_DEVOLUCAO AS CD_LANCAMENTO, CD_ENTRADA AS CD_ENTRADA_DEVOLUCAO, CD_ITEM_DEVOLUCAO, CD_MATERIAL, DT_ENTRADA AS DT_EMISSAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO AS VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, ISNULL(NR_DOCUMENTO, 0) NR_DOCUMENTO FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_STATUS = 2) AND (CD_NOTA_FATURAMENTO_DEVOLUCAO IS NOT NULL) AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                ' Abrir_RecordSet receives the method and form names alongside the recordset and
                ' the query. Ds_SqlTemp is cleared once the query has been handed over.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens, Ds_SqlTemp)
                Ds_SqlTemp = String.Empty

                ' The RecordCount guard skips the loop for an empty result, and the loop itself
                ' runs on EOF and MoveNext.
                If .RecordCount > 0 Then
                    While Not .EOF
                        ' For each returned item, the WHERE text is rebuilt from scratch to point
                        ' at the original sale line in SRE_REL_FATURAMENTO by billing note id and
                        ' material. Field values are concatenated directly into the text, so they
                        ' have to be numeric for the statement to be valid SQL.
                        Ds_SqlDevolucao = "(CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value & ") AND (CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & ")"
                        ' CD_ITEM is added only when CD_ITEM_DEVOLUCAO is numeric. A null item
                        ' leaves the match at note and material, so every line of that material on
                        ' the note gets a copy of the returned values.
                        If IsNumeric(.Fields("CD_ITEM_DEVOLUCAO").Value) Then
                            Ds_SqlDevolucao &= " AND (CD_ITEM = " & .Fields("CD_ITEM_DEVOLUCAO").Value & ")"
                        End If

                        ' Only the empresa, filial, seller and group filters narrow the original
                        ' sale line in this loop.
                        If Trim(ed_Empresa.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_EMPRESA = " & Lista_Codigos(ed_Empresa.Text, "CD_EMPRESA") & ")"
                        End If

                        If Trim(ed_Filial.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_FILIAL = " & Lista_Codigos(ed_Filial.Text, "CD_FILIAL") & ")"
                        End If

                        If Trim(txt_Vendedor.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_VENDEDOR = " & Lista_Codigos(txt_Vendedor.Text, "CD_VENDEDOR") & ")"
                        End If

                        If Trim(txt_Grupo.Text) <> "" Then
                            Ds_SqlDevolucao = String.Format("{0} AND (CD_GRUPO = {1})", Ds_SqlDevolucao, Lista_Codigos(txt_Grupo.Text, "CD_GRUPO"))
                        End If

                        ' Only the seller, product and 'Nota Fiscal' modes insert anything in this
                        ' loop; in the other modes it iterates without writing.
                        If cmb_Percentual.Text = "Cadastro do Vendedor" Then ' '** Produtos **'
                            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                            Application.DoEvents()

                            ' Each matching sale line yields a 'DVC' row whose descriptive and
                            ' percentage columns come from the sale, while the value columns come
                            ' from the returned item. CD_LANCAMENTO is filled from
                            ' CD_ENTRADA_DEVOLUCAO instead of from the sale. Numbers go through
                            ' CDbl with commas swapped for periods, so under a comma-decimal
                            ' culture "1234,5" is written as 1234.5. VL_TOTAL 100 with discounts 5
                            ' and 2.5 writes 92.5 and 7.5. The entry date is written as a quoted
                            ' yyMMdd literal.
                            CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO,                                 CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE,      DT_EMISSAO,                                                     NR_DOCUMENTO,                          NR_CUPOM_FISCAL,                      VL_TOTAL_PRODUTOS,                                                                                                                               PR_COMISSAO,              VL_DESCONTO,                                                                                                 CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO,     NR_QUANTIDADE,                                                   VL_UNITARIO,                                               VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					                          " & Codigo_Usuario & " , 'DVC',      " & .Fields("CD_ENTRADA_DEVOLUCAO").Value & ", CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, '" & Format(CDate(.Fields("DT_EMISSAO").Value), "yyMMdd") & "', " & .Fields("NR_DOCUMENTO").Value & ", " & .Fields("NR_DOCUMENTO").Value & ", " & Replace(CDbl(.Fields("VL_TOTAL").Value) - (CDbl(.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(.Fields("VL_DESCONTO_ITEM").Value)), ",", ".") & ", PR_COMISSAO_VENDEDOR, " & Replace(CDbl(.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(.Fields("VL_DESCONTO_ITEM").Value), ",", ".") & ", CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_UNITARIO").Value), ",", ".") & ", VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO WHERE " & Ds_SqlDevolucao)
                        End If

                        If cmb_Percentual.Text = "Cadastro do Produto" Then ' '** Produtos **'
                            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                            Application.DoEvents()

                            ' The product mode keeps the sale line's own CD_LANCAMENTO and takes
                            ' PR_COMISSAO_MATERIAL from the sale, while the value columns come
                            ' from the returned item as above.
                            CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE,      DT_EMISSAO,                                                     NR_DOCUMENTO,                          NR_CUPOM_FISCAL,                      VL_TOTAL_PRODUTOS,                                                                                                                               PR_COMISSAO,              VL_DESCONTO,                                                                                                 CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO,     NR_QUANTIDADE,                                                   VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					                          " & Codigo_Usuario & " , 'DVC',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, '" & Format(CDate(.Fields("DT_EMISSAO").Value), "yyMMdd") & "', " & .Fields("NR_DOCUMENTO").Value & ", " & .Fields("NR_DOCUMENTO").Value & ", " & Replace(CDbl(.Fields("VL_TOTAL").Value) - (CDbl(.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(.Fields("VL_DESCONTO_ITEM").Value)), ",", ".") & ", PR_COMISSAO_MATERIAL, " & Replace(CDbl(.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(.Fields("VL_DESCONTO_ITEM").Value), ",", ".") & ", CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_UNITARIO").Value), ",", ".") & ", VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO WHERE " & Ds_SqlDevolucao)
                        End If

                        If cmb_Percentual.Text = "Nota Fiscal" Then ' '** Produtos **'
                            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Comissões NF."
                            Application.DoEvents()

                            ' 'Nota Fiscal' mode takes the sale line's PR_COMISSAO and otherwise
                            ' matches the product-mode insert.
                            CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE,      DT_EMISSAO,                                                     NR_DOCUMENTO,                          NR_CUPOM_FISCAL,                      VL_TOTAL_PRODUTOS,                                                                                                                               PR_COMISSAO,     VL_DESCONTO,                                                                                                 CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO,     NR_QUANTIDADE,                                                   VL_UNITARIO, VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR) SELECT					                          " & Codigo_Usuario & " , 'DVC',      CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_CIDADE, DS_CIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE, '" & Format(CDate(.Fields("DT_EMISSAO").Value), "yyMMdd") & "', " & .Fields("NR_DOCUMENTO").Value & ", " & .Fields("NR_DOCUMENTO").Value & ", " & Replace(CDbl(.Fields("VL_TOTAL").Value) - (CDbl(.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(.Fields("VL_DESCONTO_ITEM").Value)), ",", ".") & ", PR_COMISSAO, " & Replace(CDbl(.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(.Fields("VL_DESCONTO_ITEM").Value), ",", ".") & ", CD_VENDEDOR_SUPERVISOR, DS_VENDEDOR_SUPERVISOR, VL_CUSTO_MEDIO, " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_UNITARIO").Value), ",", ".") & ", VL_FRETE_FOB, PR_COMISSAO_SUPERVISOR FROM DBO.SRE_REL_FATURAMENTO WHERE " & Ds_SqlDevolucao)
                        End If

                        ' MoveNext sits outside the mode checks, so every row advances the cursor
                        ' whichever mode is selected. Moving it inside one branch would make the
                        ' loop endless in the other modes.
                        .MoveNext()
                    End While
                End If

                ' Closing and releasing the recordset before the next stage frees the client-side
                ' copy of its rows.
                .Close()
                Rst_Itens = Nothing
            End With

            Ds_Sql = String.Empty
            Ds_SqlDevolucao = String.Empty

            Ds_SqlDevolucao = "(DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            Select Case cmb_Relatorio.Text
                Case "Cupom Fiscal"
                    Ds_SqlDevolucao &= " AND (CD_TIPO_DEVOLUCAO = 7)" 'Cupom Fiscal
            End Select

            If Trim(ed_Empresa.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_VENDEDOR = " & Replace(txt_Vendedor.Text, ";", " OR CD_VENDEDOR = ") & ")"
            End If

            If Trim(txt_Marca.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_MARCA = " & Replace(txt_Marca.Text, ";", " OR CD_MARCA = ") & ")"
            End If

            If Trim(txt_Produto.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_MATERIAL = " & Replace(txt_Produto.Text, ";", " OR CD_MATERIAL = ") & ")"
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_SUBGRUPO = " & Replace(txt_SubGrupo.Text, ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_GRUPO = " & Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = ") & ")"
            End If

            If Trim(txt_Veiculo.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_VEICULO = " & Replace(txt_Veiculo.Text, ";", " OR CD_VEICULO = ") & ")"
            End If

            If Trim(txt_Tipo.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_TIPO = " & Replace(txt_Tipo.Text, ";", " OR CD_TIPO = ") & ")"
            End If

            If Trim(txt_Tipo_Embalagem.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_TIPO_EMBALAGEM = " & Replace(txt_Tipo_Embalagem.Text, ";", " OR CD_TIPO_EMBALAGEM = ") & ")"
            End If

            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                Ds_SqlDevolucao &= " AND (CD_GRUPO_ENTIDADE = " & Replace(txt_Grupo_Entidade.Text, ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                Ds_SqlDevolucao = String.Format("{0} AND (CD_GRUPO = {1})", Ds_SqlDevolucao, Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = "))
            End If

            ' The purchase returns stage below runs in every mode, because it is not inside any
            ' cmb_Percentual check.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Devoluções - Compras."
            Application.DoEvents()

            Dim Rst_DevolucoesCompras As New ADODB.Recordset
            Ds_SqlDevolucao = String.Empty

            ' Selects the emitted notes that entry items with status 2 and an entry date in range
            ' point to through CD_NOTA_EMITIDA_DEVOLUCAO. The subquery lets a single query fetch
            ' every item of those notes.
            Ds_SqlDevolucao = "CD_NOTA IN (SELECT CD_NOTA_EMITIDA_DEVOLUCAO FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_STATUS = 2) AND (CD_NOTA_EMITIDA_DEVOLUCAO IS NOT NULL) AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)))"

            With Rst_DevolucoesCompras
                .ActiveConnection = CnBanco
                ' A client-side cursor is used again, so the RecordCount guard below sees the true
                ' count.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' ISNULL maps missing item, note and seller codes to 0, so each one is a number
                ' when concatenated into the per-row statements. The aliases match the names those
                ' statements read.
                Ds_SqlTemp = "SELECT ISNULL(CD_ITEM, 0) AS CD_ITEM, ISNULL(CD_NOTA, 0) AS CD_LANCAMENTO, ISNULL(CD_VENDEDOR, 0) AS CD_VENDEDOR, VL_TOTAL, VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, PR_COMISSAO, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE_FOB FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE " & Ds_SqlDevolucao

                ' Opened through the same helper as the previous recordset, and Ds_SqlTemp is
                ' cleared again right after.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_DevolucoesCompras, Ds_SqlTemp)
                Ds_SqlTemp = String.Empty

                If .RecordCount > 0 Then
                    While Not .EOF
                        ' Each emitted item is matched back to its return rows in
                        ' SRE_REL_COMPRAS_DEVOLUCOES by note, item and entry date range, then
                        ' narrowed by the form filters. Here the seller filter compares
                        ' CD_VENDEDOR_FATURAMENTO rather than CD_VENDEDOR.
                        Ds_SqlDevolucao = "(CD_NOTA_EMITIDA_DEVOLUCAO = " & .Fields("CD_LANCAMENTO").Value & ") AND (CD_ITEM_DEVOLUCAO = " & .Fields("CD_ITEM").Value & ") AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                        If Trim(ed_Empresa.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_EMPRESA = " & Lista_Codigos(ed_Empresa.Text, "CD_EMPRESA") & ")"
                        End If

                        If Trim(ed_Filial.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_FILIAL = " & Lista_Codigos(ed_Filial.Text, "CD_FILIAL") & ")"
                        End If

                        If Trim(txt_Entidade.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_CLIENTE = " & Lista_Codigos(txt_Entidade.Text, "CD_CLIENTE") & ")"
                        End If

                        If Trim(txt_Vendedor.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_VENDEDOR_FATURAMENTO = " & Lista_Codigos(txt_Vendedor.Text, "CD_VENDEDOR_FATURAMENTO") & ")"
                        End If

                        ' The brand, subgroup and packaging filters apply in this stage, although
                        ' none of the earlier return inserts use them.
                        If Trim(txt_Marca.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_MARCA = " & Lista_Codigos(txt_Marca.Text, "CD_MARCA") & ")"
                        End If

                        If Trim(txt_Produto.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_MATERIAL = " & Lista_Codigos(txt_Produto.Text, "CD_MATERIAL") & ")"
                        End If

                        If Trim(txt_SubGrupo.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_SUBGRUPO = " & Lista_Codigos(txt_SubGrupo.Text, "CD_SUBGRUPO") & ")"
                        End If

                        If Trim(txt_Grupo.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_GRUPO = " & Lista_Codigos(txt_Grupo.Text, "CD_GRUPO") & ")"
                        End If

                        If Trim(txt_Tipo_Embalagem.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_TIPO_EMBALAGEM = " & Lista_Codigos(txt_Tipo_Embalagem.Text, "CD_TIPO_EMBALAGEM") & ")"
                        End If

                        If Trim(txt_Grupo_Entidade.Text) <> "" Then
                            Ds_SqlDevolucao &= " AND (CD_GRUPO_ENTIDADE = " & Lista_Codigos(txt_Grupo_Entidade.Text, "CD_GRUPO_ENTIDADE") & ")"
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Devoluções - NF Compras."
                        Application.DoEvents()

                        ' Writes 'DON' rows in which CD_ID becomes CD_ITEM and the seller comes
                        ' from the emitted item rather than the view. The price table and
                        ' indicating seller are NULL, the city columns come from the entity, and
                        ' VL_CUSTO_MEDIO is 0. Net value, percentage, discount, quantity, unit
                        ' price and freight come from the emitted item with the same
                        ' comma-to-period conversion as above, and the supervisor columns are not
                        ' filled.
                        CnBanco.Execute("INSERT INTO dbo.TMP_FATURAMENTO_COMISSOES_DEVOLUCOES(CD_USUARIO,           DS_ORIGEM, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_TABELA_PRECO, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, CD_VENDEDOR,                          CD_VENDEDOR_INDICADOR, CD_CIDADE,          DS_CIDADE,          CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE,      DT_EMISSAO, NR_DOCUMENTO, NR_CUPOM_FISCAL,                      VL_TOTAL_PRODUTOS,                                                                                                                                     PR_COMISSAO,                                       VL_DESCONTO,                                                                                       VL_CUSTO_MEDIO,     NR_QUANTIDADE,                                                   VL_UNITARIO,                                               VL_FRETE_FOB) SELECT					                          " & Codigo_Usuario & " , 'DON',      CD_LANCAMENTO, CD_ID,   CD_EMPRESA,            NULL, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_CME, " & .Fields("CD_VENDEDOR").Value & ", NULL                 , CD_CIDADE_ENTIDADE, DS_CIDADE_ENTIDADE, CD_SUBGRUPO, DS_SUBGRUPO, DS_MATERIAL, DS_UNIDADE,      DT_EMISSAO, NR_DOCUMENTO, NR_DOCUMENTO, " & Replace(CDbl(.Fields("VL_TOTAL").Value) - (CDbl(.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(.Fields("VL_DESCONTO_ITEM").Value)), ",", ".") & ", " & Replace(CDbl(.Fields("PR_COMISSAO").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_DESCONTO_RATEADO").Value) + CDbl(.Fields("VL_DESCONTO_ITEM").Value), ",", ".") & ", 0             , " & Replace(CDbl(.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_UNITARIO").Value), ",", ".") & ", " & Replace(CDbl(.Fields("VL_FRETE_FOB").Value), ",", ".") & " FROM DBO.SRE_REL_COMPRAS_DEVOLUCOES WHERE " & Ds_SqlDevolucao)

                        ' MoveNext runs once per emitted item, however many return rows the INSERT
                        ' matched.
                        .MoveNext()
                    End While
                End If

                .Close()
                Rst_DevolucoesCompras = Nothing
            End With

            ' Ends the loading state started before the inserts. It runs before the row check, so
            ' an exit there leaves no loading state open.
            Loading_Fim(False)

            ' Relatorio is reached only when Busca_RecordCount returns True for the current user's
            ' rows in the sales table of the chosen mode. The returns tables are not checked, so a
            ' period with returns but no qualifying sales ends here without a report, and the
            ' status text keeps its last progress message.
            Select Case cmb_Percentual.Text
                Case "Agrupamento"
                    If Not Busca_RecordCount("TMP_FATURAMENTO_COMISSOES_AGRUPADA", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub
                Case Else
                    If Not Busca_RecordCount("TMP_FATURAMENTO_COMISSOES", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub
            End Select

            ' Relatorio is called only after all inserts have finished and Ds_Filtro_Relatorio has
            ' been built.
            Relatorio()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' An error from any step, including a failed SQL statement or an invalid filter code,
            ' ends the method here, with the message and the method name passed to Trata_Erros.
            ' Rows already inserted for the user stay in the temporary tables until the next run
            ' deletes them.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates a semicolon-separated list of numeric codes and joins it into the body of an OR
    ''' chain for Ds_Campo; the caller supplies the opening "(Campo = " and the closing parenthesis.
    ''' For example, " 1; 3" with CD_FILIAL returns "1 OR CD_FILIAL = 3". Any entry that does not
    ''' parse as a whole number throws ArgumentException naming the field and the bad entry,
    ''' including the empty entry from "1;" and a blank list.
    ''' </summary>
    Private Shared Function Lista_Codigos(ByVal Ds_Valores As String, ByVal Ds_Campo As String) As String
        Dim Ds_Codigos As New System.Collections.Generic.List(Of String)
        For Each Ds_Valor As String In Ds_Valores.Split(";"c)
            Dim Cd_Valor As Long
            ' Parsing uses InvariantCulture with NumberStyles.Integer, which allows surrounding
            ' whitespace and a leading sign but no decimal or group separators, so "1.5" and
            ' "1,000" are both rejected.
            If Not Long.TryParse(Ds_Valor.Trim, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, Cd_Valor) Then
                Throw New ArgumentException("Código inválido no filtro " & Ds_Campo & ": " & Ds_Valor)
            End If
            ' The parsed value is written back out in invariant form, so "007" becomes "7" and
            ' "+5" becomes "5". Only digits and an optional minus sign reach the SQL text.
            Ds_Codigos.Add(Cd_Valor.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        ' String.Join puts the separator only between entries, so a single code comes back as that
        ' code alone with no OR.
        Return String.Join(" OR " & Ds_Campo & " = ", Ds_Codigos)
    End Function

    ''' <summary>
    ''' Builds the same OR chain body for text values, wrapping each entry in apostrophes and
    ''' doubling any apostrophe inside it. Entries are neither trimmed nor validated. With
    ''' CD_VENDEDOR_INDICADOR, "A; B" yields "'A' OR CD_VENDEDOR_INDICADOR = ' B'" with the space
    ''' kept, and an empty entry becomes ''.
    ''' </summary>
    Private Shared Function Lista_Textos(ByVal Ds_Valores As String, ByVal Ds_Campo As String) As String
        Dim Ds_Textos As New System.Collections.Generic.List(Of String)
        For Each Ds_Valor As String In Ds_Valores.Split(";"c)
            Ds_Textos.Add("'" & Ds_Valor.Replace("'", "''") & "'")
        Next
        Return String.Join(" OR " & Ds_Campo & " = ", Ds_Textos)
    End Function
End Class
