' Loads the billing form's invoice grid from a SQL filter built out of the on-screen fields.
' Carrega_Grid_Notas first checks the series field and normalises the value fields through
' Formata_Campos. It then builds a WHERE clause from the status checkboxes, date, value and number
' ranges and code lists, picking NF-e or NFS-e status columns by X_Serie_NFSE.
' Lista_Codigos_Filtro turns each semicolon-separated code list into OR conditions. The result
' fills Ds_Nota, is bound through Bs_Nota to dgv_Nota and nav_Bar, and is then filtered and
' painted in memory; each method's errors go to Trata_Erros with the method name.
Imports System.Data.SqlClient
Imports System.Globalization
Imports ADODB
Imports Mivorio.Empresarial.DBO.Empresarial
Imports Mivorio.Empresarial.BD.Empresarial
Imports Mivorio.Empresarial.Negocios.Empresarial
Imports Mivorio.Empresarial.Utilitarios.Empresarial
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.UI.Empresarial
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Entities.Empresarial

Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Grid_Notas(ByVal Filtro As String)
        Try
            ' An empty or non-numeric series field only flags the error here; Formata_Campos runs
            ' next, and the flagged error then stops the load in the check below.
            If Not IsNumeric(txt_SerieNF.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_SerieNF,
                              "Código da série é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()

            ' The load stops here before Loading_Inicia if any flagged field remains, so nothing
            ' is queried or rebound and the focus moves to the first error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                       MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly,
                       My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Loading_Inicia(False)

            ' Whatever filter the caller passed is discarded, so the query depends only on the
            ' form's fields.
            Filtro = ""

            Dim Fil_Contas_R_Ex = ""

            Vetor_Falha_NFe = New String(0) {}

            dgv_Nota.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = False

            ' Only rows with a positive launch code and a positive total are ever listed, whatever
            ' other filters are set.
            Filtro = "(CD_LANCAMENTO > 0) AND (VL_TOTAL > 0) "

            ' The checkboxes are tested in order and the first checked one wins. For example, with
            ' both Pendentes and Faturadas checked, only status 1 rows without a return status are
            ' kept; with none checked, status 1 or 2 is kept.
            If X_Serie_NFSE = False Then
                If X_Exibir_NF_Faturada_E_NaoTransmitida.Checked Then
                    Filtro = Filtro & " AND (CD_STATUS = 2 AND CD_STATUS_NFE_RETORNO IS NULL )"
                ElseIf X_Exibir_NF_Pendentes.Checked Then
                    Filtro = Filtro & " AND (CD_STATUS = 1 AND CD_STATUS_NFE_RETORNO IS NULL )"
                ElseIf X_Exibir_NF_Faturadas.Checked Then
                    Filtro = Filtro & " AND (CD_STATUS = 2 OR CD_STATUS_NFE_RETORNO = 100)"
                Else
                    Filtro = Filtro & " AND (CD_STATUS = 1 OR CD_STATUS = 2 )"
                End If
            Else
                ' For NFS-e series, a row counts as pending only while CD_STATUS_NFSE is null or
                ' 0, and as invoiced when CD_STATUS is 2 or the NFS-e status is 4.
                If X_Exibir_NF_Pendentes.Checked Then
                    Filtro = Filtro & " AND (CD_STATUS = 1 AND (CD_STATUS_NFSE IS NULL OR CD_STATUS_NFSE = 0))"
                ElseIf X_Exibir_NF_Faturadas.Checked Then
                    Filtro = Filtro & " AND (CD_STATUS = 2 OR CD_STATUS_NFSE = 4)"
                ElseIf X_Exibir_Notas_Fiscais_Servico_Sem_Status.Checked Then
                    Filtro = Filtro & " AND (CD_STATUS = 2 AND (CD_STATUS_NFSE IS NULL OR CD_STATUS_NFSE <> 4) AND (NR_PROTOCOLO_NFSE <> NULL OR NR_PROTOCOLO_NFSE <> '' )) "
                Else
                    Filtro = Filtro & " AND (CD_STATUS = 1 OR CD_STATUS = 2 OR CD_STATUS_NFSE = 4)"
                End If
            End If

            ' Both emission dates must be dates. Otherwise the default period from Variaveis is
            ' used, so the emission date is always bounded.
            If IsDate(txt_DtEmissao_Inicial.Text) And IsDate(txt_DtEmissao_Final.Text) Then
                ' Dates go out as yyyy-MM-dd and are read by SQL Server's CONVERT style 102, so
                ' the clause does not depend on the form's date culture.
                Filtro = Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format$(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format$(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format$(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format$(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
            Else
                Filtro = Filtro & String.Format(" AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", Format$(Variaveis.DataInicial, "yyyy-MM-dd"), Format$(Variaveis.DataFinal, "yyyy-MM-dd"))
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & String.Format(" AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", Format$(Variaveis.DataInicial, "yyyy-MM-dd"), Format$(Variaveis.DataFinal, "yyyy-MM-dd"))
            End If

            If IsDate(txt_DtLancamento_Inicial.Text) And IsDate(txt_DtLancamento_Final.Text) Then
                ' Appending 00:00:00 and 23:59:59 makes the range cover both whole days. For
                ' example, 01/03 to 05/03 still matches a record saved at 18:40 on 05/03.
                Filtro = Filtro & " AND (DT_CADASTRO BETWEEN CONVERT(DATETIME, '" & Format$(CDate(txt_DtLancamento_Inicial.Text & " 00:00:00"), "yyyyMMdd HH:mm:ss") & "', 102) AND CONVERT(DATETIME, '" & Format$(CDate(txt_DtLancamento_Final.Text & " 23:59:59"), "yyyyMMdd HH:mm:ss") & "', 102))"
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (DT_CADASTRO BETWEEN CONVERT(DATETIME, '" & Format$(CDate(txt_DtLancamento_Inicial.Text & " 00:00:00"), "yyyyMMdd HH:mm:ss") & "', 102) AND CONVERT(DATETIME, '" & Format$(CDate(txt_DtLancamento_Final.Text & " 23:59:59"), "yyyyMMdd HH:mm:ss") & "', 102))"
            End If

            ' Formata_Campos has already put a number in both value fields, so a final value of 0
            ' simply skips the value range.
            If CDbl(txt_VlFinal.Text) > 0 Then
                ' The Double is turned into text in the current culture, so a comma decimal
                ' separator is swapped for the dot SQL expects. For example, "1.500,50" becomes
                ' 1500.5, then "1500,5", and is sent as 1500.5.
                Filtro = Filtro & " AND (VL_TOTAL BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".", 1, -1, vbBinaryCompare) & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".", 1, -1, vbBinaryCompare) & ")"
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (VL_TOTAL BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".", 1, -1, vbBinaryCompare) & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".", 1, -1, vbBinaryCompare) & ")"
            End If

            If IsNumeric(txt_NrInicial.Text) And IsNumeric(txt_NrFinal.Text) Then
                ' InvariantCulture makes the decimal text use a dot, so no replacement is needed
                ' for the document numbers.
                Filtro = Filtro & " AND (NR_DOCUMENTO BETWEEN " & CDec(txt_NrInicial.Text).ToString(CultureInfo.InvariantCulture) & " AND " & CDec(txt_NrFinal.Text).ToString(CultureInfo.InvariantCulture) & ")"
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (NR_DOCUMENTO BETWEEN " & CDec(txt_NrInicial.Text).ToString(CultureInfo.InvariantCulture) & " AND " & CDec(txt_NrFinal.Text).ToString(CultureInfo.InvariantCulture) & ")"
            End If

            ' The company condition is always added, so every query stays within Codigo_Empresa.
            Filtro = Filtro & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"

            If Trim(txt_Filial.Text) <> "" Then
                ' The code-list conditions are wrapped in parentheses so their ORs stay inside the
                ' AND chain. A list with a bad code throws FormatException, which the catch below
                ' reports, and the grid is not reloaded.
                Filtro = Filtro & " AND (" & Lista_Codigos_Filtro("CD_FILIAL", txt_Filial.Text) & ")"
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (" & Lista_Codigos_Filtro("CD_FILIAL", txt_Filial.Text) & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Filtro = Filtro & " AND (" & Lista_Codigos_Filtro("CD_CLIENTE", txt_Entidade.Text) & ")"
                ' This is the one condition that differs between the two strings: the parallel
                ' string filters on CD_ENTIDADE where the query uses CD_CLIENTE.
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (" & Lista_Codigos_Filtro("CD_ENTIDADE", txt_Entidade.Text) & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                Filtro = Filtro & " AND (" & Lista_Codigos_Filtro("CD_GRUPO", txt_Grupo.Text) & ")"
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (" & Lista_Codigos_Filtro("CD_GRUPO", txt_Grupo.Text) & ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                Filtro = Filtro & " AND (" & Lista_Codigos_Filtro("CD_FORMA_PAGAMENTO", txt_FrPagto.Text) & ")"
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (" & Lista_Codigos_Filtro("CD_FORMA_PAGAMENTO", txt_FrPagto.Text) & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                Filtro = Filtro & " AND (" & Lista_Codigos_Filtro("CD_CARTEIRA", txt_Carteira.Text) & ")"
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (" & Lista_Codigos_Filtro("CD_CARTEIRA", txt_Carteira.Text) & ")"
            End If

            If Trim(txt_SerieNF.Text) <> "" Then
                Filtro = Filtro & " AND (" & Lista_Codigos_Filtro("CD_SERIE_NF", txt_SerieNF.Text) & ")"
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (" & Lista_Codigos_Filtro("CD_SERIE_NF", txt_SerieNF.Text) & ")"
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                Filtro = Filtro & " AND (" & Lista_Codigos_Filtro("CD_VENDEDOR", txt_Vendedor.Text) & ")"
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (" & Lista_Codigos_Filtro("CD_VENDEDOR", txt_Vendedor.Text) & ")"
            End If

            If Trim(txt_Regiao.Text) <> "" Then
                Filtro = Filtro & " AND (" & Lista_Codigos_Filtro("CD_REGIAO", txt_Regiao.Text) & ")"
                Fil_Contas_R_Ex = Fil_Contas_R_Ex & " AND (" & Lista_Codigos_Filtro("CD_REGIAO", txt_Regiao.Text) & ")"
            End If

            Dim Rs_Nota = New ADODB.Recordset
            Dim strVBA As String = ""
            Ds_Nota.Clear()

            If Not X_Serie_NFSE Then
                ' The NF-e query returns a constant 0 for CD_STATUS_NFSE and applies no ORDER BY.
                ' The NFS-e query below sorts by newest emission and prefers DS_VERIFICACAO_NFSE
                ' as the status text when it is present.
                strVBA = "SELECT CD_LANCAMENTO, CD_FILIAL, CD_EMPRESA, CD_CARTEIRA, DS_ESPECIE_NF, 'NFV' AS DS_ORIGEM_NF, CD_SERIE_NF, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_CHAVE_NFE, 0 AS X_IMPRIMIR, 0 AS CD_STATUS_NFSE, ISNULL(CD_STATUS_NFE_RETORNO, '') AS CD_STATUS_NFE_RETORNO, DS_STATUS_NFE_RETORNO, NR_DOCUMENTO, DT_EMISSAO, CD_CLIENTE,                DS_CLIENTE,                VL_TOTAL, 'Falha NF-e' AS BTN_VISUALIZAR_FALHA_VALIDACAO, CD_STATUS, DS_FANTASIA_CLIENTE, DT_CADASTRO" &
                        " FROM DBO.SEL_NOTAS_FATURAMENTO WHERE (" & Filtro & ")"
            Else
                strVBA = "SELECT CD_LANCAMENTO, CD_FILIAL, CD_EMPRESA, CD_CARTEIRA, DS_ESPECIE_NF, 'NFV' AS DS_ORIGEM_NF, CD_SERIE_NF, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, NR_CHAVE_NFE, 0 AS X_IMPRIMIR, ISNULL(CD_STATUS_NFSE, 0) AS CD_STATUS_NFSE, ISNULL(CD_STATUS_NFE_RETORNO, '') AS CD_STATUS_NFE_RETORNO, CASE WHEN DS_VERIFICACAO_NFSE IS NULL THEN DS_STATUS_NFE_RETORNO ELSE DS_VERIFICACAO_NFSE END AS DS_STATUS_NFE_RETORNO, NR_DOCUMENTO, DT_EMISSAO, CD_CLIENTE, DS_CLIENTE, VL_TOTAL, " & _
                         IIf(Not X_Serie_NFSE, "'Falha NF-e'", "'Falha NFS-e'") & " AS BTN_VISUALIZAR_FALHA_VALIDACAO, CD_STATUS, DS_FANTASIA_CLIENTE, DT_CADASTRO " & _
                        " FROM DBO.SEL_NOTAS_FATURAMENTO WHERE (" & Filtro & ")" & _
                         " ORDER BY DT_EMISSAO DESC"
            End If

            Call Set_Data_Pesquisa(strVBA, Ds_Nota, "SEL_NOTAS_FATURAMENTO", 0)

            Bs_Nota.DataSource = Ds_Nota

            ' Set_Data_Pesquisa must leave a table named SEL_NOTAS_FATURAMENTO in Ds_Nota, or this
            ' lookup fails and the catch reports it.
            Bs_Nota.DataMember = Ds_Nota.Tables("SEL_NOTAS_FATURAMENTO").TableName

            dgv_Nota.DataSource = Bs_Nota

            nav_Bar.BindingSource = Bs_Nota

            ' This filter runs in memory on the bound rows, so rows with return status 101 are
            ' fetched but never shown or counted in RowCount.
            Bs_Nota.Filter = ("CD_STATUS_NFE_RETORNO <> 101")

            ' Only the rows still visible after the filter are looped over, and each gets its
            ' button text cleared.
            For i As Integer = 0 To dgv_Nota.RowCount - 1

                dgv_Nota.Rows(i).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = ""

            Next

            PintarLinhasGridLancamentosGerados()

            Call GravarMD5(Filtro, "TBL_NOTAS_FATURAMENTO", "")

            Loading_Fim(False)

            Verifica_Serie_NF()

            strVBA = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch objException As Exception
            Call Trata_Erros((objException.Message & vbNewLine & "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name),
                             Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one equality per semicolon-separated code, for example ("CD_FILIAL", "1; 3") gives
    ''' "CD_FILIAL = 1 OR CD_FILIAL = 3".
    ''' </summary>
    Private Function Lista_Codigos_Filtro(ByVal Campo As String, ByVal Codigos As String) As String
        Dim Condicoes As New System.Collections.Generic.List(Of String)
        For Each Parte As String In Codigos.Split(";"c)
            Dim Codigo As Long
            ' Each part is trimmed and must be a whole number, with only an optional sign allowed.
            ' An empty part, as in "1;;3" or a trailing ";", fails and throws, so only digits ever
            ' reach the SQL.
            If Not Long.TryParse(Parte.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, Codigo) Then
                Throw New FormatException("Código inválido: " & Parte)
            End If
            Condicoes.Add(Campo & " = " & Codigo.ToString(CultureInfo.InvariantCulture))
        Next
        Return String.Join(" OR ", Condicoes)
    End Function

    ''' <summary>
    ''' Looks up each column by name, so a missing column throws at that line and the alignments
    ''' after it are skipped.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Nota.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("DS_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Nota.Columns("DS_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Nota.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("DS_ESPECIE_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("DS_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Nota.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Turned off after the headers are styled, so later rebinding keeps the existing
            ' columns instead of generating new ones from the data.
            dgv_Nota.AutoGenerateColumns = False

        Catch objException As Exception
            Call Trata_Erros((objException.Message & vbNewLine & "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name),
                             Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            ' Non-numeric or empty value fields are reset to 0. This keeps the CDbl calls in
            ' Carrega_Grid_Notas from failing, and a final value of 0 means no value filter.
            If Not IsNumeric(txt_VlInicial.Text) Then
                txt_VlInicial.Text = 0
            End If

            If Not IsNumeric(txt_VlFinal.Text) Then
                txt_VlFinal.Text = 0
            End If

            ' The "Standard" format gives two decimals with group separators in the current
            ' culture, such as 1500 shown as 1.500,00 under a comma-decimal culture.
            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch objException As Exception
            Call Trata_Erros((objException.Message & vbNewLine & "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name),
                             Name, Nothing)
        End Try
    End Sub

End Class
