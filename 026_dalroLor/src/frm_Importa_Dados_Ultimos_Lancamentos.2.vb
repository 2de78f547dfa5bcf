' Lists the latest quote or order lines, service and product items alike, for the chosen customer
' and optional filters, and hands off to a per-caller generation routine. The string
' frm_Detalhamento steers every branch: it picks the customer column filtered on, the pair of
' views queried and the routine Gerar_Lancamento calls. Carrega_Configuracoes_Filial reads branch
' settings that format the quantity column. Pesquisar validates the fields and builds one filter
' string used by both halves of a UNION query. It fills Ds_Pesquisa and binds it to the grid and
' navigator through Bs_Pesquisa. Each routine reports exceptions through Trata_Erros instead of
' letting them escape.
Imports ADODB
Imports Mivorio.Empresarial.BD.ConexaoBd
Imports Mivorio.Empresarial.Bibliotecas
Imports System.Globalization
Imports System.Math

Partial Public Class frm_Importa_Dados_Ultimos_Lancamentos
    Inherits System.Windows.Forms.Form

#Region "Variaveis Locais"

    ' Texto é nome da Venda Produto, verdadeiro Pega do Cadastro do Produto Texto é nome da Venda do Produto, Falso Pega do Cadastro de Requisito.

    ' Numero de Casas Decimais Definido em Parametros para Quantidades.

    ' Recebe o Formulário Detalhamento.

#End Region

#Region "Variaveis Data Set Locais"

    ' Data Set de Pesquisa.

#End Region

#Region "Variaveis Binding Source Locais"

    ' Binding de Pesquisa.

#End Region

#Region "Procedures Locais"

    ''' <summary>
    ''' Carrega Configurações Filial e Atualiza Variaveis Locais.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Carrega_Configuracoes_Filial()

        ' Trata Erros.
        Try

            ' Mensagem de Status.
            st_Pesquisa.Text = "Aguarde... Carregando Configurações Filial."
            ' DoEvents lets the status bar repaint before the blocking database call, so the
            ' waiting message is actually seen.
            Application.DoEvents()

            ' Cria Objetos.
            Dim Rst_Filial As New ADODB.Recordset
            ' The filial and company codes are concatenated into the WHERE clause, so at most the
            ' single configuration row of the current branch is expected back.
            Dim SQL As String = ""

            ' Recupera Dados.
            With Rst_Filial

                ' The client-side cursor matters because RecordCount is then the real row count; a
                ' server-side forward-only ADO cursor reports -1, and the RecordCount test below
                ' would never pass.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Busca Registros.
                SQL = "SELECT X_NOME_VENDA_MATERIAIS, NR_CASAS_DECIMAIS_QUANTIDADES FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                ' Abre Registros.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Filial, SQL)
                SQL = String.Empty

                ' Verifica Existencia de Registros.
                If .RecordCount > 0 Then

                    ' Verifica Preferencia de Exibicao de Nome Produtos.
                    If .Fields("X_NOME_VENDA_MATERIAIS").Value = True Then
                        ' When the flag is set, product names come from the sale-name field of the
                        ' product register instead of the requisite register.
                        X_Nome_Venda_Produto = True
                    Else
                        X_Nome_Venda_Produto = False
                    End If

                    ' Pega Casas Decimais Quantidades.
                    Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value

                    ' Verifica Casas Decimais Parametro.
                    If Numero_Casas_Decimais_Quantidade > 0 Then
                        ' The column format becomes "n" plus the decimal count, e.g. 3 gives "n3"
                        ' so 12.5 shows as 12.500 with group separators; a zero or negative count
                        ' leaves the designer format untouched.
                        dgv_Pesquisa.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                    End If

                Else
                    ' With no configuration row the name flag falls back to False, while the
                    ' decimal count keeps whatever value it already had.
                    X_Nome_Venda_Produto = False
                End If

                ' Fecha Objeto.
                .Close()

            End With

            ' Destroi Objeto.
            Rst_Filial = Nothing

            ' Mensagem de Status.
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            ' The method name is appended to the message so the error handler can tell which
            ' routine failed; the form name is passed alongside.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Carrega Imagens Botoes.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Carrega_Imagens()

        ' Trata Erros.
        Try

            ' Carrega Imagens Botões.
            Nav_Bar.ImageList = frm_Principal.img_Menus
            ' The indexes point into the main form's shared menu image list, so reordering that
            ' list changes these button images too.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Pesquisar.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Pesquisar()

        ' Trata Erros.
        Try

            ' Limpa Provider.
            frm_Principal.ErrorProvider.Clear()

            ' Verificações dos Campos.
            If Not IsNumeric(txt_Entidade.Text) Then
                ' Errors are only flagged here, not returned, so every invalid field gets marked
                ' before the single check further down decides whether to stop.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Valida DATAS Finais com menor Data Inicial.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then

                ' The order check runs only when both boxes parse as dates; a single filled date
                ' neither fails validation nor filters the period.
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final não pode ser inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If

            End If

            ' Verifica Erros antes de Continuar.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Any flag raised above stops the search here, before the dataset is cleared, so
                ' the previous results stay on screen.
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Limpa DataSet.
            Ds_Pesquisa.Clear()

            ' Cria Objetos.
            Bs_Pesquisa = New BindingSource
            ' An empty Sql string is later used as the signal that the caller form has no query
            ' defined.
            Dim Sql As String = ""

            ' The filter starts as "(CD_MATERIAL > 0)" so every later condition can simply be
            ' appended with " AND ".
            Dim X_Filtro_Sql As String = ""

            ' Recupera Dados.
            With Ds_Pesquisa

                ' Inclui Filtro de Parâmetros Chave Primária.
                X_Filtro_Sql = "(CD_MATERIAL > 0)"

                ' Inclui Filtro de Período.
                If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                    ' Dates typed in the local format are rewritten in year-month-day order before
                    ' reaching CONVERT, so the server does not depend on the desktop date format;
                    ' BETWEEN includes both limits.
                    X_Filtro_Sql = X_Filtro_Sql & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CType(txt_DtInicial.Text, Date), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CType(txt_DtFinal.Text, Date), "yyyy-MM-dd") & "', 102))"
                End If

                ' The customer filter must use the source column name: quote views hold
                ' CD_ENTIDADE, which the query only later aliases as CD_CLIENTE, while order views
                ' already hold CD_CLIENTE.
                Select Case frm_Detalhamento

                    Case "frm_Orcamentos", "frm_Orcamentos_Balcao"

                        If IsNumeric(txt_Entidade.Text) Then
                            ' The text is already known to be numeric from the validation above,
                            ' so for the listed callers a customer condition is always added.
                            X_Filtro_Sql = X_Filtro_Sql & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
                        End If

                    Case "frm_Pedidos", "frm_Pedidos_Balcao", "frm_Pedidos_Rapido"

                        If IsNumeric(txt_Entidade.Text) Then
                            X_Filtro_Sql = X_Filtro_Sql & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
                        End If

                End Select

                ' Each optional code box adds its condition only when its text is numeric; blank
                ' or non-numeric boxes are silently ignored.
                If IsNumeric(txt_Carteira.Text) Then
                    X_Filtro_Sql = X_Filtro_Sql & " AND (CD_CARTEIRA = " & txt_Carteira.Text & ")"
                End If

                If IsNumeric(txt_FrPagto.Text) Then
                    X_Filtro_Sql = X_Filtro_Sql & " AND (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")"
                End If

                If IsNumeric(txt_Transportador.Text) Then
                    X_Filtro_Sql = X_Filtro_Sql & " AND (CD_TRANSPORTADOR = " & txt_Transportador.Text & ")"
                End If

                If IsNumeric(txt_Vendedor.Text) Then
                    X_Filtro_Sql = X_Filtro_Sql & " AND (CD_VENDEDOR = " & txt_Vendedor.Text & ")"
                End If

                If IsNumeric(txt_Vendedor.Text) Then
                    X_Filtro_Sql = X_Filtro_Sql & " AND (CD_VENDEDOR = " & txt_Vendedor.Text & ")"
                End If

                ' Several product codes may be typed separated by semicolons, and they become one
                ' OR group inside parentheses so the group stays bound to the surrounding AND
                ' chain.
                If Not Trim(txt_Produto.Text) = "" Then
                    ' Aceita Somente Códigos Numéricos de Produto.
                    Dim Codigos_Produto As New List(Of String)
                    For Each Codigo_Produto As String In Split(txt_Produto.Text, ";")
                        If IsNumeric(Codigo_Produto) Then
                            ' CDec followed by invariant ToString writes each code with a period
                            ' as decimal separator whatever the desktop culture.
                            Codigos_Produto.Add(CDec(Codigo_Produto).ToString(CultureInfo.InvariantCulture))
                        Else
                            ' A non-numeric entry becomes 0, which keeps the OR list well formed
                            ' and cannot match because the filter already demands CD_MATERIAL > 0.
                            ' Example: "12;ab;7" yields (CD_MATERIAL = 12 OR CD_MATERIAL = 0 OR
                            ' CD_MATERIAL = 7).
                            Codigos_Produto.Add("0")
                        End If
                    Next
                    ' Join places the separator only between entries, so a single code gives just
                    ' (CD_MATERIAL = 12).
                    X_Filtro_Sql = X_Filtro_Sql & " AND (CD_MATERIAL = " & Join(Codigos_Produto.ToArray(), " OR CD_MATERIAL = ") & ")"
                End If

                ' Acerta Filtro Geral:
                X_Filtro_Sql = Filtro_Binding_Source_Pesquisa(X_Filtro_Sql)

                ' Seleciona Itens:
                Select Case frm_Detalhamento

                    ' The view name stored in Ds_Tabela_Pesquisa is reused as the dataset table
                    ' name when the results are fetched and bound below.
                    Case "frm_Orcamentos", "frm_Orcamentos_Balcao"

                        Ds_Tabela_Pesquisa = "SEL_ORCAMENTOS_ITENS_PESQUISA_SIMPLIFICADA"
                        Ds_Tabela_Pesquisa_Servico = "SEL_ORCAMENTOS_SERVICOS_PESQUISA_SIMPLIFICADA"

                        ' The service half zeroes every tax column and sets X_SERVICO to 1, while
                        ' the product half reads the real tax columns with X_SERVICO 0. Both
                        ' halves must list the same columns in the same order for the UNION to
                        ' line up. UNION also drops fully identical rows, and the final ORDER BY
                        ' sorts the combined result newest emission first.
                        Sql = "SELECT" & _
                              " CD_ORcAMENTO AS CD_LANCAMENTO," & _
                              " CD_ENTIDADE AS CD_CLIENTE," & _
                              " DS_ENTIDADE AS DS_CLIENTE," & _
                              " CD_CARTEIRA," & _
                              " CD_FORMA_PAGAMENTO," & _
                              " CD_TRANSPORTADOR," & _
                              " CD_VENDEDOR," & _
                              " DT_EMISSAO," & _
                              " CD_IDENTIFICACAO," & _
                              " CD_MATERIAL," & _
                              " DS_MATERIAL," & _
                              " CD_CME," & _
                              " DS_CME," & _
                              " DS_UNIDADE," & _
                              " NR_QUANTIDADE," & _
                              " VL_UNITARIO," & _
                              " VL_TOTAL," & _
                              " NR_PERCENTUAL_RED_ICMS," & _
                              " AL_ICMS_DENTRO_UF," & _
                              " NR_MARGEM_SITUACAO_TRIBUTARIA," & _
                              " NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES," & _
                              " 0 AS AL_ICMS," & _
                              " 0 AS Al_ICMS_SUBST," & _
                              " 0 AS AL_MARGEM_SUBST," & _
                              " 0 AS AL_IPI," & _
                              " 0 AS PR_REDUCAO," & _
                              " 0 AS PR_REDUCAO_ST," & _
                              " X_ATIVO," & _
                              " 1 AS X_SERVICO," & _
                              " 0 AS X_GERAR" & _
                              " FROM DBO." & Ds_Tabela_Pesquisa_Servico & _
                              " WHERE (" & X_Filtro_Sql & ")" & _
                              " UNION SELECT" & _
                              " CD_ORcAMENTO AS CD_LANCAMENTO," & _
                              " CD_ENTIDADE AS CD_CLIENTE," & _
                              " DS_ENTIDADE AS DS_CLIENTE," & _
                              " CD_CARTEIRA," & _
                              " CD_FORMA_PAGAMENTO," & _
                              " CD_TRANSPORTADOR," & _
                              " CD_VENDEDOR," & _
                              " DT_EMISSAO," & _
                              " CD_IDENTIFICACAO," & _
                              " CD_MATERIAL," & _
                              " DS_MATERIAL," & _
                              " CD_CME," & _
                              " DS_CME," & _
                              " DS_UNIDADE," & _
                              " NR_QUANTIDADE," & _
                              " VL_UNITARIO," & _
                              " VL_TOTAL," & _
                              " NR_PERCENTUAL_RED_ICMS," & _
                              " AL_ICMS_DENTRO_UF," & _
                              " NR_MARGEM_SITUACAO_TRIBUTARIA," & _
                              " NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES," & _
                              " AL_ICMS," & _
                              "      Al_ICMS_SUBST," & _
                              "      AL_MARGEM_SUBST," & _
                              "      AL_IPI," & _
                              "      PR_REDUCAO," & _
                              "      PR_REDUCAO_ST," & _
                              "      X_ATIVO," & _
                              " 0 AS X_SERVICO," & _
                              " 0 AS X_GERAR" & _
                              " FROM DBO." & Ds_Tabela_Pesquisa & _
                              "         WHERE (" & X_Filtro_Sql & ") ORDER BY DT_EMISSAO DESC"

                    ' Same layout as the quote query, but the source key is CD_PEDIDO and the
                    ' views already expose CD_CLIENTE and DS_CLIENTE without aliasing.
                    Case "frm_Pedidos", "frm_Pedidos_Balcao", "frm_Pedidos_Rapido"

                        Ds_Tabela_Pesquisa = "SEL_PEDIDOS_ITENS_PESQUISA_SIMPLIFICADA"
                        Ds_Tabela_Pesquisa_Servico = "SEL_PEDIDOS_SERVICOS_PESQUISA_SIMPLIFICADA"

                        Sql = "SELECT" & _
                              " CD_PEDIDO AS CD_LANCAMENTO," & _
                              " CD_CLIENTE," & _
                              " DS_CLIENTE," & _
                              " CD_CARTEIRA," & _
                              " CD_FORMA_PAGAMENTO," & _
                              " CD_TRANSPORTADOR," & _
                              " CD_VENDEDOR," & _
                              " DT_EMISSAO," & _
                              " CD_IDENTIFICACAO," & _
                              " CD_MATERIAL," & _
                              " DS_MATERIAL," & _
                              " CD_CME," & _
                              " DS_CME," & _
                              " DS_UNIDADE," & _
                              " NR_QUANTIDADE," & _
                              " VL_UNITARIO," & _
                              " VL_TOTAL," & _
                              " NR_PERCENTUAL_RED_ICMS," & _
                              " AL_ICMS_DENTRO_UF," & _
                              " NR_MARGEM_SITUACAO_TRIBUTARIA," & _
                              " NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES," & _
                              " 0 AS AL_ICMS," & _
                              " 0 AS Al_ICMS_SUBST," & _
                              " 0 AS AL_MARGEM_SUBST," & _
                              " 0 AS AL_IPI," & _
                              " 0 AS PR_REDUCAO," & _
                              " 0 AS PR_REDUCAO_ST," & _
                              " X_ATIVO," & _
                              " 1 AS X_SERVICO," & _
                              " 0 AS X_GERAR" & _
                              " FROM DBO." & Ds_Tabela_Pesquisa_Servico & _
                              " WHERE (" & X_Filtro_Sql & ")" & _
                              " UNION SELECT" & _
                              " CD_PEDIDO AS CD_LANCAMENTO," & _
                              " CD_CLIENTE," & _
                              " DS_CLIENTE," & _
                              " CD_CARTEIRA," & _
                              " CD_FORMA_PAGAMENTO," & _
                              " CD_TRANSPORTADOR," & _
                              " CD_VENDEDOR," & _
                              " DT_EMISSAO," & _
                              " CD_IDENTIFICACAO," & _
                              " CD_MATERIAL," & _
                              " DS_MATERIAL," & _
                              " CD_CME," & _
                              " DS_CME," & _
                              " DS_UNIDADE," & _
                              " NR_QUANTIDADE," & _
                              " VL_UNITARIO," & _
                              " VL_TOTAL," & _
                              " NR_PERCENTUAL_RED_ICMS," & _
                              " AL_ICMS_DENTRO_UF," & _
                              " NR_MARGEM_SITUACAO_TRIBUTARIA," & _
                              " NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES," & _
                              " AL_ICMS," & _
                              "      Al_ICMS_SUBST," & _
                              "      AL_MARGEM_SUBST," & _
                              "      AL_IPI," & _
                              "      PR_REDUCAO," & _
                              "      PR_REDUCAO_ST," & _
                              "      X_ATIVO," & _
                              " 0 AS X_SERVICO," & _
                              " 0 AS X_GERAR" & _
                              " FROM DBO." & Ds_Tabela_Pesquisa & _
                              "         WHERE (" & X_Filtro_Sql & ") ORDER BY DT_EMISSAO DESC"

                    ' For these two callers no query is built, so Sql stays empty and the search
                    ' leaves early at the check below.
                    Case "frm_Outras_Notas"

                    Case "frm_Notas_Faturamento"

                End Select

                ' Verifica SQL.
                If Trim(Sql) = "" Then
                    ' This exit comes after the BindingSource was replaced but before it is bound,
                    ' so the grid keeps its previous binding.
                    Exit Sub
                End If

                ' Mensagem de Status.
                st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
                ' DoEvents lets the search message repaint before the loading indicator starts and
                ' the query runs.
                Application.DoEvents()

                ' Inicia Processo.
                Loading_Inicia(False)

                ' Busca Dados no Banco.
                Set_Data_Pesquisa(Sql, Ds_Pesquisa, Ds_Tabela_Pesquisa, 0)

                ' Altera Binding.
                Bs_Pesquisa.DataSource = Ds_Pesquisa
                ' The table is looked up by the same name passed to Set_Data_Pesquisa, so those
                ' two names must stay identical.
                Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables(Ds_Tabela_Pesquisa).TableName
                ' The navigator and grid share one BindingSource, so moving in either keeps both
                ' on the same row.
                Nav_Bar.BindingSource = Bs_Pesquisa
                dgv_Pesquisa.DataSource = Bs_Pesquisa

                ' Testa Retornos e Exibe Mensagens.
                If dgv_Pesquisa.RowCount = 0 Then

                    ' Mensagem de Nenhum Registro Localizado.
                    MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)

                Else

                    ' Foco no Grid.
                    dgv_Pesquisa.Focus()

                    ' Foca Data Inicial.
                    If txt_DtInicial.Enabled = True Then
                        ' The grid is focused first and focus then moves to the start date when
                        ' that box is enabled, so the date box ends up holding focus.
                        txt_DtInicial.Focus()
                    End If

                    ' Move para Coluna de Quantidade.
                    If dgv_Pesquisa.Columns("NR_QUANTIDADE").Visible = True Then
                        ' With results and a visible quantity column, the grid's current cell is
                        ' placed on the quantity of the first row, which is the newest emission
                        ' given the ORDER BY.
                        dgv_Pesquisa.CurrentCell = dgv_Pesquisa("NR_QUANTIDADE", 0)
                    End If

                End If

                ' Finaliza Processo.
                Loading_Fim(False)

            End With
            ' The strings are cleared only on the normal path; early exits and exceptions skip
            ' this.
            Sql = String.Empty
            X_Filtro_Sql = String.Empty

            ' Mensagem de Status.
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Gerar Lançamento.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Gerar_Lancamento()

        ' Trata Erros.
        Try

            ' Seleciona Lancamento:
            Select Case frm_Detalhamento

                ' Quote callers go to the quote routine; the caller names must match those used in
                ' Pesquisar, or a search may succeed with nothing generated.
                Case "frm_Orcamentos", "frm_Orcamentos_Balcao"

                    Gerar_Orcamento()

                ' Order callers, including the counter and quick variants, share one generation
                ' routine.
                Case "frm_Pedidos", "frm_Pedidos_Balcao", "frm_Pedidos_Rapido"

                    Gerar_Pedido()

                ' These callers do nothing here, matching Pesquisar, which builds no query for
                ' them.
                Case "frm_Outras_Notas"

                Case "frm_Notas_Faturamento"

            End Select

        Catch ex As Exception
            ' Exceptions from the called generator are caught and reported here, tagged with this
            ' dispatcher's name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
