' Builds the purchase-quotation report for the current user. Cotacao checks the date range through
' the main form's ErrorProvider, then turns that range and each filled filter box into a SQL WHERE
' clause. It deletes the user's old rows in TMP_COMPRAS_COTACAO and copies matching rows from
' SRE_REL_COMPRAS_COTACAO into it, tagged with Codigo_Usuario. Relatorio runs only when
' Busca_RecordCount accepts those rows, and frm_Principal's status bar shows each stage.
Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    Private Sub Cotacao()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status bar repaint before the synchronous work that follows.
            Application.DoEvents()


            If Not IsDate(txt_DtInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The order check runs only when both boxes parse as dates, so CDate is never called
            ' on invalid text here.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' All field errors are set first so they show together; if any remain, no database
            ' work is done.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Loading_Inicia(False)

            Dim Filtros As String
            Filtros = "(CD_COTACAO > 0)"
            ' Dates are written as yyyy-MM-dd text, and SQL Server style 102 reads them as
            ' yyyy.mm.dd, so the query does not depend on the client's date format.
            Filtros = Filtros & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, " & "'" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, " & "'" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            If Trim(ed_Empresa.Text) <> "" Then
                Filtros = Filtros & " AND (" & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text) & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                Filtros = Filtros & " AND (" & Filtro_Codigos("CD_FILIAL", ed_Filial.Text) & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Filtros = Filtros & " AND (" & Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text) & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                Filtros = Filtros & " AND (" & Filtro_Codigos("CD_CARTEIRA", txt_Carteira.Text) & ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                Filtros = Filtros & " AND (" & Filtro_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text) & ")"
            End If

            If Trim(txt_Produto.Text) <> "" Then
                Filtros = Filtros & " AND (" & Filtro_Codigos("CD_MATERIAL", txt_Produto.Text) & ")"
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                Filtros = Filtros & " AND (" & Filtro_Codigos("CD_SUBGRUPO", txt_SubGrupo.Text) & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                Filtros = Filtros & " AND (" & Filtro_Codigos("CD_GRUPO", txt_Grupo.Text) & ")"
            End If

            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                Filtros = Filtros & " AND (" & Filtro_Codigos("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text) & ")"
            End If

            If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
                Filtros = Filtros & " AND (" & Filtro_Codigos("CD_LOCALIZACAO_ESTOQUE_CADASTRO", txt_Localizacao_Estoque_Cadastro.Text) & ")"
            End If

            If Trim(txt_Comprador.Text) <> "" Then
                ' Quotes are doubled and each semicolon starts a new OR term, so "Ana;Bia" becomes
                ' DS_COMPRADOR = 'Ana' OR DS_COMPRADOR = 'Bia'.
                Filtros = Filtros & " AND (DS_COMPRADOR = " & "'" & Replace(Replace(txt_Comprador.Text, "'", "''"), ";", "' OR DS_COMPRADOR = '") & "'" & ")"
            End If

            If Trim(txt_Solicitacao.Text) <> "" Then
                Filtros = Filtros & " AND (" & Filtro_Codigos("CD_SOLICITACAO", txt_Solicitacao.Text) & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only the current user's rows are cleared, so other users' rows stay in the shared
            ' table and this user's report never mixes in an earlier run.
            CnBanco.Execute("DELETE FROM DBO.TMP_COMPRAS_COTACAO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Cotação."
            Application.DoEvents()

            ' The user code is written as a constant first column, and CD_ENTIDADE from the source
            ' fills CD_FORNECEDOR.
            CnBanco.Execute("INSERT INTO DBO.TMP_COMPRAS_COTACAO(CD_USUARIO,          CD_COTACAO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, VL_ICMS_SUBST, VL_PIS, VL_COFINS, VL_IPI, VL_FRETE, VL_OUTRAS) " & _
                            "SELECT " & vbTab & vbTab & vbTab & "             " & Codigo_Usuario & " , CD_COTACAO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_ENTIDADE  , CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, VL_ICMS_SUBST, VL_PIS, VL_COFINS, VL_IPI, VL_FRETE, VL_OUTRAS " & _
                            "FROM DBO.SRE_REL_COMPRAS_COTACAO " & _
                            "WHERE (" & Filtros & ")")

            Filtros = String.Empty

            Loading_Fim(False)

            ' When Busca_RecordCount returns False, the method ends before the report, and the
            ' status is not set to "Pronto."
            If Not Busca_RecordCount("TMP_COMPRAS_COTACAO", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub

            Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The current method's name, found by reflection, is appended so Trata_Erros can show
            ' where the error came from.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub

End Class
