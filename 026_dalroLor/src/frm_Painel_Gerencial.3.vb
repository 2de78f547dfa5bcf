' Builds SQL WHERE clauses from the form's date range, company and branch fields, and loads
' per-user purchase and stock data into temporary tables for the management panel.
' Monta_Filtro_Financeiro fills the receivable, payable and purchase filter fields.
' Montar_Filtro_Compras overwrites the shared Filtro field. Inserir_Dados_Compras_Temporaria then
' reads Filtro, so the purchase filter must be built first and nothing may rebuild Filtro between
' the two calls. Codes typed by the user pass through Codigo_Numerico before they reach any SQL
' text.
Imports System.Globalization
Imports System.Linq

Partial Public Class frm_Painel_Gerencial
    Inherits System.Windows.Forms.Form

    Private Sub Monta_Filtro_Financeiro()
        Filtro = String.Empty
        FiltroEmAbertoNaoVencido = String.Empty
        FiltroEmAbertoVencidos = String.Empty
        FiltroReceber = String.Empty
        FiltroBaixados = String.Empty
        FiltroPagar = String.Empty
        FiltroPagarEmAbertoNaoVencidos = String.Empty
        FiltroPagarEmAbertoVencidos = String.Empty
        FiltroPagarAPagar = String.Empty
        FiltroCompras = String.Empty
        ' Every filter field is rebuilt from scratch on each call, so a filter never keeps
        ' conditions from an earlier run.
        Filtro = " (CD_LANCAMENTO > 0) AND (X_BOLETO_AGRUPADO = 0) "
        ' The end date gets 23:59:59.000 so that entries due on the whole final day fall inside
        ' BETWEEN.
        Filtro = Filtro & " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd 23:59:59.000") & "', 102)) "

        Filtro = Filtro & " AND (CD_EMPRESA = " & Codigo_Numerico(txt_Empresa.Text) & ") "
        ' Lista_Codigos turns "1;2" into "1 OR CD_FILIAL = 2", which gives (CD_FILIAL = 1 OR
        ' CD_FILIAL = 2).
        Filtro = Filtro & " AND (CD_FILIAL = " & Lista_Codigos(txt_Filial.Text, " OR CD_FILIAL = ") & ") "
        ' Open balances are split by NR_ATRASO: zero or less counts as not yet due, and above zero
        ' counts as overdue.
        FiltroEmAbertoNaoVencido = Filtro & " AND (VL_SALDO > 0 AND NR_ATRASO <= 0) "
        FiltroEmAbertoVencidos = Filtro & " AND (VL_SALDO > 0 AND NR_ATRASO > 0) "
        ' Replace swaps every DT_VENCIMENTO in the base filter for DT_EMISSAO, so this filter
        ' covers the same period by issue date.
        FiltroReceber = Replace(Filtro, "DT_VENCIMENTO", "DT_EMISSAO") & " AND (CD_ORIGEM_DADOS IN (14, 17))"

        'filtro de baixados. não considera buscas por vencimento
        FiltroBaixados = "(CD_LANCAMENTO > 0) "
        FiltroBaixados = FiltroBaixados & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd 23:59:59.000") & "', 102)) "
        FiltroBaixados = FiltroBaixados & " AND (CD_EMPRESA = " & Codigo_Numerico(txt_Empresa.Text) & ")"
        FiltroBaixados = FiltroBaixados & " AND (CD_FILIAL = " & Lista_Codigos(txt_Filial.Text, " OR CD_FILIAL = ") & ")"
        FiltroBaixados = FiltroBaixados & " AND (CD_STATUS = 2)"
        FiltroPagar = " (CD_LANCAMENTO > 0) "
        FiltroPagar = FiltroPagar & " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd 23:59:59.000") & "', 102)) "

        FiltroPagar = FiltroPagar & " AND (CD_EMPRESA = " & Codigo_Numerico(txt_Empresa.Text) & ") "
        FiltroPagar = FiltroPagar & " AND (CD_FILIAL = " & Lista_Codigos(txt_Filial.Text, " OR CD_FILIAL = ") & ") "
        FiltroPagarEmAbertoNaoVencidos = FiltroPagar & " AND (VL_SALDO > 0 AND NR_ATRASO <= 0) "
        FiltroPagarEmAbertoVencidos = FiltroPagar & " AND (VL_SALDO > 0 AND NR_ATRASO > 0) "
        ' Payables use the same issue-date swap as receivables, but keep only origin 16.
        FiltroPagarAPagar = Replace(FiltroPagar, "DT_VENCIMENTO", "DT_EMISSAO") & " AND (CD_ORIGEM_DADOS = 16)"

        'FILTROS COMPRAS
        FiltroCompras = "(CD_LANCAMENTO > 0)"
        FiltroCompras &= " AND (X_EXIBIR_REL_FATURAMENTO = 1)"
        FiltroCompras &= " AND (CD_STATUS = 2)"
        FiltroCompras &= " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd 23:59:59.000") & "', 102))"
        FiltroCompras &= " AND (CD_EMPRESA = " & Codigo_Numerico(txt_Empresa.Text) & ")"
        FiltroCompras &= " AND (CD_FILIAL = " & Lista_Codigos(txt_Filial.Text, " OR CD_FILIAL = ") & ")"

    End Sub

    Private Sub Carregar_Painel_Compras()
        ' The order matters because Inserir_Dados_Compras_Temporaria reads the Filtro built here.
        Call Montar_Filtro_Compras()
        Call Inserir_Dados_Compras_Temporaria()
        Call Criar_Groups_Box_Compras(tab_Principal.SelectedTab.Text)
    End Sub

    Private Sub Montar_Filtro_Compras()

        Filtro = String.Empty
        Filtro = " CD_ENTRADA > 0 "
        Filtro = Filtro & " AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd 23:59:59.000") & "', 102)) "
        Filtro = Filtro & " AND (CD_EMPRESA = " & Codigo_Numerico(txt_Empresa.Text) & ") "
        Filtro = Filtro & " AND (CD_FILIAL = " & Lista_Codigos(txt_Filial.Text, " OR CD_FILIAL = ") & ") "
        Filtro = Filtro & " AND (CD_STATUS = 2) "
        ' An empty item-type box adds no condition, since Codigo_Numerico would throw on an empty
        ' string.
        If txt_TipoItem.Text <> "" Then
            Filtro = Filtro & String.Format(" AND CD_TIPO_ITEM IN ({0}) ", Lista_Codigos(txt_TipoItem.Text, ","))
        End If

    End Sub

    Private Sub Inserir_Dados_Compras_Temporaria()
        Try
            Call Atualizar_Menu_Status("Aguarde... Carregando dados de compras.")
            ' This user's old rows are deleted first, so a reload does not add duplicates.
            Call ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_PAINEL_GERENCIAL_COMPRAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ' Each row is tagged with Codigo_Usuario so that users do not see each other's data,
            ' and a null total is stored as 0.
            Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_PAINEL_GERENCIAL_COMPRAS" &
                                              "(CD_USUARIO, " &
                                              "        CD_FORNECEDOR, CD_MATERIAL, VL_COMPRA, " &
                                              "          DT_COMPETENCIA) " &
                                              "SELECT " & vbTab & vbTab & vbTab & "                                      " & Codigo_Usuario & ", CD_ENTIDADE, " &
                                              "  CD_MATERIAL, ISNULL(VL_TOTAL, 0), " &
                                              "DT_ENTRADA " &
                                              "FROM DBO.SRE_REL_COMPRAS " &
                                              "WHERE (" & Filtro & ") ")
            Call Atualizar_Menu_Status("Dados compras carregados.")
        Catch ex As Exception
            ' On failure the error and the method name go to Trata_Erros, and the status text
            ' never reaches "carregados".
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carregar_Painel_Estoque()
        ' This clears only the current user's stock rows before they are generated again.
        Call ConexaoBd.CnBanco.Execute("DELETE FROM dbo.TMP_PAINEL_GERENCIAL_ESTOQUE WHERE CD_USUARIO = " & Codigo_Usuario)
        Call Gerar_Dados_Estoque()
        Call Criar_Groups_Box_Estoque(tab_Principal.SelectedTab.Text)
    End Sub

    Private Function Codigo_Numerico(ByVal Valor As String) As String
        ' Parsing as Long turns " 007" into "7". Empty, non-numeric or out-of-range text throws
        ' FormatException or OverflowException.
        Return Long.Parse(Valor, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    Private Function Lista_Codigos(ByVal Valor As String, ByVal Separador As String) As String
        ' The text is split on ";" and each part is converted, so "3; 5" with "," gives "3,5". One
        ' bad part makes the whole call throw.
        Return String.Join(Separador, Valor.Split(";"c).Select(Function(c) Codigo_Numerico(c)))
    End Function

End Class
