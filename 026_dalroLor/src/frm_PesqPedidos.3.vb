' Builds a filter over the SEL_PEDIDOS view from several sources: the logged user's restrictions,
' the period shown on the main form, the calling form named in frm_Chamou, and the chosen search
' field and match method. It then loads the rows and binds them to the grid and navigator.
' Multi_Selecao hands the selected order codes back to the form that opened the search and closes
' this form. It does this by appending exclusions to Filtro_Importacao, filling another form's
' text box with a semicolon-joined list, or raising eventPedido. frm_Chamou decides both which
' extra filters Pesquisar adds and where Multi_Selecao sends the selection. Exclusions that
' Multi_Selecao writes into Filtro_Importacao are read back by later Pesquisar calls from import
' forms.
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio.Usuarios

Partial Public Class frm_PesqPedidos
    Inherits System.Windows.Forms.Form

#Region "Declarativos"


#End Region

#Region "Funções"
    ''' <summary>
    ''' Accumulates a WHERE body in ST_Sql as parenthesised conditions joined by AND, then runs one
    ''' SELECT over DBO.SEL_PEDIDOS with it.
    ''' </summary>
    Private Sub Pesquisar()

        Try
            ' With no caller recorded, frm_Nome takes its place before the Select Case blocks and
            ' the balcão check read frm_Chamou.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome
            Dim ST_Sql As String
            Dim dstTemp As New DataSet
            Dim bdsPesq As New BindingSource

            ' A False result from Get_Texto_Pesquisa stops here, before any filter is built or
            ' query run.
            If Not Get_Texto_Pesquisa(txt_Texto, True) Then Exit Sub

            ' Seed condition so that every later fragment can start with " AND" without checking
            ' whether it is the first.
            ST_Sql = "(CD_PEDIDO > 0)"

            '=== Limita a pesquisa dos pedidos apenas para o vendedor do pedido se a variavel de configuração do usuário estiver marcada. 
            If (X_Bloquear_Visualizar_Pedidos_Outros_Vendedores AndAlso Codigo_Usuario_Vendedor > 0) Then
                ST_Sql = ST_Sql & " AND (CD_VENDEDOR = " & Codigo_Usuario_Vendedor & ")"
            End If

            If Codigo_Usuario <> 0 Then


                Dim repUsuario As UsuarioRepositorio
                Dim usuarioLogado As Usuario
                repUsuario = New UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

                usuarioLogado = repUsuario.ObterUsuario(Integer.Parse(Codigo_Usuario))


                ' Administrators get an empty branch part, so only the company restricts them. For
                ' example, a non-admin with Codigo_Filial 3 and Codigo_Empresa 1 adds " AND
                ' (CD_FILIAL = 3) AND (CD_EMPRESA = 1)".
                ST_Sql = ST_Sql & String.Format(" {0} AND (CD_EMPRESA = {1})", If(usuarioLogado.Administrador, "", String.Format("AND (CD_FILIAL = {0})", Codigo_Filial)), Codigo_Empresa)


            End If

            ' The period text is read by position: characters 1–10 hold the start date and the
            ' text from character 14 holds the end date. If either part fails IsDate, no period
            ' filter is added at all. Both dates are rewritten as yyyy-MM-dd so the SQL text does
            ' not depend on the client's date format.
            If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                ST_Sql = ST_Sql & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
            End If

            ' Only the three import callers get the status, lost-order, client and destination
            ' filters below.
            Select Case frm_Chamou
                Case "frm_Importar_Lancamentos", "frm_Importar_Lancamentos_Faturamento", "frm_Importar_Lancamentos_Outras"
                    frm_Principal.st_Status.Text = "Buscando Status Finalização Global."
                    ' Lets the status bar repaint before the blocking lookup.
                    Application.DoEvents()
                    Dim entity_Codigo As String
                    ' Looks up the CD_STATUS flagged X_FINALIZACAO = 1. The exclusion on the next
                    ' line is added only when the returned value is numeric, so a failed lookup
                    ' leaves finalized orders in the result.
                    entity_Codigo = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                       Me.Name,
                                                       "CD_STATUS",
                                                       "TBL_STATUS_GLOBAL",
                                                       "X_FINALIZACAO = 1",
                                                       "", "")
                    If IsNumeric(entity_Codigo) Then ST_Sql = ST_Sql & " AND (CD_STATUS <> " & entity_Codigo & ")"

                    If X_Exibir_Perdidos = False Then
                        ST_Sql = ST_Sql & " AND (X_PERDIDO = 0)"
                    End If

                    ' CLng of an empty or non-numeric client box raises an error, which ends in
                    ' the Catch with no search.
                    ST_Sql = ST_Sql & " AND (CD_CLIENTE = " & CLng(frm_Importar_Lancamentos.txt_Cliente.Text) & ")"
                    ' Filtro_Importacao holds the " AND (CD_PEDIDO <> n)" pieces appended by
                    ' Multi_Selecao, so orders already imported drop out of later searches.
                    If Filtro_Importacao <> "" Then ST_Sql = ST_Sql & Filtro_Importacao

                    ' Orders with a NULL destination match both the faturamento and outras
                    ' variants. Plain frm_Importar_Lancamentos gets no destination filter.
                    Select Case frm_Chamou
                        Case "frm_Importar_Lancamentos_Faturamento"
                            ST_Sql = ST_Sql & " AND (NR_DESTINO_GERAR_NF = 0 OR NR_DESTINO_GERAR_NF IS NULL)"
                        Case "frm_Importar_Lancamentos_Outras"
                            ST_Sql = ST_Sql & " AND (NR_DESTINO_GERAR_NF = 1 OR NR_DESTINO_GERAR_NF IS NULL)"
                    End Select
            End Select

            If Trim(txt_Texto.Text) <> "" Then
                ' Doubling single quotes keeps the text inside the SQL literal; for example,
                ' O'Neil becomes O''Neil.
                Dim textoPesquisa As String = Replace(txt_Texto.Text, "'", "''")
                ' The field index picks the column. For text columns, cmb_Metodo index 0 means a
                ' prefix match (text%) and any other index means a contains match (%text%).
                Select Case cmb_Campos.SelectedIndex
                    ' Cases 0 and 3 convert the raw text with CLng, so non-numeric input raises an
                    ' error and ends in the Catch.
                    Case 0 : ST_Sql = ST_Sql & " AND (CD_PEDIDO = " & CLng(txt_Texto.Text) & ")"
                    Case 1 : If cmb_Metodo.SelectedIndex = 0 Then ST_Sql = ST_Sql & " AND (DS_VENDEDOR Like '" & textoPesquisa & "%')" Else ST_Sql = ST_Sql & " AND (DS_VENDEDOR Like '%" & textoPesquisa & "%')"
                    Case 2 : If cmb_Metodo.SelectedIndex = 0 Then ST_Sql = ST_Sql & " AND (DS_CLIENTE Like '" & textoPesquisa & "%')" Else ST_Sql = ST_Sql & " AND (DS_CLIENTE Like '%" & textoPesquisa & "%')"
                    Case 3
                        '<<Status Global>>
                        ST_Sql = ST_Sql & " AND (CD_STATUS = " & CLng(txt_Texto.Text) & ")"
                    Case 4 : If cmb_Metodo.SelectedIndex = 0 Then ST_Sql = ST_Sql & " AND (DS_CIDADE_ENTIDADE Like '" & textoPesquisa & "%')" Else ST_Sql = ST_Sql & " AND (DS_CIDADE_ENTIDADE Like '%" & textoPesquisa & "%')"
                    Case 5
                        ' An invalid date stops the search without a message from this method.
                        If Format_Data(txt_Texto, txt_Texto.Text) = False Then Exit Sub
                        ST_Sql = ST_Sql & " AND DT_EMISSAO = CONVERT(DATETIME, '" & Format(CDate(txt_Texto.Text), "yyyy-MM-dd") & "', 102)"
                    ' The CPF/CNPJ is matched as typed, with no wildcards added. It is compared
                    ' both with the stored value and with the value passed through
                    ' DBO.LIMPAR_CNPJ_ALFANUMERICO. cmb_Metodo is ignored here.
                    Case 6 : ST_Sql = ST_Sql & " AND ((NR_CPFCNPJ_ENTIDADE Like '" & textoPesquisa & "') OR (DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ_ENTIDADE) = '" & textoPesquisa & "'))"
                    Case 7 : If cmb_Metodo.SelectedIndex = 0 Then ST_Sql = ST_Sql & " AND (DS_OBS Like '" & textoPesquisa & "%')" Else ST_Sql = ST_Sql & " AND (DS_OBS Like '%" & textoPesquisa & "%')"
                    Case 8 : If cmb_Metodo.SelectedIndex = 0 Then ST_Sql = ST_Sql & " AND (DS_OBS_INTERNA Like '" & textoPesquisa & "%')" Else ST_Sql = ST_Sql & " AND (DS_OBS_INTERNA Like '%" & textoPesquisa & "%')"
                    Case 9 : If cmb_Metodo.SelectedIndex = 0 Then ST_Sql = ST_Sql & " AND (NR_ORDEM_COMPRA Like '" & textoPesquisa & "%')" Else ST_Sql = ST_Sql & " AND (NR_ORDEM_COMPRA Like '%" & textoPesquisa & "%')"
                    Case 10 : If cmb_Metodo.SelectedIndex = 0 Then ST_Sql = ST_Sql & " AND (DS_CLASSIFICACAO Like '" & textoPesquisa & "%')" Else ST_Sql = ST_Sql & " AND (DS_CLASSIFICACAO Like '%" & textoPesquisa & "%')"
                    Case 11 : If cmb_Metodo.SelectedIndex = 0 Then ST_Sql = ST_Sql & " AND (DS_CLASSIFICACAO_ENTIDADE Like '" & textoPesquisa & "%')" Else ST_Sql = ST_Sql & " AND (DS_CLASSIFICACAO_ENTIDADE Like '%" & textoPesquisa & "%')"
                    ' CDbl parses in the current culture, and converting the Double back to text
                    ' may give a comma decimal, which is swapped for the point SQL expects. For
                    ' example, 12,5 becomes 12.5.
                    Case 12 : ST_Sql = ST_Sql & " AND (NR_PESO_BRUTO = " & Replace(CDbl(txt_Texto.Text), ",", ".") & ")"
                    Case 13 : ST_Sql = ST_Sql & " AND (NR_PESO_LIQUIDO = " & Replace(CDbl(txt_Texto.Text), ",", ".") & ")"
                    Case 14
                        ST_Sql = String.Format("{0} AND (CD_CLIENTE = {1}) AND (X_CLIENTE = 1)", ST_Sql, ObterSomenteNumeros(txt_Texto.Text))
                End Select
            End If

            Dim _vendedorVisualizaSomentePedidosProprios As Boolean
            ' Read on every search. First() raises an error if the configuration table has no
            ' rows, which sends control to the Catch.
            _vendedorVisualizaSomentePedidosProprios = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.ConfiguracoesPadraoSistema)().First().VendedorVisualizaSomentePedidosProprios
            '=== Vendedor visualiza somente os proprios pedidos + os pedidos dos clientes donos + clientes 
            If frm_Chamou <> "frm_Pedidos_Balcao" AndAlso Codigo_Usuario_Vendedor > 0 Then
                '=== Monta filtro de vendedores
                If _vendedorVisualizaSomentePedidosProprios Then
                    ' The seller filter from Verifica_Vendedores_Entidade names CD_ENTIDADE, which
                    ' is renamed to the view's CD_CLIENTE column. It applies only to sellers and
                    ' never when called from frm_Pedidos_Balcao.
                    ST_Sql = ST_Sql & Replace(Verifica_Vendedores_Entidade(), "CD_ENTIDADE", "CD_CLIENTE")
                End If
            End If

            If cmb_Metodo.SelectedIndex = 1 Then ST_Sql = Monta_Filtro_Like(ST_Sql, txt_Texto)
            ST_Sql = Filtro_Binding_Source_Pesquisa(ST_Sql)
            Dim szSql As String

            ' Both branches build the same SELECT. Sorting by CD_PEDIDO DESC puts the highest
            ' order codes first.
            If Trim(txt_Texto.Text) <> "" Then
                szSql = "SELECT CD_PEDIDO, CD_FILIAL, DS_VENDEDOR, CD_CLIENTE, DS_CLIENTE, CD_STATUS, DS_STATUS, DT_EMISSAO, VL_DESCONTO_TOTAL, VL_TOTAL_LIQUIDO, DS_CLASSIFICACAO, DS_OBS, DS_OBS_INTERNA, DS_CLASSIFICACAO, DS_CLASSIFICACAO_ENTIDADE, NR_CPFCNPJ_ENTIDADE, HR_ENTREGA, DT_ENTREGA, NR_ORDEM_CARGA, DT_CARREGAMENTO, NR_ORDEM_COMPRA, DS_VALIDADE, DS_IMPOSTOS, DS_CIDADE_ENTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO,VL_TOTAL, DS_ORIGEM_PEDIDO, VL_TOTAL_PEDIDO, X_PERDIDO, X_FINALIZACAO" & " FROM DBO.SEL_PEDIDOS" & " WHERE (" & ST_Sql & ") ORDER BY CD_PEDIDO DESC"
            Else
                szSql = "SELECT CD_PEDIDO, CD_FILIAL, DS_VENDEDOR, CD_CLIENTE, DS_CLIENTE, CD_STATUS, DS_STATUS, DT_EMISSAO, VL_DESCONTO_TOTAL, VL_TOTAL_LIQUIDO, DS_CLASSIFICACAO, DS_OBS, DS_OBS_INTERNA, DS_CLASSIFICACAO, DS_CLASSIFICACAO_ENTIDADE, NR_CPFCNPJ_ENTIDADE, HR_ENTREGA, DT_ENTREGA, NR_ORDEM_CARGA, DT_CARREGAMENTO, NR_ORDEM_COMPRA, DS_VALIDADE, DS_IMPOSTOS, DS_CIDADE_ENTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO,VL_TOTAL , DS_ORIGEM_PEDIDO, VL_TOTAL_PEDIDO,X_PERDIDO, X_FINALIZACAO" & " FROM DBO.SEL_PEDIDOS" & " WHERE (" & ST_Sql & ") ORDER BY CD_PEDIDO DESC"
            End If

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            ' X_Pesquisou stays False while the data loads and is set True only after the grid is
            ' bound.
            Loading_Inicia(False)
            X_Pesquisou = False

            ' Fills dstTemp with a table named SEL_PEDIDOS, which the binding below looks up by
            ' that name.
            Set_Data_Pesquisa(szSql, dstTemp, "SEL_PEDIDOS", 0)

            bdsPesq.DataSource = dstTemp
            bdsPesq.DataMember = dstTemp.Tables("SEL_PEDIDOS").TableName
            ' The user's saved ordering is applied before the grid and navigator bind. Both share
            ' bdsPesq, so moving in the navigator moves the grid's current row.
            Ordenar_Dados_Configuracao_Usuario(bdsPesq)
            Nav_Bar.BindingSource = bdsPesq
            dgv_Pesquisa.DataSource = bdsPesq

            ' An empty result only shows a message. Otherwise the grid takes focus and
            ' getSelectedTab runs.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
                getSelectedTab()
            End If
            X_Pesquisou = True
            Loading_Fim(False)
            ST_Sql = String.Empty
            szSql = String.Empty
            st_Pesquisa.Text = "Pronto."


        Catch ex As System.Exception
            ' Reports the message together with this method's name and the form name.
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the grid rows in index order and collects CD_PEDIDO from each selected row,
    ''' dispatching on frm_Chamou. An empty grid exits without closing the form. Otherwise the form
    ''' closes after the dispatch, even for callers not listed.
    ''' </summary>
    Protected Sub Multi_Selecao()
        Try
            Dim i As Integer = 0

            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Select Case frm_Chamou
                Case "frm_Importar_Lancamentos", "frm_Importar_Lancamentos_Faturamento", "frm_Importar_Lancamentos_Outras"
                    For i = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i).Selected = True Then
                            ' Each selected row is handled one at a time. Its code is added to the
                            ' exclusions and placed in Codigo_Pesquisado before Get_Pedidos is
                            ' called, so Get_Pedidos runs once per row.
                            Filtro_Importacao = Filtro_Importacao & " AND (CD_PEDIDO <> " & dgv_Pesquisa.Rows(i).Cells("CD_PEDIDO").Value & ")"
                            Codigo_Pesquisado = dgv_Pesquisa.Rows(i).Cells("CD_PEDIDO").Value
                            frm_Importar_Lancamentos.Get_Pedidos()
                        End If
                    Next

                Case "frm_Rel_Faturamento_Pedido"
                    ' Cleared first so codes from an earlier selection are not kept.
                    frm_Rel_Faturamento.txt_Pedido.Text = ""
                    For i = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i).Selected = True Then
                            frm_Rel_Faturamento.txt_Pedido.Text = frm_Rel_Faturamento.txt_Pedido.Text & dgv_Pesquisa.Rows(i).Cells("CD_PEDIDO").Value & ";"
                        End If
                    Next

                    frm_Rel_Faturamento.lbl_Pedido.Text = "SELEÇÃO MULTIPLA"
                    ' Drops the trailing semicolon; for example, rows with codes 10 and 12 give
                    ' "10;12;", which becomes "10;12". With no row selected the length argument is
                    ' -1, Mid raises an error, the Catch reports it, and Close is not reached.
                    frm_Rel_Faturamento.txt_Pedido.Text = Mid(frm_Rel_Faturamento.txt_Pedido.Text, 1, Len(frm_Rel_Faturamento.txt_Pedido.Text) - 1)
                    ' Calls Provider_Erro for the filled text box with an empty message.
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Faturamento.txt_Pedido, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' Sends a Tab keystroke to the active application after the value is written.
                    SendKeys.Send("{TAB}")

                Case "frm_Rel_Materiais_Requisicao"
                    Dim _result As String = ""
                    For i = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i).Selected = True Then
                            _result = _result & dgv_Pesquisa.Rows(i).Cells("CD_PEDIDO").Value & ";"
                        End If
                    Next
                    ' Same trailing-semicolon trim as above, with the same -1 length when nothing
                    ' is selected.
                    _result = Mid(_result, 1, _result.Length - 1)
                    ' Here the list and the label text go to eventPedido handlers instead of being
                    ' written into another form's controls.
                    RaiseEvent eventPedido(_result, "SELEÇÃO MULTIPLA")
                    SendKeys.Send("{TAB}")

                Case "frm_Materiais_Etiquetas_Pedidos"
                    frm_Materiais_Etiquetas.txt_Pedido.Text = ""
                    For i = 0 To dgv_Pesquisa.RowCount - 1
                        If dgv_Pesquisa.Rows(i).Selected = True Then
                            frm_Materiais_Etiquetas.txt_Pedido.Text = frm_Materiais_Etiquetas.txt_Pedido.Text & dgv_Pesquisa.Rows(i).Cells("CD_PEDIDO").Value & ";"
                            ' The label is set inside the loop, so it changes only when at least
                            ' one row is selected.
                            frm_Materiais_Etiquetas.lbl_Pedido.Text = "SELEÇÃO MULTIPLA"
                        End If
                    Next

                    frm_Materiais_Etiquetas.txt_Pedido.Text = Mid(frm_Materiais_Etiquetas.txt_Pedido.Text, 1, Len(frm_Materiais_Etiquetas.txt_Pedido.Text) - 1)
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_Pedido, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
            End Select

            ' Closing here, after the dispatch, returns control to the caller with the selection
            ' already delivered.
            Me.Close()


        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                        Me.Name, Nothing)
        End Try
    End Sub


#End Region


End Class
