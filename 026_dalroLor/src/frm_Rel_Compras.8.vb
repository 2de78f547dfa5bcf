' Builds two purchase reports by validating the date fields, turning the form's filter fields into
' a SQL WHERE string and refreshing the current user's rows in a temporary table from a reporting
' view. Then, only when rows were produced, it calls Relatorio to preview them. Both report subs
' follow the same order: validate, build filters, delete this user's rows, insert from the view,
' count, then preview. They share the form's text fields, frm_Principal's status bar and
' ErrorProvider, the CnBanco connection and Codigo_Usuario. RetornarNomeColunaRelatorio picks the
' date column for one report, and Somente_Codigos reduces each semicolon-separated code list to
' digits before it is spliced into the SQL.
Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    'Numero de Série '
    Private Sub Compras_Numero_Series()
        ' Any exception from validation, SQL or the report goes to Trata_Erros, tagged with this
        ' method's name.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status bar repaint before the blocking work that follows.
            Application.DoEvents()

            'Procedures de Validação de Dados '
            If Not IsDate(txt_DtInicial.Text) Then
                ' The checks do not stop on the first problem; each one flags its control on the
                ' shared ErrorProvider, and all flags are judged together below.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The nesting means CDate only runs when both texts parse as dates, so the range check
            ' cannot throw on bad input.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    ' A reversed range is flagged on the initial date field, so focus returns
                    ' there.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Only when Verifica_ErrorProvider returns False does the sub go on to touch the
            ' database; otherwise the user is warned and Seta_Foco_Erro moves focus to a flagged
            ' field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                Call Loading_Inicia(False)

                'Variaveis para Definição dos Filtros '
                Dim Filtros As String = "(CD_ENTRADA > 0)"
                ' Index 0 filters on the entry date and every other index on the emission date;
                ' the bounds are written as yyyy-MM-dd to match CONVERT style 102.
                If cmb_Data_Filtrar.SelectedIndex = 0 Then
                    Filtros = Filtros & " AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Else
                    Filtros = Filtros & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                End If
                ' A list such as "1;3" becomes "(CD_EMPRESA = 1 OR CD_EMPRESA = 3)"; the
                ' surrounding parentheses keep the ORs inside one AND term. Blank fields add
                ' nothing.
                If Trim(ed_Empresa.Text) <> "" Then Filtros = Filtros & " AND (CD_EMPRESA = " & Replace(Somente_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                If Trim(ed_Filial.Text) <> "" Then Filtros = Filtros & " AND (CD_FILIAL = " & Replace(Somente_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                ' In this view the entity code is CD_ENTIDADE; the insert below stores it in the
                ' temporary table's CD_FORNECEDOR.
                If Trim(txt_Entidade.Text) <> "" Then Filtros = Filtros & " AND (CD_ENTIDADE = " & Replace(Somente_Codigos(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
                If Trim(txt_Carteira.Text) <> "" Then Filtros = Filtros & " AND (CD_CARTEIRA = " & Replace(Somente_Codigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
                If Trim(txt_FrPagto.Text) <> "" Then Filtros = Filtros & " AND (CD_FORMA_PAGAMENTO = " & Replace(Somente_Codigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                If Trim(txt_Transportador.Text) <> "" Then Filtros = Filtros & " AND (CD_TRANSPORTADOR = " & Replace(Somente_Codigos(txt_Transportador.Text), ";", " OR CD_TRANSPORTADOR = ") & ")"
                If Trim(txt_CME.Text) <> "" Then Filtros = Filtros & " AND (CD_CME = " & Replace(Somente_Codigos(txt_CME.Text), ";", " OR CD_CME = ") & ")"
                If Trim(txt_Produto.Text) <> "" Then Filtros = Filtros & " AND (CD_MATERIAL = " & Replace(Somente_Codigos(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
                If Trim(txt_SubGrupo.Text) <> "" Then Filtros = Filtros & " AND (CD_SUBGRUPO = " & Replace(Somente_Codigos(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
                If Trim(txt_Grupo.Text) <> "" Then Filtros = Filtros & " AND (CD_GRUPO = " & Replace(Somente_Codigos(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
                If Trim(txt_Grupo_Entidade.Text) <> "" Then Filtros = Filtros & " AND (CD_GRUPO_ENTIDADE = " & Replace(Somente_Codigos(txt_Grupo_Entidade.Text), ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
                If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then Filtros = Filtros & " AND (CD_LOCALIZACAO_ESTOQUE_CADASTRO = " & Replace(Somente_Codigos(txt_Localizacao_Estoque_Cadastro.Text), ";", " OR CD_LOCALIZACAO_ESTOQUE_CADASTRO = ") & ")"
                If Trim(txt_Lote.Text) <> "" Then Filtros = Filtros & " AND (CD_LOTE = " & Replace(Somente_Codigos(txt_Lote.Text), ";", " OR CD_LOTE = ") & ")"

                'Limpa Dados Tabela Temporária '
                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()
                ' Only this user's rows are removed, so other users sharing TMP_COMPRAS keep
                ' theirs; running it before the insert keeps earlier results out of the preview.
                CnBanco.Execute("DELETE FROM DBO.TMP_COMPRAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                'Gera Dados Para as Tabelas Temporárias '
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Notas de Compra."
                Application.DoEvents()
                ' The column lists match by position, not by name: CD_ENTIDADE fills
                ' CD_FORNECEDOR, DS_NATUREZA fills DS_NATUREZA_OPERACAO, VL_TOTAL fills
                ' VL_TOTAL_PRODUTOS and VL_ICMS_SUBST fills VL_ICMS_SUBSTITUICAO. A new column
                ' must be added at the same place in both lists. Codigo_Usuario is written as a
                ' literal so each row is stamped with its owner.
                CnBanco.Execute("INSERT INTO DBO.TMP_COMPRAS(" & _
                                "CD_USUARIO,          CD_ENTRADA, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CME, CD_LOTE, " & _
                                "CD_CONTA_CONTABIL, CD_FORNECEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, " & _
                                "DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_EXTENSAO, DS_NATUREZA_OPERACAO, " & _
                                "DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL_PRODUTOS, " & _
                                "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBSTITUICAO, " & _
                                "VL_PIS, VL_COFINS, VL_IPI, VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_FUNRURAL, " & _
                                "DS_NR_SERIE, NR_QUANTIDADE_SERIE, VL_FCP_ST" & _
                                ")" & _
                                " SELECT " & _
                                "" & Codigo_Usuario & " , CD_ENTRADA, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CME, CD_LOTE, " & _
                                "CD_CONTA_CONTABIL, CD_ENTIDADE  , CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, " & _
                                "DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_EXTENSAO, DS_NATUREZA, " & _
                                "DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, " & _
                                " VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, " & _
                                "VL_PIS, VL_COFINS, VL_IPI, VL_FRETEAP, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_FUNRURAL, " & _
                                "DS_NR_SERIE, NR_QUANTIDADE_SERIE, VL_FCP_ST " & _
                                "FROM DBO.SRE_REL_COMPRAS_NUMEROS_SERIES " & _
                                "WHERE (" & Filtros & ")")

                Filtros = String.Empty
                Call Loading_Fim(False)

                'Realiza o Preview do Relatório '
                If Busca_RecordCount("TMP_COMPRAS", "CD_USUARIO = " & Codigo_Usuario) Then
                    ' Relatorio is reached only when the count finds this user's rows; when none
                    ' exist the sub leaves and the status bar keeps the last progress text.
                    Call Relatorio()

                    'Mensagem na Barra de Tarefas '
                    frm_Principal.st_Status.Text = "Pronto."
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' The current method name is obtained by reflection, so the error text says which
            ' report failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    'Numero de Série - Fim '

    'Impostos Retidos '
    Private Sub Impostos_Retidos()
        ' Same validation and flow as the serial-number report, but it fills
        ' TMP_COMPRAS_IMPOSTOS_RETIDOS from the withheld-taxes view.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            'Procedures de Validação de Dados '
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                Call Loading_Inicia(False)

                'Variaveis para Definição dos Filtros '
                Dim Filtros As String = ""

                ' CD_ENTRADA > 0 gives the string a first term, so every later filter can start
                ' with " AND".
                Filtros = "(CD_ENTRADA > 0)"

                ' Here the typed dates are reformatted as yyyy-MM-dd for style 102, so the typed
                ' format does not matter. The column is cast to DATE, so a row stamped at any hour
                ' of the final day still falls inside BETWEEN.
                Filtros = Filtros & String.Format(" AND ({0} BETWEEN CONVERT(DATETIME, '{1}', 102) AND CONVERT(DATETIME, '{2}', 102))", RetornarNomeColunaRelatorio(cmb_Data_Filtrar.SelectedIndex), Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd"), Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd"))

                ' The If() yields an empty string for a blank field, so the append does nothing;
                ' otherwise the list expands into ORs as in the serial-number report.
                Filtros &= If(Trim(ed_Empresa.Text) <> "", String.Format(" AND (CD_EMPRESA = {0})", Replace(Somente_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ")), "")
                Filtros &= If(Trim(ed_Filial.Text) <> "", String.Format(" AND (CD_FILIAL = {0})", Replace(Somente_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ")), "")
                ' This view is filtered on CD_FORNECEDOR, not CD_ENTIDADE. Only these six code
                ' filters apply here, while the serial-number report uses more.
                Filtros &= If(Trim(txt_Entidade.Text) <> "", String.Format(" AND (CD_FORNECEDOR = {0})", Replace(Somente_Codigos(txt_Entidade.Text), ";", " OR CD_FORNECEDOR = ")), "")
                Filtros &= If(Trim(txt_Carteira.Text) <> "", String.Format(" AND (CD_CARTEIRA = {0})", Replace(Somente_Codigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ")), "")
                Filtros &= If(Trim(txt_FrPagto.Text) <> "", String.Format(" AND (CD_FORMA_PAGAMENTO = {0})", Replace(Somente_Codigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ")), "")
                Filtros &= If(Trim(txt_Transportador.Text) <> "", String.Format(" AND (CD_TRANSPORTADOR = {0})", Replace(Somente_Codigos(txt_Transportador.Text), ";", " OR CD_TRANSPORTADOR = ")), "")

                'Limpa Dados Tabela Temporária '
                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()
                ' Per-user clearing as before, so repeated runs do not pile up rows for the same
                ' user.
                CnBanco.Execute("DELETE FROM DBO.TMP_COMPRAS_IMPOSTOS_RETIDOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                'Gera Dados Para as Tabelas Temporárias '
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Impostos Retidos."
                Application.DoEvents()
                ' Source and target use the same names, but the insert still matches them by
                ' position, so both lists must keep the same order.
                CnBanco.Execute("INSERT INTO DBO.TMP_COMPRAS_IMPOSTOS_RETIDOS(" & _
                                "CD_USUARIO,          CD_ENTRADA, CD_NATUREZA, VL_BASE_CALCULO_INSS, AL_INSS, VL_INSS, " & _
                                "DT_PAGAMENTO_INSS, VL_BASE_CALCULO_ISSQN, AL_ISSQN, VL_ISSQN, DT_PAGAMENTO_ISSQN, " & _
                                "VL_BASE_CALCULO_IRRF, AL_IRRF, VL_IRRF, CD_IMPOSTO_RETIDO_IRRF, NR_VARIACAO_IRRF, " & _
                                "DT_PAGAMENTO_IRRF, VL_TOTAL_PIS_COFINS_CSSL, VL_BASE_CALCULO_PIS, AL_PIS, VL_PIS, " & _
                                "CD_IMPOSTO_RETIDO_PIS, NR_VARIACAO_PIS, DT_PAGAMENTO_PIS, VL_BASE_CALCULO_COFINS, " & _
                                "AL_COFINS, VL_COFINS, CD_IMPOSTO_RETIDO_COFINS, NR_VARIACAO_COFINS, DT_PAGAMENTO_COFINS, " & _
                                "VL_BASE_CALCULO_CSLL, AL_CSLL, VL_CSLL, CD_IMPOSTO_RETIDO_CSLL, NR_VARIACAO_CSLL, " & _
                                "DT_PAGAMENTO_CSLL, CD_TABELA_CONTABIL)" & _
                                " SELECT " & _
                                "" & Codigo_Usuario & " , CD_ENTRADA, CD_NATUREZA, VL_BASE_CALCULO_INSS, AL_INSS, VL_INSS, " & _
                                "DT_PAGAMENTO_INSS, VL_BASE_CALCULO_ISSQN, AL_ISSQN, VL_ISSQN, DT_PAGAMENTO_ISSQN, " & _
                                "VL_BASE_CALCULO_IRRF, AL_IRRF, VL_IRRF, CD_IMPOSTO_RETIDO_IRRF, NR_VARIACAO_IRRF, " & _
                                "DT_PAGAMENTO_IRRF, VL_TOTAL_PIS_COFINS_CSSL, VL_BASE_CALCULO_PIS, AL_PIS, VL_PIS, " & _
                                "CD_IMPOSTO_RETIDO_PIS, NR_VARIACAO_PIS, DT_PAGAMENTO_PIS, VL_BASE_CALCULO_COFINS, " & _
                                "AL_COFINS, VL_COFINS, CD_IMPOSTO_RETIDO_COFINS, NR_VARIACAO_COFINS, DT_PAGAMENTO_COFINS, " & _
                                "VL_BASE_CALCULO_CSLL, AL_CSLL, VL_CSLL, CD_IMPOSTO_RETIDO_CSLL, NR_VARIACAO_CSLL, " & _
                                "DT_PAGAMENTO_CSLL, CD_TABELA_CONTABIL " & _
                                "FROM DBO.SRE_REL_COMPRAS_IMPOSTOS_RETIDOS " & _
                                "WHERE (" & Filtros & ")")

                Filtros = String.Empty
                Call Loading_Fim(False)

                'Realiza o Preview do Relatório '
                If Busca_RecordCount("TMP_COMPRAS_IMPOSTOS_RETIDOS", "CD_USUARIO = " & Codigo_Usuario) Then
                    ' Preview happens only when this user has withheld-tax rows in the temporary
                    ' table.
                    Call Relatorio()

                    'Mensagem na Barra de Tarefas '
                    frm_Principal.st_Status.Text = "Pronto."
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    'Impostos Retidos - Fim '

    Private Function RetornarNomeColunaRelatorio(comboIndex As Integer)
        ' The date column is wrapped in CONVERT(DATE, ...), and the closing parenthesis is added
        ' on return; index 1, for example, gives "CONVERT(DATE, DT_EMISSAO)".
        Dim response = "CONVERT(DATE, "

        ' Indexes 0, 1 and 2 map to entry, emission and registration dates; any other index adds
        ' no column name.
        Select Case comboIndex
            Case 0
                response &= "DT_ENTRADA"
                Exit Select
            Case 1
                response &= "DT_EMISSAO"
                Exit Select
            Case 2
                response &= "DT_CADASTRO"
                Exit Select
        End Select

        Return String.Format("{0})", response)
    End Function

    'Mantém apenas dígitos, separadores e espaços na lista de códigos '
    Private Function Somente_Codigos(ByVal Texto As String) As String
        ' A missing text gives an empty result rather than an exception.
        If Texto Is Nothing Then Return ""
        Dim Codigos As New System.Collections.Generic.List(Of String)
        ' Each semicolon-separated part keeps only its digits and whitespace; "12; 7a;x" yields
        ' the parts "12", " 7" and an empty one.
        For Each Parte As String In Texto.Split(";"c)
            Dim Resultado As New System.Text.StringBuilder
            For Each Caractere As Char In Parte
                If Char.IsDigit(Caractere) OrElse Char.IsWhiteSpace(Caractere) Then Resultado.Append(Caractere)
            Next
            ' Parts left empty after trimming are dropped, so "1;;2" becomes "1;2" and no "CD_X =
            ' " term is left without a value.
            If Trim(Resultado.ToString()) <> "" Then Codigos.Add(Resultado.ToString())
        Next
        ' When nothing usable remains, "NULL" is returned, so the filter reads "CD_X = NULL",
        ' which under standard SQL null comparison matches no rows instead of breaking the
        ' statement.
        If Codigos.Count = 0 Then Return "NULL"
        ' Rejoining with ";" keeps the format the callers expect, since they replace each ";" with
        ' an OR clause.
        Return String.Join(";", Codigos)
    End Function
End Class
