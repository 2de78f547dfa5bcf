' Produces two purchasing reports, purchase requests and purchase orders, for this form. Each
' report method checks the date range, builds a SQL WHERE clause from the filter fields that are
' filled in, and replaces the current user's rows in a temporary table with rows from a reporting
' view. It then calls Relatorio only if rows were found. The temporary tables are shared between
' users and partitioned by CD_USUARIO = Codigo_Usuario, so each run deletes that user's rows
' before inserting. Status text on frm_Principal is followed by DoEvents so the message repaints
' before each long SQL step.
Imports System.Reflection
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Math
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Purchase-request report: validates the dates, filters SRE_REL_COMPRAS_SOLICITACAO into
    ''' TMP_COMPRAS_SOLICITACAO for the current user, and optionally removes requests based on the
    ''' transfer search view.
    ''' </summary>
    Private Sub Solicitacao()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' All date checks run before Verifica_ErrorProvider is consulted, so every invalid
            ' field is flagged in one pass rather than one at a time.
            If Not (IsDate(txt_DtInicial.Text)) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not (IsDate(txt_DtFinal.Text)) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The CType conversions in the comparison only run once both texts are valid dates,
            ' because converting invalid text would throw.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CType(txt_DtFinal.Text, Date) < CType(txt_DtInicial.Text, Date) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' A True result stops here, before Loading_Inicia, so no loading state is started and
            ' no SQL runs.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Loading_Inicia(False)

            Dim condicao As String
            condicao = "(CD_SOLICITACAO > 0)"
            ' Dates are re-emitted as yyyy-MM-dd text whatever the user's input format, so SQL
            ' Server parses them independently of its language settings; BETWEEN includes both
            ' ends.
            condicao += " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CType(txt_DtInicial.Text, Date), "yyyy-MM-dd") & "', 102) AND " & _
                        "CONVERT(DATETIME, '" & Format(CType(txt_DtFinal.Text, Date), "yyyy-MM-dd") & "', 102))"

            ' Each filled field adds "AND (column = n OR ...)" and an empty field adds nothing. A
            ' non-numeric code makes Filtro_Codigos throw, which lands in the Catch below.
            If Trim(ed_Empresa.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
            End If

            If Trim(ed_Filial.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
            End If

            If Trim(txt_Produto.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_MATERIAL", txt_Produto.Text)
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_SUBGRUPO", txt_SubGrupo.Text)
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_GRUPO", txt_Grupo.Text)
            End If

            If Trim(txt_Status.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_STATUS", txt_Status.Text)
            End If

            If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_LOCALIZACAO_ESTOQUE_CADASTRO", txt_Localizacao_Estoque_Cadastro.Text)
            End If

            If Not String.IsNullOrEmpty(Trim(txt_Departamento.Text)) Then
                condicao += " AND " + Filtro_Codigos("CD_DEPARTAMENTO", txt_Departamento.Text)
            End If

            'Limpando Tabelas
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only this user's rows are removed, so other users' report data survives and a rerun
            ' does not duplicate rows.
            CnBanco.Execute("DELETE FROM DBO.TMP_COMPRAS_SOLICITACAO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Solicitação."
            Application.DoEvents()

            ' INSERT ... SELECT stamps every copied row with Codigo_Usuario as its first column;
            ' the insert and select column lists must stay in the same order.
            CnBanco.Execute("INSERT INTO DBO.TMP_COMPRAS_SOLICITACAO(CD_USUARIO,          CD_SOLICITACAO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_FILIAL_ORIGEM, CD_FILIAL_DESTINO, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_QUANTIDADE, NR_QUANTIDADE_VENDIDA, NR_QUANTIDADE_ENVIADA, DT_ENVIO) " & _
                            "SELECT " & vbTab & vbTab & vbTab & "                 " & Codigo_Usuario & " , CD_SOLICITACAO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_FILIAL_ORIGEM, CD_FILIAL_DESTINO, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, NR_QUANTIDADE, NR_QUANTIDADE_VENDIDA, NR_QUANTIDADE_ENVIADA, DT_ENVIO " & _
                            "FROM DBO.SRE_REL_COMPRAS_SOLICITACAO " & _
                            "WHERE (" & condicao & ")")

            ' Index 1 drops requests whose code appears as CD_SOLICITACAO_TRF in the transfer
            ' search view. Index 2 drops those appearing there as CD_SOLICITACAO. Any other index
            ' keeps every row. Both deletes are limited to this user.
            Select Case cmb_Opcoes_Solicitacao_TRF.SelectedIndex
                Case 1
                    frm_Principal.st_Status.Text = "Aguarde... Filtrando Dados NF Geradas."
                    Application.DoEvents()
                    CnBanco.Execute("DELETE FROM DBO.TMP_COMPRAS_SOLICITACAO " & _
                                    "WHERE CD_SOLICITACAO IN(SELECT CD_SOLICITACAO_TRF FROM DBO.SRE_COMPRAS_SOLICITACAO_TRANSFERENCIAS_PESQUISA) AND CD_USUARIO = " & Codigo_Usuario)
                Case 2
                    frm_Principal.st_Status.Text = "Aguarde... Filtrando Dados NF não Geradas."
                    Application.DoEvents()
                    CnBanco.Execute("DELETE FROM DBO.TMP_COMPRAS_SOLICITACAO " & _
                                    "WHERE CD_SOLICITACAO IN(SELECT CD_SOLICITACAO FROM DBO.SRE_COMPRAS_SOLICITACAO_TRANSFERENCIAS_PESQUISA) AND CD_USUARIO = " & Codigo_Usuario)
            End Select

            condicao = String.Empty

            Loading_Fim(False)

            ' With no rows the method leaves before Relatorio, and the status text is not set to
            ' "Pronto."
            If Busca_RecordCount("TMP_COMPRAS_SOLICITACAO", "CD_USUARIO = " & Codigo_Usuario) = False Then
                Exit Sub
            End If

            ' Relatorio
            Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The current method's name is taken by reflection and appended to the message, so
            ' Trata_Erros can tell which report failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Purchase-order report built the same way as Solicitacao, with more filters. Its date range
    ''' can apply to either the emission date or the expected delivery date.
    ''' </summary>
    Private Sub Ordem_Compra()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            If Not (IsDate(txt_DtInicial.Text)) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not (IsDate(txt_DtFinal.Text)) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CType(txt_DtFinal.Text, Date) < CType(txt_DtInicial.Text, Date) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Loading_Inicia(False)

            Dim condicao As String
            condicao = "(CD_ORDEM_COMPRA > 0)"
            ' Index 0 compares DT_EMISSAO converted with style 23, which is yyyy-mm-dd text,
            ' against the formatted strings. Equal-width yyyy-MM-dd text sorts like the dates and
            ' drops the time, so the final day counts in full. Converting a string literal to
            ' VARCHAR ignores style 102 and leaves the text unchanged.
            If cmb_Data_Filtrar.SelectedIndex = 0 Then
                condicao += " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Format(CType(txt_DtInicial.Text, Date), "yyyy-MM-dd") & "', 102) AND " & _
                           "CONVERT(VARCHAR, '" & Format(CType(txt_DtFinal.Text, Date), "yyyy-MM-dd") & "', 102))"
            Else
                ' Any other index filters DT_ENTREGA_PREVISTA as a DATETIME range instead.
                condicao += " AND (DT_ENTREGA_PREVISTA BETWEEN CONVERT(DATETIME, '" & Format(CType(txt_DtInicial.Text, Date), "yyyy-MM-dd") & "', 102) AND " & _
                           "CONVERT(DATETIME, '" & Format(CType(txt_DtFinal.Text, Date), "yyyy-MM-dd") & "', 102))"
            End If

            If Trim(ed_Empresa.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text)
            End If

            If Trim(ed_Filial.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_FILIAL", ed_Filial.Text)
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_ENTIDADE", txt_Entidade.Text)
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_CARTEIRA", txt_Carteira.Text)
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text)
            End If

            If Trim(txt_Transportador.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_TRANSPORTADOR", txt_Transportador.Text)
            End If

            If Trim(txt_Produto.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_MATERIAL", txt_Produto.Text)
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_SUBGRUPO", txt_SubGrupo.Text)
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_GRUPO", txt_Grupo.Text)
            End If

            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text)
            End If

            If Trim(txt_Status.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_STATUS", txt_Status.Text)
            End If

            If Trim(txt_PrEntrega.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_PRAZO_ENTREGA", txt_PrEntrega.Text)
            End If

            If Trim(txt_Centro_Custo.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_CENTRO_CUSTO", txt_Centro_Custo.Text)
            End If

            If Trim(txt_Usuario.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_USUARIO", txt_Usuario.Text)
            End If

            If Trim(txt_Comprador.Text) <> "" Then
                ' Buyer names are text, not codes, so they are quoted here rather than passed to
                ' Filtro_Codigos. Quotes are doubled and each ";" starts a new OR branch. For
                ' example, "Ana;Rui" becomes (DS_COMPRADOR = 'Ana' OR DS_COMPRADOR = 'Rui').
                ' Entries are not trimmed, so "Ana; Rui" compares against ' Rui' with its leading
                ' space.
                condicao += " AND (DS_COMPRADOR = '" + Replace(Replace(txt_Comprador.Text, "'", "''"), ";", "' OR DS_COMPRADOR = '") + "')"
            End If

            If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_LOCALIZACAO_ESTOQUE_CADASTRO", txt_Localizacao_Estoque_Cadastro.Text)
            End If

            If Trim(txt_Tipo_Item.Text) <> "" Then
                ' Item types are matched as quoted strings using the same doubling and ";"
                ' splitting as the buyer filter.
                condicao += " AND (CD_TIPO_ITEM = '" + Replace(Replace(txt_Tipo_Item.Text, "'", "''"), ";", "' OR CD_TIPO_ITEM = '") + "')"
            End If

            If Trim(txt_Ordem_Servico.Text) <> "" Then
                condicao += " AND " + Filtro_Codigos("CD_ORDEM_SERVICO", txt_Ordem_Servico.Text)
            End If

            If Not String.IsNullOrEmpty(Trim(txt_Departamento.Text)) Then
                ' String.Format yields the same text as the += appends above.
                condicao = String.Format("{0} AND {1}", condicao, Filtro_Codigos("CD_DEPARTAMENTO", txt_Departamento.Text))
            End If

            'Limpando Tabelas
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            CnBanco.Execute("DELETE FROM DBO.TMP_COMPRAS_ORDEM_COMPRA WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Ordens de Compra."
            Application.DoEvents()

            ' Unlike the layout-specific insert below, this one also copies CD_DEPARTAMENTO.
            CnBanco.Execute("INSERT INTO DBO.TMP_COMPRAS_ORDEM_COMPRA(CD_USUARIO,          CD_ORDEM_COMPRA, CD_STATUS, CD_ITEM, CD_CENTRO_CUSTO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_ENTIDADE, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, DT_RECEBIMENTO, DT_ENTREGA_PREVISTA, NR_QUANTIDADE, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO, VL_TOTAL, VL_FRETE, CD_DEPARTAMENTO) " & _
                            "SELECT " & vbTab & vbTab & vbTab & "                  " & Codigo_Usuario & " , CD_ORDEM_COMPRA, CD_STATUS, CD_ITEM, CD_CENTRO_CUSTO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_ENTIDADE, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, DT_RECEBIMENTO, DT_ENTREGA_PREVISTA, NR_QUANTIDADE, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO, VL_TOTAL, VL_FRETE, CD_DEPARTAMENTO " & _
                            "FROM DBO.SRE_REL_COMPRAS_ORDEM_COMPRA " & _
                            "WHERE (" & condicao & ")")

            ' The match is on the combo's exact display text. For "Controle Parcial Compras", rows
            ' from a second view are appended with the same WHERE clause, so that view must expose
            ' every filtered column. Its column list leaves CD_DEPARTAMENTO unset on those rows.
            Select Case cmb_Layout.Text
                Case "Controle Parcial Compras"
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados - Controle Parcial."
                    Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_COMPRAS_ORDEM_COMPRA(CD_USUARIO,          CD_ORDEM_COMPRA, CD_STATUS, CD_ITEM, CD_CENTRO_CUSTO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_ENTIDADE, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, DT_RECEBIMENTO, DT_ENTREGA_PREVISTA, NR_QUANTIDADE, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO, VL_TOTAL, VL_FRETE) " & _
                                    "SELECT " & vbTab & vbTab & vbTab & "                  " & Codigo_Usuario & " , CD_ORDEM_COMPRA, CD_STATUS, CD_ITEM, CD_CENTRO_CUSTO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_ENTIDADE, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, DT_RECEBIMENTO, DT_ENTREGA_PREVISTA, NR_QUANTIDADE, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO, VL_TOTAL, VL_FRETE " & _
                                    "FROM DBO.SRE_REL_COMPRAS_ORDEM_COMPRA_ITENS_COMPRAS " & _
                                    "WHERE (" & condicao & ")")
            End Select

            condicao = String.Empty

            Loading_Fim(False)

            ' Rows from either insert count here, so the report runs if either view matched.
            If Busca_RecordCount("TMP_COMPRAS_ORDEM_COMPRA", "CD_USUARIO = " & Codigo_Usuario) = False Then
                Exit Sub
            End If

            ' Relatorio
            Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Turns a ";"-separated code list into a parenthesised OR group. For example, ("CD_FILIAL",
    ''' "3; 7") gives "(CD_FILIAL = 3 OR CD_FILIAL = 7)". Only parsed numbers reach the SQL, so the
    ''' field text itself never enters the query. An empty segment, such as from a trailing ";",
    ''' fails TryParse and throws FormatException. It is Shared because it uses no form state.
    ''' </summary>
    Private Shared Function Filtro_Codigos(ByVal campo As String, ByVal valores As String) As String
        Dim itens As New System.Collections.Generic.List(Of String)
        For Each valor As String In valores.Split(";"c)
            Dim codigo As Long
            If Not Long.TryParse(Trim(valor), codigo) Then
                Throw New FormatException("Código inválido em " & campo & ": " & valor)
            End If
            ' The invariant culture fixes how the number is written, for example the minus sign,
            ' whatever the machine's regional settings.
            itens.Add(campo & " = " & codigo.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return "(" & String.Join(" OR ", itens) & ")"
    End Function
End Class
