' Builds the WHERE filters for a quotation billing report from the form's fields, fills
' TMP_ORCAMENTOS with the current user's rows, and then calls Relatorio. Orcamentos first checks
' the date range and stops if the ErrorProvider holds any error. It then grows two filter strings
' side by side: WsFiltro for the products view SRE_REL_ORCAMENTOS and WsFiltroSqlServicos for the
' services view SRE_REL_ORCAMENTOS_SERVICOS. Each numeric field passes through Filtro_Numerico,
' whose semicolon-separated result becomes an OR list. Rows for Codigo_Usuario are deleted before
' the inserts, and Relatorio runs only when Busca_RecordCount reports rows for that user.
Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub Orcamentos()
        Try

            ' Sets the status bar text and pumps the message queue, so the text is painted before
            ' the checks and the long database calls that follow.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' Each failed check puts an error on frm_Principal.ErrorProvider instead of returning
            ' at once, so the user sees every problem in one pass.
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ' The order check runs only when both texts are dates, because CDate would throw on an
            ' invalid entry.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                ' A final date earlier than the initial date is flagged on the initial-date box,
                ' not the final one.
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            'INÍCIO - VERIFICA EXISTE ERROS NO ERRORPROVIDER
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' The warning is shown only when Verifica_ErrorProvider finds errors; the sub then
                ' returns before any SQL is built or run.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If 'FIM - VERIFICA EXISTE ERROS NO ERRORPROVIDER

            'INÍCIO - INICIALIZA PROGRESSBAR
            Loading_Inicia(False)
            'FIM - INICIALIZA PROGRESSBAR

            Dim WsFiltro As String = "", WsFiltroSqlServicos As String = ""
            ' Both filters start with a condition of their own, so every later clause can be
            ' appended with a leading " AND" whichever fields are filled.
            WsFiltro = "(CD_ORCAMENTO > 0)"
            WsFiltroSqlServicos = "(CD_ORCAMENTO > 0)"

            ' Both dates are written as yyyy-MM-dd inside CONVERT style 102, so the SQL text does
            ' not depend on the machine's date format; BETWEEN keeps both ends of the range.
            WsFiltro = WsFiltro & _
            " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            WsFiltroSqlServicos = WsFiltroSqlServicos & _
            " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            'INÍCIO - EMPRESA
            If Trim(ed_Empresa.Text) <> "" Then
                ' Example: ed_Empresa "1;2" becomes " AND (CD_EMPRESA = 1 OR CD_EMPRESA = 2)". The
                ' outer parentheses keep the OR list from escaping the AND chain, and every filter
                ' below follows the same pattern.
                WsFiltro = WsFiltro & _
                " AND (CD_EMPRESA = " & Replace(Filtro_Numerico(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_EMPRESA = " & Replace(Filtro_Numerico(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If
            'FIM - EMPRESA

            'INÍCIO - FILIAL
            If Trim(ed_Filial.Text) <> "" Then
                WsFiltro = WsFiltro & _
                " AND (CD_FILIAL = " & Replace(Filtro_Numerico(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_FILIAL = " & Replace(Filtro_Numerico(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If
            'FIM - FILIAL

            'INÍCIO - ENTIDADE
            If Trim(txt_Entidade.Text) <> "" Then
                WsFiltro = WsFiltro & _
                " AND (CD_ENTIDADE = " & Replace(Filtro_Numerico(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_ENTIDADE = " & Replace(Filtro_Numerico(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
            End If
            'FIM - Entidade

            'INÍCIO - VENDEDOR
            If Trim(txt_Vendedor.Text) <> "" Then
                WsFiltro = WsFiltro & _
                " AND (CD_VENDEDOR = " & Replace(Filtro_Numerico(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_VENDEDOR = " & Replace(Filtro_Numerico(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") & ")"
            End If
            'FIM - VENDEDOR

            'INÍCIO - GRUPO_ENTIDADE
            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                WsFiltro = WsFiltro & _
                " AND (CD_GRUPO_ENTIDADE = " & Replace(Filtro_Numerico(txt_Grupo_Entidade.Text), ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_GRUPO_ENTIDADE = " & Replace(Filtro_Numerico(txt_Grupo_Entidade.Text), ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
            End If
            'FIM - GRUPO_ENTIDADE

            'INÍCIO - PRODUTO
            If Trim(txt_Produto.Text) <> "" Then
                WsFiltro = WsFiltro & _
                " AND (CD_MATERIAL = " & Replace(Filtro_Numerico(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_MATERIAL = " & Replace(Filtro_Numerico(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If
            'FIM - PRODUTO

            'INÍCIO - SERVICOS
            If Trim(txt_Servico.Text) <> "" Then
                ' String.Format produces the same text as the concatenation used for the services
                ' filter on the next statement.
                WsFiltro = WsFiltro & _
                String.Format(" AND (CD_SERVICO = {0})", Replace(Filtro_Numerico(txt_Servico.Text), ";", " OR CD_SERVICO = "))
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_SERVICO = " & Replace(Filtro_Numerico(txt_Servico.Text), ";", " OR CD_SERVICO = ") & ")"
            End If
            'FIM - SERVICOS

            'INÍCIO - STATUS
            If Trim(txt_Status.Text) <> "" Then
                WsFiltro = WsFiltro & _
                " AND (CD_STATUS = " & Replace(Filtro_Numerico(txt_Status.Text), ";", " OR CD_STATUS = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_STATUS = " & Replace(Filtro_Numerico(txt_Status.Text), ";", " OR CD_STATUS = ") & ")"
            End If
            'FIM - STATUS

            'INÍCIO - VEICULO
            If Trim(txt_Veiculo.Text) <> "" Then
                WsFiltro = WsFiltro & _
                " AND (CD_VEICULO = " & Replace(Filtro_Numerico(txt_Veiculo.Text), ";", " OR CD_VEICULO = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_VEICULO = " & Replace(Filtro_Numerico(txt_Veiculo.Text), ";", " OR CD_VEICULO = ") & ")"
            End If
            'FIM - VEICULO

            'INÍCIO - MARCA
            If Trim(txt_Marca.Text) <> "" Then
                ' The brand filter is added to WsFiltro only, so it narrows the products query and
                ' leaves the services query untouched.
                WsFiltro = WsFiltro & _
                " AND (CD_MARCA = " & Replace(Filtro_Numerico(txt_Marca.Text), ";", " OR CD_MARCA = ") & ")"
            End If
            'FIM - MARCA

            'INÍCIO - CONTATO
            If Trim(txt_Contato.Text) <> "" Then
                WsFiltro = WsFiltro &
                    " AND (CD_CONTATO = " & Replace(Filtro_Numerico(txt_Contato.Text), ";", " OR CD_CONTATO = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos &
                    " AND (CD_CONTATO = " & Replace(Filtro_Numerico(txt_Contato.Text), ";", " OR CD_CONTATO = ") & ")"
            End If
            'FIM - CONTATO

            'INÍCIO - SUBGRUPO
            If Trim(txt_SubGrupo.Text) <> "" Then
                WsFiltro = WsFiltro & _
                " AND (CD_SUBGRUPO = " & Replace(Filtro_Numerico(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_SUBGRUPO = " & Replace(Filtro_Numerico(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"

                ' Besides filtering, the subgroup adds its code and label to Ds_Filtro_Relatorio;
                ' the quoted "' & Chr(13) & '" fragment is joined into that text as written.
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'SubGrupo: " & txt_SubGrupo.Text & " - " & lbl_SubGrupo.Text
            End If
            'FIM - SUBGRUPO

            'INÍCIO - GRUPO
            If Trim(txt_Grupo.Text) <> "" Then
                WsFiltro = WsFiltro & _
                " AND (CD_GRUPO = " & Replace(Filtro_Numerico(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_GRUPO = " & Replace(Filtro_Numerico(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If
            'FIM - GRUPO

            'INÍCIO - VENDEDOR INDICADOR DA VENDA
            If Trim(txt_Vendedor_Indicador_Venda.Text) <> "" Then
                ' This code is matched as text, so it does not go through Filtro_Numerico. Single
                ' quotes are doubled so they stay inside the literal, and each ";" closes one
                ' quoted value and opens the next. Example: "A;B" gives (CD_VENDEDOR_INDICADOR =
                ' 'A' OR CD_VENDEDOR_INDICADOR = 'B').
                WsFiltro = WsFiltro & _
                " AND (CD_VENDEDOR_INDICADOR = '" & Replace(Replace(txt_Vendedor_Indicador_Venda.Text, "'", "''"), ";", "' OR CD_VENDEDOR_INDICADOR = '") & "')"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_VENDEDOR_INDICADOR = '" & Replace(Replace(txt_Vendedor_Indicador_Venda.Text, "'", "''"), ";", "' OR CD_VENDEDOR_INDICADOR = '") & "')"
            End If
            'FIM - VENDEDOR INDICADOR DA VENDA

            'STATUS SITUACAO
            If Trim(txt_Status_Situacao.Text) <> "" Then
                WsFiltro = WsFiltro & _
                " AND (CD_STATUS_SITUACAO = " & Replace(Filtro_Numerico(txt_Status_Situacao.Text), ";", " OR CD_STATUS_SITUACAO = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_STATUS_SITUACAO = " & Replace(Filtro_Numerico(txt_Status_Situacao.Text), ";", " OR CD_STATUS_SITUACAO = ") & ")"
            End If

            'INÍCIO - OBRAS
            If Trim(txt_Obra.Text) <> "" Then
                ' Works uses IN lists, with ";" turned into ",". Example: "3;7" gives (CD_OBRA IN
                ' (3,7) OR CD_OBRAITEM IN (3,7)). The services filter matches CD_OBRASERVICO in
                ' place of CD_OBRAITEM.
                WsFiltro = WsFiltro & _
                " AND (CD_OBRA IN (" & Replace(Filtro_Numerico(txt_Obra.Text), ";", ",") & ") OR CD_OBRAITEM IN (" & Replace(Filtro_Numerico(txt_Obra.Text), ";", ",") & ") )"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_OBRA IN (" & Replace(Filtro_Numerico(txt_Obra.Text), ";", ",") & ") OR CD_OBRASERVICO IN (" & Replace(Filtro_Numerico(txt_Obra.Text), ";", ",") & ") )"
            End If
            'FIM - OBRAS

            'INÍCIO - CARTEIRA
            If Trim(txt_Carteira.Text) <> "" Then
                WsFiltro = WsFiltro & _
                " AND (CD_CARTEIRA = " & Replace(Filtro_Numerico(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_CARTEIRA = " & Replace(Filtro_Numerico(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
            End If
            'FIM - CARTEIRA

            'INÍCIO - FORMA_PAGTO
            If Trim(txt_FrPagto.Text) <> "" Then
                WsFiltro = WsFiltro & _
                " AND (CD_FORMA_PAGAMENTO = " & Replace(Filtro_Numerico(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos & _
                " AND (CD_FORMA_PAGAMENTO = " & Replace(Filtro_Numerico(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If
            'FIM - FORMA_PAGTO

            'INÍCIO - Estado
            If Trim(txt_Estado.Text) <> "" Then
                ' The state filter matches through a subquery on SEL_ENTIDADES, keeping entities
                ' whose CD_ESTADO is any of the listed codes.
                WsFiltro = WsFiltro &
                    " AND (CD_ENTIDADE IN (SELECT CD_ENTIDADE FROM SEL_ENTIDADES WHERE CD_ESTADO = " & Replace(Filtro_Numerico(txt_Estado.Text), ";", " OR CD_ESTADO = ") & "))"
                WsFiltroSqlServicos = WsFiltroSqlServicos &
                    " AND (CD_ENTIDADE IN (SELECT CD_ENTIDADE FROM SEL_ENTIDADES WHERE CD_ESTADO = " & Replace(Filtro_Numerico(txt_Estado.Text), ";", " OR CD_ESTADO = ") & "))"
            End If
            'FIM - Estado

            'INÍCIO - Cidade
            If Trim(txt_Cidade.Text) <> "" Then
                ' The city column is qualified with each query's own view name, so each filter
                ' names the view its query reads from.
                WsFiltro = WsFiltro &
                    " AND (SRE_REL_ORCAMENTOS.CD_CIDADE = " & Replace(Filtro_Numerico(txt_Cidade.Text), ";", " OR SRE_REL_ORCAMENTOS.CD_CIDADE = ") & ")"
                WsFiltroSqlServicos = WsFiltroSqlServicos &
                    " AND (SRE_REL_ORCAMENTOS_SERVICOS.CD_CIDADE = " & Replace(Filtro_Numerico(txt_Cidade.Text), ";", " OR SRE_REL_ORCAMENTOS_SERVICOS.CD_CIDADE = ") & ")"
            End If
            'FIM - Cidade

            Select Case cmb_Layout.Text
                ' Only the "Descontos Autorizados" layout adds conditions: an authorizing user
                ' must be present and at least one of the three discount values must be positive.
                Case "Descontos Autorizados" : WsFiltro = WsFiltro & " AND (CD_USUARIO_AUTORIZOU IS NOT NULL) AND (VL_DESCONTO > 0 OR VL_DESCONTO_ITEM > 0 OR VL_DESCONTO_RATEADO > 0)"
                    WsFiltroSqlServicos = WsFiltroSqlServicos & " AND (CD_USUARIO_AUTORIZOU IS NOT NULL) AND (VL_DESCONTO > 0 OR VL_DESCONTO_ITEM > 0 OR VL_DESCONTO_RATEADO > 0)"
            End Select

            'INÍCIO - LIMPA TABELA AUXILIAR
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Clears only this user's earlier rows from the shared temporary table before the
            ' inserts, so a new run does not mix with the previous one.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_ORCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            'FIM - LIMPA TABELA AUXILIAR

            'INÍCIO - PRODUTOS
            If Trim(txt_Servico.Text) = "" Or Trim(txt_Produto.Text) <> "" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Produtos."
                Application.DoEvents()

                ' The INSERT header, the SELECT with Codigo_Usuario placed as the first column,
                ' the view name, TBL_ORCAMENTOS_FORMAS_PAGAMENTO and the key CD_ORCAMENTO are
                ' passed with the layout to Procedures, and the SQL text it returns is executed.
                ConexaoBd.CnBanco.Execute(Procedures.RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text,
                "INSERT INTO dbo.TMP_ORCAMENTOS(CD_USUARIO,          CD_USUARIO_AUTORIZOU, DT_AUTORIZACAO, CD_ORCAMENTO, CD_STATUS, DS_STATUS, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_OBS, DS_CABECALHO, DS_OBS_ITEM, CD_ORDEM_SERVICO, DT_EMISSAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_FRETE, VL_DESCONTO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, PR_LUCRO_CALCULADO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, X_CANCELADO) ",
                String.Format("SELECT {0}, CD_USUARIO_AUTORIZOU, DT_AUTORIZACAO, CD_ORCAMENTO, CD_STATUS, DS_STATUS, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_OBS, DS_CABECALHO, DS_OBS_ITEM, CD_ORDEM_SERVICO, DT_EMISSAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_FRETE, VL_DESCONTO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, PR_LUCRO_CALCULADO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, X_CANCELADO FROM DBO.SRE_REL_ORCAMENTOS WHERE ({1})", Codigo_Usuario, WsFiltro),
                "SRE_REL_ORCAMENTOS", "TBL_ORCAMENTOS_FORMAS_PAGAMENTO", "CD_ORCAMENTO"))
            End If
            'FIM - PRODUTOS

            'INÍCIO - SERVIÇOS
            If Trim(txt_Servico.Text) <> "" Or Trim(txt_Produto.Text) = "" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Serviços."
                Application.DoEvents()

                ' Service rows go into the same columns as products: CD_SERVICO fills CD_MATERIAL
                ' and DS_SERVICO fills DS_MATERIAL. The profit and margin columns are left out of
                ' this insert.
                ConexaoBd.CnBanco.Execute(Procedures.RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text,
                "INSERT INTO dbo.TMP_ORCAMENTOS(CD_USUARIO,          CD_USUARIO_AUTORIZOU, DT_AUTORIZACAO, CD_ORCAMENTO, CD_STATUS, DS_STATUS, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_OBS, DS_CABECALHO, DS_OBS_ITEM, CD_ORDEM_SERVICO, DT_EMISSAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_FRETE, VL_DESCONTO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, X_CANCELADO) ",
                String.Format("SELECT {0}, CD_USUARIO_AUTORIZOU, DT_AUTORIZACAO, CD_ORCAMENTO, CD_STATUS, DS_STATUS, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_SERVICO,  CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_SERVICO,  DS_UNIDADE, DS_OBS, DS_CABECALHO, DS_OBS_ITEM, CD_ORDEM_SERVICO, DT_EMISSAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_FRETE, VL_DESCONTO, VL_TOTAL_ITEM, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, X_CANCELADO FROM DBO.SRE_REL_ORCAMENTOS_SERVICOS WHERE ({1})", Codigo_Usuario, WsFiltroSqlServicos),
                "SRE_REL_ORCAMENTOS_SERVICOS", "TBL_ORCAMENTOS_FORMAS_PAGAMENTO", "CD_ORCAMENTO"))
            End If
            'FIM - SERVIÇOS

            WsFiltro = String.Empty

            'INÍCIO - FINALIZA PROGRESSBAR
            Loading_Fim(False)
            'FIM - FINALIZA PROGRESSBAR

            If Not Busca_RecordCount("TMP_ORCAMENTOS", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub
            Call Relatorio()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any exception, including a FormatException from Filtro_Numerico, is handed to
            ' Trata_Erros with the current method's name added to the message.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks each ";"-separated code and rewrites it in invariant form, so the result can be
    ''' joined straight into the numeric OR and IN lists above.
    ''' </summary>
    Private Function Filtro_Numerico(ByVal Texto As String) As String
        Dim Itens() As String = Texto.Split(";"c)
        For i As Integer = 0 To Itens.Length - 1
            Dim Valor As Decimal
            ' Each piece is trimmed first, and then only a leading sign and a "." decimal point
            ' are accepted. Example: "05; -3" gives "5;-3", while "1,5" or the empty middle piece
            ' of "1;;2" fails.
            If Not Decimal.TryParse(Trim(Itens(i)), System.Globalization.NumberStyles.AllowLeadingSign Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.InvariantCulture, Valor) Then
                ' One bad piece aborts the whole filter build; Orcamentos catches the exception in
                ' its Catch block.
                Throw New FormatException("Código inválido no filtro: " & Itens(i))
            End If
            ' Decimal keeps its scale, so "1.50" stays "1.50" and is always written with a "."
            ' point, whatever the current culture.
            Itens(i) = Valor.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Next
        Return String.Join(";", Itens)
    End Function
End Class
