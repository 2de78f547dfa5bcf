' Searches receivable titles for renegotiation and loads them into the grid. The current user must
' have search permission and every field must pass validation. A WHERE clause is then built from
' the filter controls. The user's rows in TMP_FINANCEIRO_RENEGOCIACAO are rebuilt, with the
' database computing either interest and fine or a discount, and the grid is reloaded from
' SRE_TMP_FINANCEIRO_RENEGOCIACAO. Contas_AReceber, Carrega_Grid and Espelho_Titulos all key on
' Codigo_Usuario, so the grid and the report show what the last search wrote for that user. Each
' routine sends exceptions to Trata_Erros with its own method name instead of letting them
' propagate.
Imports ADODB
Imports System.Data.OleDb
Partial Public Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

    Public Sub Contas_AReceber()
        Try
            ' The grid list is cleared before any early exit, so a denied or invalid search leaves
            ' it empty rather than showing old entries.
            listaLancamentosGrid.Clear()

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão do Usuário."
            Application.DoEvents()
            ' X_PESQUISA_TITULOS_CR is read from the current user's TBL_USUARIOS row and converted
            ' with CBool; a false value ends the search before anything in the database is
            ' touched.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                   Me.Name,
                                   "X_PESQUISA_TITULOS_CR",
                                   "TBL_USUARIOS",
                                   "CD_CODUSUARIO = " & Codigo_Usuario)) Then
                MsgBox("Usuário sem Permissão para Pesquisar Contas a Receber!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()
            ' Formata_Campos runs before the ErrorProvider check, so fields are formatted before
            ' they are tested; any flagged control stops the search after Seta_Foco_Erro is
            ' called.
            Formata_Campos()
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Ds_Pesquisa As String
            Dim X_Guarda_Recordset As ADODB.Recordset


            ' This base filter is kept by every search: positive CD_LANCAMENTO, X_BOLETO_AGRUPADO
            ' zero, and a balance not greater than the installment value.
            Ds_Pesquisa = "(CD_LANCAMENTO > 0) AND (X_BOLETO_AGRUPADO = 0) AND (VL_PARCELA >= VL_SALDO)"

            ' A missing or invalid interest base date falls back to the login server date, because
            ' the interest INSERT later passes this text to CDate.
            If Not IsDate(txt_DtBase_Juros.Text) Then
                txt_DtBase_Juros.Text = Dt_Servidor_Login
            End If

            ' Discount and interest/fine are exclusive. Zeroing both rates here makes the test
            ' before the INSERT choose the discount branch. Empty rate fields make CDbl throw,
            ' which the Catch reports.
            If CDbl(txt_PrDesconto.Text) > 0 AndAlso (CDbl(txt_PrMulta_Mensal.Text) > 0 Or CDbl(txt_PrJuros_Mensal.Text) > 0) Then
                txt_PrMulta_Mensal.Text = "0,00"
                txt_PrJuros_Mensal.Text = "0,00"
                txt_DtBase_Juros.Text = Dt_Servidor_Login
                MsgBox("NÃO É POSSÍVEL GERAR JUROS/MULTA E DESCONTO JUNTOS!" & vbNewLine &
                       "APENAS O % DE DESCONTO SERÁ CALCULADO.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            ' Only the first checked status option adds a condition, and none is added if no
            ' option is checked. Em Aberto joins the before and on-or-after halves, so it covers
            ' every non-null due date and in effect keeps titles with VL_SALDO > 0. Baixados
            ' requires a zero balance.
            If X_AVencer.Checked = True Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (DT_VENCIMENTO >= CONVERT(DATETIME, '" & Format(CDate(Dt_Servidor_Login), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
            ElseIf X_Vencidos.Checked = True Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (DT_VENCIMENTO < CONVERT(DATETIME, '" & Format(CDate(Dt_Servidor_Login), "yyyy-MM-dd") & "', 102)) AND (VL_SALDO > 0)"
            ElseIf X_EmAberto.Checked = True Then
                Ds_Pesquisa = Ds_Pesquisa &
                      " AND (DT_VENCIMENTO < CONVERT(DATETIME, '" & Format(CDate(Dt_Servidor_Login), "yyyy-MM-dd") &
                              "', 102) OR DT_VENCIMENTO >= CONVERT(DATETIME, '" & Format(CDate(Dt_Servidor_Login), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
            ElseIf X_Baixados.Checked = True Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (VL_SALDO = 0)"
            End If

            ' Index 0 adds nothing. Indexes 1 to 13 each require one flag set to 1. Index 14
            ' requires the flags of cases 1 to 13 to be zero, except X_BAIXADO, which it leaves
            ' unfiltered.
            Select Case cmb_Situacao_Filtro.SelectedIndex
                Case 1
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_DESCONTADO = 1"
                Case 2
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_ENDOSSO    = 1"
                Case 3
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_SEM_LUCRO  = 1"
                Case 4
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_CARTORIO   = 1"
                Case 5
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_PROTESTADO = 1"
                Case 6
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_SPC = 1"
                Case 7
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_SERASA = 1"
                Case 8
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_SUSTADO = 1"
                Case 9
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_CANCELADO = 1"
                Case 10
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_CHEQUE_DEVOLVIDO = 1"
                Case 11
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_BAIXADO = 1"
                Case 12
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_PROCEDIMENTO_COBRANCA = 1"
                Case 13
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_LIQUIDACAO_DESCONTO = 1"
                Case 14
                    Ds_Pesquisa = Ds_Pesquisa & " AND X_LIQUIDACAO_DESCONTO = 0 AND X_PROCEDIMENTO_COBRANCA = 0 AND X_CANCELADO = 0 AND X_CHEQUE_DEVOLVIDO = 0 AND X_SPC = 0 AND X_SERASA = 0 AND X_DESCONTADO = 0 AND X_ENDOSSO = 0 AND X_SEM_LUCRO = 0 AND X_CARTORIO = 0 AND X_SUSTADO = 0 AND X_PROTESTADO = 0"
            End Select

            ' The range is applied only when both dates are valid.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                ' Both dates must be valid; a single filled date adds no due-date condition at
                ' all.
                Ds_Pesquisa = Ds_Pesquisa & " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' The emission range follows the same both-or-nothing rule as the due-date range.
            If IsDate(txt_DtEmissao_Inicial.Text) And IsDate(txt_DtEmissao_Final.Text) Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' Settled titles have a zero balance, so their value range is tested on VL_PARCELA;
            ' other titles use VL_SALDO. The range is skipped when the final value is zero.
            ' Replace turns the comma decimal into a SQL literal: "1.234,50" becomes 1234.5, which
            ' is written as "1234,5" and then "1234.5".
            If X_Baixados.Checked Then
                If CDbl(txt_VlFinal.Text) > 0 Then
                    Ds_Pesquisa = Ds_Pesquisa & " AND (VL_PARCELA BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                End If
            Else
                If CDbl(txt_VlFinal.Text) > 0 Then
                    Ds_Pesquisa = Ds_Pesquisa & " AND (VL_SALDO BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                End If
            End If

            ' Only the final document number enables this range. An empty initial number then
            ' makes CLng throw, and the Catch ends the search before the DELETE.
            If Trim(txt_NrDocumento_Final.Text) <> "" Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (NR_DOCUMENTO BETWEEN " & CLng(txt_NrDocumento_Inicial.Text) & " AND " & CLng(txt_NrDocumento_Final.Text) & ")"
            End If

            ' Semicolon lists become OR chains inside parentheses, so "1;3" gives "(CD_EMPRESA = 1
            ' OR CD_EMPRESA = 3)" and the OR stays inside the surrounding AND. The same pattern
            ' repeats for the codes below.
            If Trim(txt_Empresa.Text) <> "" Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (CD_EMPRESA = " & Replace(Lista_Codigos_Numericos(txt_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(txt_Filial.Text) <> "" Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (CD_FILIAL = " & Replace(Lista_Codigos_Numericos(txt_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (CD_CLIENTE = " & Replace(Lista_Codigos_Numericos(txt_Entidade.Text), ";", " OR CD_CLIENTE = ") & ")"
            End If

            If Trim(txt_Conta_Corrente.Text) <> "" Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (CD_CONTA_CORRENTE = " & Replace(Lista_Codigos_Numericos(txt_Conta_Corrente.Text), ";", " OR CD_CONTA_CORRENTE = ") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (CD_GRUPO = " & Replace(Lista_Codigos_Numericos(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (CD_FORMA_PAGAMENTO = " & Replace(Lista_Codigos_Numericos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (CD_CARTEIRA = " & Replace(Lista_Codigos_Numericos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
            End If

            If Trim(txt_Moeda.Text) <> "" Then
                Ds_Pesquisa = Ds_Pesquisa & " AND (CD_MOEDA = " & Replace(Lista_Codigos_Numericos(txt_Moeda.Text), ";", " OR CD_MOEDA = ") & ")"
            End If

            X_Guarda_Recordset = New ADODB.Recordset

            Loading_Inicia()

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            ' Only this user's rows are removed, so the insert below replaces the user's previous
            ' search without touching other users' rows.
            CnBanco.Execute("DELETE DBO.TMP_FINANCEIRO_RENEGOCIACAO WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gravando Títulos."
            Application.DoEvents()
            ' Late days are DATEDIFF from due date plus tolerance to the base date. When late,
            ' juros is rate/30 per day times days times VL_SALDO / 100, and multa is the rate
            ' times VL_SALDO / 100, charged once. VL_SALDO_JUROS is juros plus multa plus balance;
            ' otherwise the stored calculated values are used, with NULL counted as 0. Example:
            ' balance 1000, juros 3% (0.1 per day), 10 late days, multa 2%: juros 10.00, multa
            ' 20.00, VL_SALDO_JUROS 1030.00.
            If CDbl(txt_PrJuros_Mensal.Text) > 0 Or CDbl(txt_PrMulta_Mensal.Text) > 0 Then
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_RENEGOCIACAO " &
                              "(CD_USUARIO,         CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ID_PARCELA, CD_LANCAMENTO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, NR_PARCELA, NR_DOCUMENTO, VL_PARCELA, VL_JUROS_MENSAL, VL_MULTA_MENSAL, VL_SALDO_JUROS,                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                                 VL_SALDO, VL_TITULO, VL_RECEBIDO)" &
                              "SELECT                                   " & Codigo_Usuario & ", CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ID,         CD_LANCAMENTO, CD_CLIENTE,  DS_CLIENTE,  DT_EMISSAO, DT_VENCIMENTO, NR_PARCELA, NR_DOCUMENTO, VL_PARCELA, CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & CLng(txt_NrDias_Tolerancia.Text) & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrJuros_Mensal.Text) / 30, ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & CLng(txt_NrDias_Tolerancia.Text) & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE ISNULL(VL_JUROS_CALCULADO,0) END, CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & CLng(txt_NrDias_Tolerancia.Text) & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 THEN CAST((((" & Replace(CDbl(txt_PrMulta_Mensal.Text) / 1, ",", ".") & ") * 1 * VL_SALDO) / 100) AS DECIMAL(18,2)) ELSE ISNULL(VL_MULTA_CALCULADO,0) END, CASE WHEN DATEDIFF(DAY, DT_VENCIMENTO + " & CLng(txt_NrDias_Tolerancia.Text) & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0 OR DATEDIFF(DAY, DT_VENCIMENTO + " & CLng(txt_NrDias_Tolerancia.Text) & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102)) > 0  THEN CAST((((((" & Replace(CDbl(txt_PrJuros_Mensal.Text) / 30, ",", ".") & ") * DATEDIFF(DAY, DT_VENCIMENTO + " & CLng(txt_NrDias_Tolerancia.Text) & ", CONVERT(DATETIME,'" & Format(CDate(txt_DtBase_Juros.Text), "yyMMdd") & "', 102))) * VL_SALDO) / 100) + (((" & Replace(CDbl(txt_PrMulta_Mensal.Text) / 1, ",", ".") & ") * 1 * VL_SALDO) / 100) + VL_SALDO) AS DECIMAL(18,2)) ELSE ISNULL(VL_JUROS_CALCULADO,0) + ISNULL(VL_MULTA_CALCULADO,0) + VL_SALDO END, VL_SALDO, VL_TITULO, (VL_PARCELA - VL_SALDO) FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA WHERE " & Ds_Pesquisa)
            Else
                ' Discount is VL_SALDO times the rate / 100, cast to two decimals, and
                ' VL_SALDO_JUROS is the balance minus that discount. For example, 1000 at 5% gives
                ' 50.00 and 950.00. A 0% rate gives VL_SALDO_JUROS equal to VL_SALDO. In both
                ' branches VL_RECEBIDO is installment minus balance.
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_RENEGOCIACAO " &
                              "(CD_USUARIO,         CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ID_PARCELA, CD_LANCAMENTO, CD_ENTIDADE, DS_ENTIDADE, DT_EMISSAO, DT_VENCIMENTO, NR_PARCELA, NR_DOCUMENTO, VL_PARCELA, VL_DESCONTO,                                                                                     VL_SALDO, VL_SALDO_JUROS,                                                                                             VL_TITULO, VL_RECEBIDO)" &
                              "SELECT                                   " & Codigo_Usuario & ", CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ID,         CD_LANCAMENTO, CD_CLIENTE,  DS_CLIENTE,  DT_EMISSAO, DT_VENCIMENTO, NR_PARCELA, NR_DOCUMENTO, VL_PARCELA, CAST(VL_SALDO * " & Replace(CDbl(txt_PrDesconto.Text), ",", ".") & " / 100 AS DECIMAL(18,2)), VL_SALDO, VL_SALDO - CAST(VL_SALDO * " & Replace(CDbl(txt_PrDesconto.Text), ",", ".") & " / 100 AS DECIMAL(18,2)), VL_TITULO, (VL_PARCELA - VL_SALDO) FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA WHERE " & Ds_Pesquisa)

            End If

            ' The loading indicator is closed here because Carrega_Grid opens and closes its own.
            Loading_Fim()

            Formata_Campos()
            Dim X_Relatorio As String
            X_Relatorio = String.Empty
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' The grid shows only what the INSERT above wrote for this user.
            Carrega_Grid()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each semicolon-separated part is round-tripped through CLng, so "08;3" becomes "8;3" and
    ''' only numbers reach the SQL text. An empty or non-numeric part, such as the one after a
    ''' trailing ";", throws, and the caller's Catch ends the search.
    ''' </summary>
    Private Function Lista_Codigos_Numericos(ByVal Valor As String) As String
        Dim Partes() As String = Split(Valor, ";")
        For I As Integer = 0 To Partes.Length - 1
            Partes(I) = CStr(CLng(Partes(I)))
        Next
        Return Join(Partes, ";")
    End Function

    ''' <summary>
    ''' Does nothing when the grid is empty. The report formula filters on CD_USUARIO, so the
    ''' printout covers the same rows the last search wrote for this user. Ds_Formula_Relatorio and
    ''' frm_Chamou must be set before Centra_Relatorio is called.
    ''' </summary>
    Private Sub Espelho_Titulos()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_RENEGOCIACAO.CD_USUARIO} = " & Codigo_Usuario
            Centra_Relatorio("rel_Financeiro_Renegociacao.lay", "RENEGOCIAÇÃO DE TÍTULOS.", "Renegociação de Títulos a Receber")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Ds_Pesquisa here is the form-level DataSet; inside Contas_AReceber the local string of the
    ''' same name hides it. This routine empties that DataSet and binds it straight to the grid,
    ''' bypassing Bs_Pesquisa.
    ''' </summary>
    Private Sub Configura_Combo()
        Try
            Ds_Pesquisa.Clear()
            dgv_Pesquisa.DataSource = Ds_Pesquisa
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Public Sub Carrega_Grid()
        Try
            Dim Ds_Filtro As String
            Dim Ds_SQL As String

            Ds_Filtro = ""
            Ds_SQL = ""

            ' The CD_USUARIO condition makes the grid show only this user's rows of the shared
            ' temporary data.
            Ds_Filtro = "(CD_LANCAMENTO > 0) AND (CD_USUARIO = " & Codigo_Usuario & ")"
            Ds_SQL = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_RENEGOCIACAO WHERE (" & Ds_Filtro & ") ORDER BY DT_VENCIMENTO DESC"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Loading_Inicia()

            ' The DataSet is cleared first so repeated searches replace rows instead of adding to
            ' them. The adapter builds its connection from CnBanco's connection string.
            Ds_Pesquisa.Clear()
            Dt_Adapter = New OleDbDataAdapter(Ds_SQL, CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Pesquisa, "SRE_TMP_FINANCEIRO_RENEGOCIACAO")

            ' The grid is bound through Bs_Pesquisa to the named table, and Bs_Pesquisa.MoveFirst
            ' below places the current row on the first record.
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SRE_TMP_FINANCEIRO_RENEGOCIACAO").TableName
            dgv_Pesquisa.DataSource = Bs_Pesquisa
            ' An empty result only shows a message; the temporary rows and the binding are left in
            ' place.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Loading_Fim()

            Bs_Pesquisa.MoveFirst()

            Ds_Filtro = String.Empty
            Ds_SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
End Class
