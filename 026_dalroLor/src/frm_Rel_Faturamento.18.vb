' Validates a date range, turns the form's filter boxes into SQL WHERE clauses, and rebuilds the
' current user's rows in DBO.TMP_FATURAMENTO from four source views before calling Relatorio.
' Confirmacao_Impressao_Entrega does all of it in one pass. Validation errors are gathered on
' frm_Principal.ErrorProvider and checked once before any database work. As filters are chosen,
' their text descriptions are appended to the shared Variaveis.Ds_Filtro_Relatorio. The order is
' fixed: validate, build the clauses, delete the user's temporary rows, run the four inserts, then
' report, with status text on frm_Principal updated before each step.
Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On success it leaves the user's temporary rows refilled and calls Relatorio. On a validation
    ''' failure it returns early, and on any exception it hands the message to Trata_Erros.
    ''' </summary>
    Private Sub Confirmacao_Impressao_Entrega()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status bar repaint before the blocking steps that follow hold the
            ' UI thread. It also processes any other pending window messages at that moment.
            Application.DoEvents()

            ' Both date boxes are checked on their own, so an empty initial date and an empty
            ' final date are flagged in the same pass rather than one at a time.
            If Not IsDate(txt_DtInicial.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The order check runs only when both texts parse, because CDate on a non-date would
            ' throw. An initial date later than the final date puts the error on txt_DtInicial,
            ' not on the final box.
            If (IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text)) Then
                If (CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text)) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The checks above only record errors on the provider. When Verifica_ErrorProvider
            ' returns True, the user is warned and Seta_Foco_Erro is called. The method then exits
            ' before any filter is built or any SQL is executed.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' NFV feeds the 'NFV' insert and NFS feeds the 'NFS' insert. OuE is shared by both the
            ' 'OUE' and 'OUS' inserts, so a condition added to it narrows both.
            Dim Ds_Filtro_NFV As String = ""
            Dim Ds_Filtro_OuE As String = ""
            Dim Ds_Filtro_NFS As String = ""

            ' Each clause starts from a CD_LANCAMENTO condition so every optional filter can be
            ' appended with a leading AND. With only an emission range chosen, NFV becomes
            ' (CD_LANCAMENTO > 0) AND (DT_EMISSAO BETWEEN ...).
            Ds_Filtro_NFV = "(CD_LANCAMENTO > 0)"
            Ds_Filtro_OuE = "(CD_LANCAMENTO > 0)"
            Ds_Filtro_NFS = "(CD_LANCAMENTO > 0)"

            ' The combo index picks the date column: 0 is DT_EMISSAO, 1 is DT_SAIDA, 2 is
            ' DT_CONFIRMOU_ENTREGA and 3 is DT_CONFIRMOU_IMPRESSAO. Any other index, such as -1
            ' with nothing selected, adds no date condition, so the range is validated but not
            ' applied.
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0
                    ' CDate reads the box text in the current culture, and Format writes it back
                    ' as yyyy-MM-dd for CONVERT with style 102, so the SQL text always has one
                    ' layout. Neither bound carries a time, so if the column holds a time of day,
                    ' rows later than midnight on the final date fall outside BETWEEN.
                    Ds_Filtro_NFV = Ds_Filtro_NFV & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    Ds_Filtro_OuE = Ds_Filtro_OuE & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    Ds_Filtro_NFS = Ds_Filtro_NFS & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                Case 1
                    Ds_Filtro_NFV = Ds_Filtro_NFV & " AND (DT_SAIDA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    Ds_Filtro_OuE = Ds_Filtro_OuE & " AND (DT_SAIDA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    Ds_Filtro_NFS = Ds_Filtro_NFS & " AND (DT_SAIDA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                Case 2
                    Ds_Filtro_NFV = Ds_Filtro_NFV & " AND (DT_CONFIRMOU_ENTREGA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    Ds_Filtro_OuE = Ds_Filtro_OuE & " AND (DT_CONFIRMOU_ENTREGA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    Ds_Filtro_NFS = Ds_Filtro_NFS & " AND (DT_CONFIRMOU_ENTREGA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                Case 3
                    Ds_Filtro_NFV = Ds_Filtro_NFV & " AND (DT_CONFIRMOU_IMPRESSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    Ds_Filtro_OuE = Ds_Filtro_OuE & " AND (DT_CONFIRMOU_IMPRESSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    Ds_Filtro_NFS = Ds_Filtro_NFS & " AND (DT_CONFIRMOU_IMPRESSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            End Select

            ' The filter blocks below share one pattern. A blank or spaces-only box adds nothing.
            ' Otherwise a description is appended to Variaveis.Ds_Filtro_Relatorio, and the result
            ' of Filtro_Codigos for the column and the raw box text is joined with AND to each
            ' clause the block touches.
            If Trim(ed_Empresa.Text) <> "" Then
                ' Each description piece has the shape ' & Chr(13) & 'Label: code - name. It
                ' closes a single-quoted literal, adds a carriage return and reopens a literal, so
                ' the pieces read correctly only inside a quoted string expression. This method
                ' only appends to the variable and never clears it.
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Empresa: " & ed_Empresa.Text & " - " & lbl_Empresa.Text
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
                Ds_Filtro_OuE = Ds_Filtro_OuE & " AND " & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
                Ds_Filtro_NFS = Ds_Filtro_NFS & " AND " & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
            End If

            If Trim(ed_Filial.Text) <> "" Then
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Filial: " & ed_Filial.Text & " - " & lbl_Filial.Text
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
                Ds_Filtro_OuE = Ds_Filtro_OuE & " AND " & Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
                Ds_Filtro_NFS = Ds_Filtro_NFS & " AND " & Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                ' The entity name has its quotes doubled before being added, so a name containing
                ' an apostrophe does not end the quoted literal early. NFV and NFS filter on
                ' CD_CLIENTE while OuE filters on CD_ENTIDADE, which matches the other-notes
                ' selects that copy CD_ENTIDADE into CD_CLIENTE.
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Entidade: " & txt_Entidade.Text & " - " & Replace(lbl_Entidade.Text, "'", "''")
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("CD_CLIENTE", txt_Entidade.Text)
                Ds_Filtro_OuE = Ds_Filtro_OuE & " AND " & Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text)
                Ds_Filtro_NFS = Ds_Filtro_NFS & " AND " & Filtro_Codigos("CD_CLIENTE", txt_Entidade.Text)
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Vendedor: " & txt_Vendedor.Text & " - " & lbl_Vendedor.Text
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("CD_VENDEDOR", txt_Vendedor.Text)
                Ds_Filtro_OuE = Ds_Filtro_OuE & " AND " & Filtro_Codigos("CD_VENDEDOR", txt_Vendedor.Text)
                Ds_Filtro_NFS = Ds_Filtro_NFS & " AND " & Filtro_Codigos("CD_VENDEDOR", txt_Vendedor.Text)
            End If

            If Trim(txt_Cidade.Text) <> "" Then
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Cidade: " & txt_Cidade.Text & " - " & lbl_Cidade.Text
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("CD_CIDADE", txt_Cidade.Text)
                Ds_Filtro_OuE = Ds_Filtro_OuE & " AND " & Filtro_Codigos("CD_CIDADE", txt_Cidade.Text)
                Ds_Filtro_NFS = Ds_Filtro_NFS & " AND " & Filtro_Codigos("CD_CIDADE", txt_Cidade.Text)
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Carteira: " & txt_Carteira.Text & " - " & lbl_Carteira.Text
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("CD_CARTEIRA", txt_Carteira.Text)
                Ds_Filtro_OuE = Ds_Filtro_OuE & " AND " & Filtro_Codigos("CD_CARTEIRA", txt_Carteira.Text)
                Ds_Filtro_NFS = Ds_Filtro_NFS & " AND " & Filtro_Codigos("CD_CARTEIRA", txt_Carteira.Text)
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Forma de Pagamento: " & txt_FrPagto.Text & " - " & lbl_FrPagto.Text
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)
                Ds_Filtro_OuE = Ds_Filtro_OuE & " AND " & Filtro_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)
                Ds_Filtro_NFS = Ds_Filtro_NFS & " AND " & Filtro_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)
            End If

            ' The freight filter is added to NFV and NFS only, so rows from other entries and
            ' other exits are not narrowed by CD_FRETE.
            If Trim(txt_Frete.Text) <> "" Then
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Frete: " & txt_Frete.Text & " - " & lbl_Frete.Text
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("CD_FRETE", txt_Frete.Text)
                Ds_Filtro_NFS = Ds_Filtro_NFS & " AND " & Filtro_Codigos("CD_FRETE", txt_Frete.Text)
            End If

            If Trim(txt_Transportador.Text) <> "" Then
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Transportador: " & txt_Transportador.Text & " - " & lbl_Transportador.Text
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("CD_TRANSPORTADOR", txt_Transportador.Text)
                Ds_Filtro_OuE = Ds_Filtro_OuE & " AND " & Filtro_Codigos("CD_TRANSPORTADOR", txt_Transportador.Text)
                Ds_Filtro_NFS = Ds_Filtro_NFS & " AND " & Filtro_Codigos("CD_TRANSPORTADOR", txt_Transportador.Text)
            End If

            If Trim(txt_Regiao.Text) <> "" Then
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Região: " & txt_Regiao.Text & " - " & lbl_Regiao.Text
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("CD_REGIAO", txt_Regiao.Text)
                Ds_Filtro_OuE = Ds_Filtro_OuE & " AND " & Filtro_Codigos("CD_REGIAO", txt_Regiao.Text)
                Ds_Filtro_NFS = Ds_Filtro_NFS & " AND " & Filtro_Codigos("CD_REGIAO", txt_Regiao.Text)
            End If

            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Grupo Entidade: " & txt_Grupo_Entidade.Text & " - " & lbl_Grupo_Entidade.Text
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text)
                Ds_Filtro_OuE = Ds_Filtro_OuE & " AND " & Filtro_Codigos("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text)
                Ds_Filtro_NFS = Ds_Filtro_NFS & " AND " & Filtro_Codigos("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text)
            End If

            ' The vehicle filter reaches NFV and OuE but not NFS, so service rows are kept
            ' regardless of CD_VEICULO.
            If Trim(txt_Veiculo.Text) <> "" Then
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Veículo: " & txt_Veiculo.Text & " - " & lbl_Veiculo.Text
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("CD_VEICULO", txt_Veiculo.Text)
                Ds_Filtro_OuE = Ds_Filtro_OuE & " AND " & Filtro_Codigos("CD_VEICULO", txt_Veiculo.Text)
            End If

            If Trim(txt_UF.Text) <> "" Then
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'UF Entidade: " & txt_UF.Text & " - " & lbl_UF.Text
                ' Quotes are doubled so the text stays inside one SQL string literal. Each ";"
                ' then closes that literal and opens another OR comparison, so "SP;RJ" gives
                ' (CD_ESTADO_ENTIDADE = 'SP' OR CD_ESTADO_ENTIDADE = 'RJ'). Each part is
                ' trimmed of surrounding spaces.
                Dim Ds_Filtro_UF As String = " AND (CD_ESTADO_ENTIDADE = '" & String.Join("' OR CD_ESTADO_ENTIDADE = '", Array.ConvertAll(Replace(txt_UF.Text, "'", "''").Split(";"c), Function(Ds_Parte As String) Ds_Parte.Trim())) & "')"
                ' Unlike the other blocks, the UF fragment already begins with its own AND, so it
                ' is appended directly without Filtro_Codigos.
                Ds_Filtro_NFV = Ds_Filtro_NFV & Ds_Filtro_UF
                Ds_Filtro_OuE = Ds_Filtro_OuE & Ds_Filtro_UF
                Ds_Filtro_NFS = Ds_Filtro_NFS & Ds_Filtro_UF
            End If

            ' Only the typed number goes into the description, with no name after it.
            If Trim(txt_NrDocumento.Text) <> "" Then
                Variaveis.Ds_Filtro_Relatorio = Variaveis.Ds_Filtro_Relatorio & "' & Chr(13) & 'Número Documento: " & txt_NrDocumento.Text
                Ds_Filtro_NFV = Ds_Filtro_NFV & " AND " & Filtro_Codigos("NR_DOCUMENTO", txt_NrDocumento.Text)
                Ds_Filtro_OuE = Ds_Filtro_OuE & " AND " & Filtro_Codigos("NR_DOCUMENTO", txt_NrDocumento.Text)
                Ds_Filtro_NFS = Ds_Filtro_NFS & " AND " & Filtro_Codigos("NR_DOCUMENTO", txt_NrDocumento.Text)
            End If

            ' Index 1 keeps rows confirmed at printing but not yet at delivery. Index 2 keeps rows
            ' confirmed at delivery whatever their printing state. Any other index, including 0,
            ' adds no condition. The tests use the user-code columns, so a row with a confirmation
            ' date but a null user code counts as unconfirmed.
            Select Case cmb_Somente_Conferidos.SelectedIndex

                Case 1 ' Somente Conferidos na Impressão.
                    Ds_Filtro_NFV = Ds_Filtro_NFV & " AND (CD_USUARIO_CONFIRMOU_IMPRESSAO IS NOT NULL) AND (CD_USUARIO_CONFIRMOU_ENTREGA IS NULL)"
                    Ds_Filtro_OuE = Ds_Filtro_OuE & " AND (CD_USUARIO_CONFIRMOU_IMPRESSAO IS NOT NULL) AND (CD_USUARIO_CONFIRMOU_ENTREGA IS NULL)"
                    Ds_Filtro_NFS = Ds_Filtro_NFS & " AND (CD_USUARIO_CONFIRMOU_IMPRESSAO IS NOT NULL) AND (CD_USUARIO_CONFIRMOU_ENTREGA IS NULL)"

                Case 2 ' Somente Conferidos na Entrega.
                    Ds_Filtro_NFV = Ds_Filtro_NFV & " AND (CD_USUARIO_CONFIRMOU_ENTREGA IS NOT NULL)"
                    Ds_Filtro_OuE = Ds_Filtro_OuE & " AND (CD_USUARIO_CONFIRMOU_ENTREGA IS NOT NULL)"
                    Ds_Filtro_NFS = Ds_Filtro_NFS & " AND (CD_USUARIO_CONFIRMOU_ENTREGA IS NOT NULL)"

                Case Else

            End Select

            ' Deleta Informações do Usuário nas Tabelas Temporárias antes da Importação.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' The current user's rows are removed from all three temporary tables before
            ' refilling, so rerunning the report does not add to earlier results. Rows with other
            ' CD_USUARIO values stay untouched. Only TMP_FATURAMENTO is refilled below.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO_DEVOLUCOES WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO_CARTEIRA_FORMA_PAGAMENTO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' Nota Fiscal de Venda (Produtos / Serviços)
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Notas de Faturamento."
            Application.DoEvents()
            ' The helper receives the layout text, the INSERT head, the filtered SELECT, the
            ' source view, TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO and CD_LANCAMENTO, and the SQL
            ' it returns is executed as is. The INSERT and SELECT lists pair by position, so a new
            ' column must be added at the same spot in both. Here DT_SAIDA fills both DT_ENTREGA
            ' and DT_SAIDA, and NR_DOCUMENTO also fills NR_CUPOM_FISCAL. NR_QUANTIDADE_PESO is
            ' NR_QUANTIDADE times NR_INDICE, so 10 units with an index of 2.5 give 25.
            ConexaoBd.CnBanco.Execute(Procedures.RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO DBO.TMP_FATURAMENTO(CD_USUARIO,       DS_ORIGEM, CD_ID_ITEM, CD_STATUS, DS_STATUS, DS_SITTRIBUTARIA, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_VEICULO, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_FORNECEDOR_MATERIAL, CD_CLIENTE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTREGA, DT_SAIDA, NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_CHAVE_NFE, NR_QUANTIDADE, NR_QUANTIDADE_PESO,        NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_ULTIMA_COMPRA, VL_CUSTO_MEDIO, VL_CUSTO_REPOSICAO, VL_COMISSAO, PR_COMISSAO, VL_BASE_ICMS, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS, AL_ICMS, AL_IPI, VL_IPI, NR_ORDEM_COMPRA, NR_ORDEM_CARREGAMENTO, DS_OBS, DS_MOTIVO_CANCELAMENTO, VL_DESCONTO,         VL_DESCONTO_ITEM, PR_DESCONTO_PEDIDO,  VL_FRETE_FOB, PR_LUCRO_CALCULADO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, PR_DESCONTO_FINANCEIRO, VL_DESCONTO_ITEM_PEDIDO, CD_USUARIO_CONFIRMOU_ENTREGA, DT_CONFIRMOU_ENTREGA, CD_USUARIO_CONFIRMOU_IMPRESSAO, DT_CONFIRMOU_IMPRESSAO, HR_CONFIRMOU_ENTREGA, HR_CONFIRMOU_IMPRESSAO, CD_ORCAMENTO, CD_ORDEM_SERVICO, VL_FCP_ST) ", _
                                                                                                   String.Format("SELECT {0}, 'NFV',      CD_ID,      CD_STATUS, DS_STATUS, DS_SITTRIBUTARIA, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_VEICULO, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_FORNECEDOR_MATERIAL, CD_CLIENTE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA, 	     DT_EMISSAO, DT_SAIDA,   DT_SAIDA, NR_DOCUMENTO, NR_DOCUMENTO,    NR_CHAVE_NFE, NR_QUANTIDADE, NR_QUANTIDADE * NR_INDICE, NR_PLACA, VL_UNITARIO, VL_TOTAL, 	        VL_ULTIMA_COMPRA, VL_CUSTO_MEDIO, VL_CUSTO_REPOSICAO, VL_COMISSAO, PR_COMISSAO, VL_BASE_ICMS, VL_ICMS, VL_ICMS_SUBST, 	     VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS, AL_ICMS, AL_IPI, VL_IPI, NR_ORDEM_COMPRA, NR_ORDEM_CARREGAMENTO, DS_OBS, DS_MOTIVO_CANCELAMENTO, VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, PR_DESCONTO_PEDIDO,  VL_FRETE_FOB, PR_LUCRO_CALCULADO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, PR_DESCONTO_FINANCEIRO, VL_DESCONTO_ITEM_PEDIDO, CD_USUARIO_CONFIRMOU_ENTREGA, DT_CONFIRMOU_ENTREGA, CD_USUARIO_CONFIRMOU_IMPRESSAO, DT_CONFIRMOU_IMPRESSAO, HR_CONFIRMOU_ENTREGA, HR_CONFIRMOU_IMPRESSAO, CD_ORCAMENTO, CD_ORDEM_SERVICO, VL_FCP_ST FROM DBO.SRE_REL_FATURAMENTO WHERE ({1})", Codigo_Usuario, Ds_Filtro_NFV), "SRE_REL_FATURAMENTO", "TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO", "CD_LANCAMENTO"))

            ' Nota Fiscal de Venda (Serviços)
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Notas de Serviços."
            Application.DoEvents()
            ' Service rows reuse the product columns: CD_SERVICO and DS_SERVICO go into
            ' CD_MATERIAL and DS_MATERIAL, and VL_CUSTO_OS goes into VL_CUSTO_MEDIO. Literal zeros
            ' fill VL_ULTIMA_COMPRA, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_FRETE, VL_SEGURO and
            ' VL_OUTRAS. This insert uses Ds_Filtro_NFS, the clause without the vehicle filter.
            ConexaoBd.CnBanco.Execute(Procedures.RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO DBO.TMP_FATURAMENTO(CD_USUARIO,           DS_ORIGEM, CD_ID_ITEM, CD_STATUS, DS_STATUS, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_VEICULO, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_CLIENTE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTREGA, DT_SAIDA, NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_CHAVE_NFE, NR_QUANTIDADE, NR_QUANTIDADE_PESO,        NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_ULTIMA_COMPRA, VL_CUSTO_MEDIO, VL_CUSTO_REPOSICAO, VL_COMISSAO, PR_COMISSAO, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, NR_ORDEM_CARREGAMENTO, DS_OBS, DS_MOTIVO_CANCELAMENTO, VL_FRETE_FOB, PR_DESCONTO_FINANCEIRO, AL_ISS, VL_BASE_ISS, VL_ISS, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RETENCOES, VL_DESCONTO,         VL_DESCONTO_ITEM, CD_USUARIO_CONFIRMOU_ENTREGA, DT_CONFIRMOU_ENTREGA, CD_USUARIO_CONFIRMOU_IMPRESSAO, DT_CONFIRMOU_IMPRESSAO, HR_CONFIRMOU_ENTREGA, HR_CONFIRMOU_IMPRESSAO, VL_FCP_ST) ", _
                                                                                                   String.Format("SELECT {0}, 'NFS',      CD_ID,      CD_STATUS, DS_STATUS, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_VEICULO, CD_SERVICO,  DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_CLIENTE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_SERVICO,  DS_UNIDADE, DS_CFOP, DS_NATUREZA, 	       DT_EMISSAO, DT_SAIDA,   DT_SAIDA, NR_DOCUMENTO, NR_DOCUMENTO,    NR_CHAVE_NFE, NR_QUANTIDADE, NR_QUANTIDADE * NR_INDICE, NR_PLACA, VL_UNITARIO, VL_TOTAL, 	      0,                VL_CUSTO_OS,    VL_CUSTO_REPOSICAO, VL_COMISSAO, PR_COMISSAO, 0,       0, 	                 VL_PIS, VL_COFINS, NR_ORDEM_CARREGAMENTO, DS_OBS, DS_MOTIVO_CANCELAMENTO, VL_FRETE_FOB, PR_DESCONTO_FINANCEIRO, AL_ISS, VL_BASE_ISS, VL_ISS, 0,        0,         0,         VL_DESCONTO_RETENCOES, VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, CD_USUARIO_CONFIRMOU_ENTREGA, DT_CONFIRMOU_ENTREGA, CD_USUARIO_CONFIRMOU_IMPRESSAO, DT_CONFIRMOU_IMPRESSAO, HR_CONFIRMOU_ENTREGA, HR_CONFIRMOU_IMPRESSAO, VL_FCP_ST FROM DBO.SRE_REL_FATURAMENTO_SERVICOS WHERE ({1})", Codigo_Usuario, Ds_Filtro_NFS), "SRE_REL_FATURAMENTO_SERVICOS", "TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO", "CD_LANCAMENTO"))

            ' Outras Entradas
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Outras Notas de Entradas."
            Application.DoEvents()
            ' Other entries copy CD_ENTIDADE into CD_CLIENTE, DT_SAIDA into DT_ENTREGA and a zero
            ' into NR_CUPOM_FISCAL. CD_VEICULO, DT_SAIDA, NR_QUANTIDADE_PESO and CD_ID_ITEM are
            ' not listed, so those columns are left to the table's default or NULL.
            ConexaoBd.CnBanco.Execute(Procedures.RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO DBO.TMP_FATURAMENTO(CD_USUARIO,           DS_ORIGEM, DS_OBS, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_CLIENTE,  CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTREGA, NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_CHAVE_NFE, NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_BASE_ICMS, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS,  VL_DESCONTO,         VL_DESCONTO_ITEM, AL_ICMS, VL_IPI, CD_USUARIO_CONFIRMOU_ENTREGA, DT_CONFIRMOU_ENTREGA, CD_USUARIO_CONFIRMOU_IMPRESSAO, DT_CONFIRMOU_IMPRESSAO, HR_CONFIRMOU_ENTREGA, HR_CONFIRMOU_IMPRESSAO, VL_FCP_ST) ", _
                                                                                                   String.Format("SELECT {0}, 'OUE',      DS_OBS, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA, 	      DT_EMISSAO, DT_SAIDA,   NR_DOCUMENTO, 0,               NR_CHAVE_NFE, NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_BASE_ICMS, VL_ICMS, VL_ICMS_SUBST, 	     VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS,  VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, AL_ICMS, VL_IPI, CD_USUARIO_CONFIRMOU_ENTREGA, DT_CONFIRMOU_ENTREGA, CD_USUARIO_CONFIRMOU_IMPRESSAO, DT_CONFIRMOU_IMPRESSAO, HR_CONFIRMOU_ENTREGA, HR_CONFIRMOU_IMPRESSAO, VL_FCP_ST FROM DBO.SRE_REL_OUTRAS_ENTRADAS WHERE ({1})", Codigo_Usuario, Ds_Filtro_OuE), "SRE_REL_OUTRAS_ENTRADAS", "TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO", "CD_LANCAMENTO"))

            ' Outras Saídas
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Outras Notas de Saídas."
            Application.DoEvents()
            ' Other exits use the same column pairing and the same Ds_Filtro_OuE clause as other
            ' entries. Only the origin tag 'OUS' and the source view SRE_REL_OUTRAS_SAIDAS differ.
            ConexaoBd.CnBanco.Execute(Procedures.RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO DBO.TMP_FATURAMENTO(CD_USUARIO,           DS_ORIGEM, DS_OBS, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_CLIENTE,  CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTREGA, NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_CHAVE_NFE, NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_BASE_ICMS, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO,         VL_DESCONTO_ITEM, AL_ICMS, VL_IPI, CD_USUARIO_CONFIRMOU_ENTREGA, DT_CONFIRMOU_ENTREGA, CD_USUARIO_CONFIRMOU_IMPRESSAO, DT_CONFIRMOU_IMPRESSAO, HR_CONFIRMOU_ENTREGA, HR_CONFIRMOU_IMPRESSAO, VL_FCP_ST) ", _
                                                                                                    String.Format("SELECT {0}, 'OUS',      DS_OBS, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA, 	      DT_EMISSAO, DT_SAIDA,   NR_DOCUMENTO, 0,               NR_CHAVE_NFE, NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_BASE_ICMS, VL_ICMS, VL_ICMS_SUBST, 	     VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, AL_ICMS, VL_IPI, CD_USUARIO_CONFIRMOU_ENTREGA, DT_CONFIRMOU_ENTREGA, CD_USUARIO_CONFIRMOU_IMPRESSAO, DT_CONFIRMOU_IMPRESSAO, HR_CONFIRMOU_ENTREGA, HR_CONFIRMOU_IMPRESSAO, VL_FCP_ST FROM DBO.SRE_REL_OUTRAS_SAIDAS WHERE ({1})", Codigo_Usuario, Ds_Filtro_OuE), "SRE_REL_OUTRAS_SAIDAS", "TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO", "CD_LANCAMENTO"))

            ' Relatorio is called only after all four inserts have run, so the user's rows in
            ' TMP_FATURAMENTO are complete by then.
            Relatorio()

            ' This is reached only when every step succeeded. On an exception the status bar keeps
            ' the last Aguarde text it was given.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure lands here, whether from CDate, a database statement or Relatorio.
            ' Trata_Erros receives the message, the current method's name read through reflection,
            ' and the form's Name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
