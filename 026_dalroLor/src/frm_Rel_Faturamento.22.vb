' Builds a filtered data set for a report and then starts the report. Montagem_Carga checks the
' date boxes and turns each optional code box into an SQL condition through Valida_Codigos. As it
' goes, it builds both an SQL filter and a readable summary in Ds_Filtro_Relatorio. It then clears
' the current user's rows in TMP_MONTAGEM_CARGAS, refills them from three source views with the
' same filter, and calls Relatorio only when Busca_RecordCount reports rows. The order is
' required: validation before any database work, the delete before the inserts, and the inserts
' before the count and the report.
Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    'Valida os Códigos Informados (Separados por ";")
    Private Function Valida_Codigos(ByVal Ds_Codigos As String) As String
        ' Split always yields at least one element, so an empty string or a trailing ";" produces
        ' an empty part that fails parsing below and throws.
        Dim Ds_Partes() As String = Split(Ds_Codigos, ";")
        For Nr_Indice As Integer = 0 To UBound(Ds_Partes)
            Dim Nr_Codigo As Long
            ' Long.TryParse accepts surrounding spaces and a sign but rejects blanks, letters,
            ' decimals and values outside the Long range; any such part aborts the whole list with
            ' a FormatException, which Montagem_Carga's Catch passes to Trata_Erros.
            If Not Long.TryParse(Trim(Ds_Partes(Nr_Indice)), Nr_Codigo) Then Throw New FormatException("Código inválido: " & Ds_Partes(Nr_Indice))
            ' Writing the parsed value back normalises each part, so " 12; 007 ;-3" becomes
            ' "12;7;-3", and the text later placed into SQL is always the string form of a Long.
            Ds_Partes(Nr_Indice) = CStr(Nr_Codigo)
        Next
        ' The result keeps the caller's order and any duplicates; callers replace each ";" with an
        ' OR clause, so "12;7" becomes "CD_ENTIDADE = 12 OR CD_ENTIDADE = 7".
        Return Join(Ds_Partes, ";")
    End Function

    'Rotina para Montagem e Carregamento
    Private Sub Montagem_Carga()

        ' Any exception in the steps below ends the routine and goes to the Catch, including a
        ' FormatException from Valida_Codigos or a database error.
        Try
            'Atualiza Barra de Status
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status bar repaint before the validation and queries run on the UI
            ' thread.
            Application.DoEvents()

            'Verifica o Preenchimento dos Campos Obrigatórios
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)

            ' The range check runs only when both texts are dates, because CDate would throw on
            ' invalid text; an initial date later than the final date flags the initial box.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            'Verifica Erros de Preenchimento
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' When Verifica_ErrorProvider returns True, the routine stops here, before the
                ' loading indicator starts or the database is touched.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
                ' Seta_Foco_Erro receives the same provider the checks above wrote to, so it can
                ' move focus to one of the flagged controls.
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Liga Led de Loading e Desabilita Campos
            Call Loading_Inicia(False)

            'Declara Variaveis
            Dim Ds_Filtro As String = "(CD_CARGA > 0)"
            ' The summary is rebuilt from empty on each run, so criteria from a previous run do
            ' not carry over.
            Ds_Filtro_Relatorio = String.Empty

            'Adiciona Critérios de Pesquisa
            If Trim(txt_Entidade.Text) <> "" Then
                ' Each code list becomes an OR group in its own parentheses, ANDed onto the
                ' filter; the input "12;7" adds " AND (CD_ENTIDADE = 12 OR CD_ENTIDADE = 7)". The
                ' summary keeps the text exactly as typed.
                Ds_Filtro = Ds_Filtro & " AND (CD_ENTIDADE = " & Replace(Valida_Codigos(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
                ' Each criterion is preceded by ' & Chr(13) & ', which ends one single-quoted
                ' piece, inserts a carriage return and opens the next, so the summary shows one
                ' criterion per line.
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Entidade: " & txt_Entidade.Text
            End If
            If Trim(txt_NrDocumento.Text) <> "" Then
                ' Document numbers pass through Valida_Codigos like the other codes, so each one
                ' must be a whole number in the Long range.
                Ds_Filtro = Ds_Filtro & " AND (NR_DOCUMENTO = " & Replace(Valida_Codigos(txt_NrDocumento.Text), ";", " OR NR_DOCUMENTO = ") & ")"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Número Documento: " & txt_NrDocumento.Text
            End If
            If Trim(txt_Vendedor.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND (CD_VENDEDOR = " & Replace(Valida_Codigos(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") & ")"
                ' Besides the typed codes, the summary appends the text of the matching
                ' description label.
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Vendedor: " & txt_Vendedor.Text & " - " & lbl_Vendedor.Text
            End If

            ' The box texts are known to be valid dates here because validation has passed.
            ' Formatting them as yyyy-MM-dd keeps the SQL literal independent of the machine's
            ' regional date format, and BETWEEN includes both bounds.
            Ds_Filtro = Ds_Filtro & " AND (DT_EMISSAO_CARGA BETWEEN " &
                "CONVERT(DATETIME, '" & Format$(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " &
                "CONVERT(DATETIME, '" & Format$(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            ' The date line is prepended, so it always opens the summary. Entity, document and
            ' seller criteria follow it, then the route and employee criteria added below.
            Ds_Filtro_Relatorio = "Data de Emissão Carga: " & txt_DtInicial.Text & " à " & txt_DtFinal.Text & Ds_Filtro_Relatorio
            If Trim(txt_Rota.Text) <> "" Then
                Ds_Filtro = Ds_Filtro & " AND (CD_ROTA = " & Replace(Valida_Codigos(txt_Rota.Text), ";", " OR CD_ROTA = ") & ")"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Rota: " & txt_Rota.Text & " - " & lbl_Rota.Text
            End If
            If Trim(txt_Funcionario.Text) <> "" Then
                ' This line and the next four match one employee list against five role columns,
                ' joining five OR groups with OR inside an extra outer parenthesis. A load
                ' therefore matches when any code fills any of the five roles.
                Ds_Filtro = Ds_Filtro & " AND ((CD_RESPONSAVEL = " & Replace(Valida_Codigos(txt_Funcionario.Text), ";", " OR CD_RESPONSAVEL = ") & ")"
                Ds_Filtro = Ds_Filtro & " OR (CD_AJUDANTE_UM = " & Replace(Valida_Codigos(txt_Funcionario.Text), ";", " OR CD_AJUDANTE_UM = ") & ")"
                Ds_Filtro = Ds_Filtro & " OR (CD_AJUDANTE_DOIS = " & Replace(Valida_Codigos(txt_Funcionario.Text), ";", " OR CD_AJUDANTE_DOIS = ") & ")"
                Ds_Filtro = Ds_Filtro & " OR (CD_AJUDANTE_TRES = " & Replace(Valida_Codigos(txt_Funcionario.Text), ";", " OR CD_AJUDANTE_TRES = ") & ")"
                Ds_Filtro = Ds_Filtro & " OR (CD_CONFERENTE = " & Replace(Valida_Codigos(txt_Funcionario.Text), ";", " OR CD_CONFERENTE = ") & "))"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Ajudantes/Funcionários: " & txt_Funcionario.Text & " - " & lbl_Funcionario.Text
            End If
            If Trim(txt_Veiculo.Text) <> "" Then
                ' Vehicle codes narrow only the SQL filter; nothing is added to the summary for
                ' them.
                Ds_Filtro = Ds_Filtro & " AND (CD_VEICULO = " & Replace(Valida_Codigos(txt_Veiculo.Text), ";", " OR CD_VEICULO = ") & ")"
            End If

            'Limpar Tabelas Temporárias
            'Atualiza Barra de Status
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            'Executa Consulta
            CnBanco.Execute("DELETE FROM DBO.TMP_MONTAGEM_CARGAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            'Atualiza Barra de Status
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados - Notas Faturamento."
            Application.DoEvents()

            'Executa Consulta
            CnBanco.Execute("INSERT INTO DBO.TMP_MONTAGEM_CARGAS(CD_USUARIO, " &
                "         CD_LANCAMENTO, CD_CARGA, CD_ROTA, CD_ORIGEM, CD_VEICULO, CD_ENTIDADE, CD_RESPONSAVEL, CD_AJUDANTE_UM, CD_AJUDANTE_DOIS, CD_AJUDANTE_TRES, CD_CONFERENTE, CD_CARTEIRA, CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_CARGA, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_RESPONSAVEL, DS_AJUDANTE_UM, DS_AJUDANTE_DOIS, DS_AJUDANTE_TRES, DS_CONFERENTE, DS_STATUS, DS_ORIGEM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_UM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_DOIS, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_TRES, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_CONFERENTE, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_RESPONSAVEL) " &
                "SELECT " & vbTab & vbTab & vbTab &
                "             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARGA, CD_ROTA, CD_ORIGEM, CD_VEICULO, CD_ENTIDADE, CD_RESPONSAVEL, CD_AJUDANTE_UM, CD_AJUDANTE_DOIS, CD_AJUDANTE_TRES, CD_CONFERENTE, CD_CARTEIRA, CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_CARGA, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_RESPONSAVEL, DS_AJUDANTE_UM, DS_AJUDANTE_DOIS, DS_AJUDANTE_TRES, DS_CONFERENTE, DS_STATUS, DS_ORIGEM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_UM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_DOIS, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_TRES, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_CONFERENTE, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_RESPONSAVEL " &
                                                               "FROM DBO.SRE_REL_MONTAGEM_CARGAS_NF_FATURAMENTO " &
                                                               "WHERE (" & Ds_Filtro & ")")

            'Atualiza Barra de Status
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados - Notas Outras."
            Application.DoEvents()

            'Executa Consulta
            CnBanco.Execute("INSERT INTO DBO.TMP_MONTAGEM_CARGAS(CD_USUARIO, " &
                "         CD_LANCAMENTO, CD_CARGA, CD_ROTA, CD_ORIGEM, CD_VEICULO, CD_ENTIDADE, CD_RESPONSAVEL, CD_AJUDANTE_UM, CD_AJUDANTE_DOIS, CD_AJUDANTE_TRES, CD_CONFERENTE, CD_CARTEIRA, CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_CARGA, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_RESPONSAVEL, DS_AJUDANTE_UM, DS_AJUDANTE_DOIS, DS_AJUDANTE_TRES, DS_CONFERENTE, DS_STATUS, DS_ORIGEM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_UM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_DOIS, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_TRES, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_CONFERENTE, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_RESPONSAVEL) " &
                "SELECT " & vbTab & vbTab & vbTab &
                "             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARGA, CD_ROTA, CD_ORIGEM, CD_VEICULO, CD_ENTIDADE, CD_RESPONSAVEL, CD_AJUDANTE_UM, CD_AJUDANTE_DOIS, CD_AJUDANTE_TRES, CD_CONFERENTE, CD_CARTEIRA, CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_CARGA, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_RESPONSAVEL, DS_AJUDANTE_UM, DS_AJUDANTE_DOIS, DS_AJUDANTE_TRES, DS_CONFERENTE, DS_STATUS, DS_ORIGEM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_UM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_DOIS, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_TRES, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_CONFERENTE, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_RESPONSAVEL " &
                                                               "FROM DBO.SRE_REL_MONTAGEM_CARGAS_EMITIDAS " &
                                                               "WHERE (" & Ds_Filtro & ")")

            'Atualiza Barra de Status
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados - Pedidos."
            Application.DoEvents()

            'Executa Consulta
            CnBanco.Execute("INSERT INTO DBO.TMP_MONTAGEM_CARGAS(CD_USUARIO, " &
                "         CD_LANCAMENTO, CD_CARGA, CD_ROTA, CD_ORIGEM, CD_VEICULO, CD_ENTIDADE, CD_RESPONSAVEL, CD_AJUDANTE_UM, CD_AJUDANTE_DOIS, CD_AJUDANTE_TRES, CD_CONFERENTE, CD_CARTEIRA, CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_CARGA, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_RESPONSAVEL, DS_AJUDANTE_UM, DS_AJUDANTE_DOIS, DS_AJUDANTE_TRES, DS_CONFERENTE, DS_STATUS, DS_ORIGEM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_UM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_DOIS, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_TRES, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_CONFERENTE, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_RESPONSAVEL) " &
                "SELECT " & vbTab & vbTab & vbTab &
                "             " & Codigo_Usuario & " , CD_LANCAMENTO, CD_CARGA, CD_ROTA, CD_ORIGEM, CD_VEICULO, CD_ENTIDADE, CD_RESPONSAVEL, CD_AJUDANTE_UM, CD_AJUDANTE_DOIS, CD_AJUDANTE_TRES, CD_CONFERENTE, CD_CARTEIRA, CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, DT_EMISSAO_CARGA, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, DS_RESPONSAVEL, DS_AJUDANTE_UM, DS_AJUDANTE_DOIS, DS_AJUDANTE_TRES, DS_CONFERENTE, DS_STATUS, DS_ORIGEM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_UM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_DOIS, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_TRES, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_CONFERENTE, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_RESPONSAVEL " &
                                                               "FROM DBO.SRE_REL_MONTAGEM_CARGAS_PEDIDOS " &
                                                               "WHERE (" & Ds_Filtro & ")")

            ' The filter is not needed after the inserts because the count check and the report
            ' select by CD_USUARIO; when the count check returns False, the routine exits without
            ' calling Relatorio.
            Ds_Filtro = String.Empty

            'Desliga Led de Loading e Desabilita Campos
            Call Loading_Fim(False)

            'Verifica se Bancão está com Registro
            If Not Busca_RecordCount("TMP_MONTAGEM_CARGAS", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub

            'Inicia Relatorio
            Call Relatorio()

            'Atualiza Barra de Status 
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' The message passed to Trata_Erros combines the exception text with this method's
            ' name, obtained through reflection.
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
