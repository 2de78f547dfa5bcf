' Searches pending service orders and shows them in dgv_Pesquisa. Pesquisar builds a WHERE filter
' for the SEL_ORDEM_SERVICO view, binds the result through a BindingSource shared by the grid and
' Nav_Bar, and then loads the current order's items or services into a detail grid. The filter
' comes from one of two places: when btn_Filtro_Orcamento_Pendente is unchecked, from the user's
' status permissions and database lookups; when it is checked, from the date, value and status
' fields. _Filtro_Ultima_Pesquisa carries the last filter between calls so that an unchanged
' search can skip rebinding. Exibir_Limite_Credito only writes into rows already in dgv_Pesquisa,
' Selecionar opens an order form for the current row, and Valida_Aliquota_ICMS resolves an ICMS
' rate from the current row's client.
Imports ADODB

Partial Public Class frm_Busca_Ordem_Servico_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filter of the last search that was bound, compared in Pesquisar before rebinding. The filter
    ''' Pesquisar builds is never empty, so this initial Nothing never matches and the first call
    ''' always binds.
    ''' </summary>
    Private _Filtro_Ultima_Pesquisa As String = Nothing

    ''' <summary>
    ''' Filtro is a WHERE fragment for SEL_ORDEM_SERVICO. The method reads the distinct clients
    ''' matching it, looks up each client's credit balance, and writes that balance into the
    ''' VL_LIMITE_CREDITO cell of every grid row with a matching CD_CLIENTE.
    ''' </summary>
    Private Sub Exibir_Limite_Credito(ByVal Filtro As String)
        Dim _Rst As ADODB.Recordset = Nothing
        Dim _Sql As String
        Dim _Limite As String
        Dim _Dtst As DataSet
        Dim _ListaEntidades As IEnumerable(Of Limite_Credito)

        Try
            ' An empty or blank filter returns before Loading_Inicia, so there is no loading state
            ' to close.
            If Trim(Filtro) = "" Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Limite Crédito"
            Application.DoEvents()

            Call Loading_Inicia()

            ' Lista_Limite_Credito_Entidade is replaced on each call, so it only holds clients
            ' found by this filter.
            Lista_Limite_Credito_Entidade = New List(Of Limite_Credito)
            _Rst = New ADODB.RecordsetClass
            _Sql = ""

            With _Rst
                .ActiveConnection = cnBanco
                ' A client-side cursor is what lets RecordCount below report the real row count in
                ' ADO.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' GROUP BY yields one row per client, so a client with several orders is looked up
                ' only once.
                _Sql = "SELECT CD_CLIENTE FROM DBO.SEL_ORDEM_SERVICO WHERE " & Filtro & " GROUP BY CD_CLIENTE"

                .Open(_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                _Sql = String.Empty

                If _Rst.RecordCount > 0 Then
                    _Limite = ""
                    _Dtst = New DataSet()

                    While Not _Rst.EOF
                        ' _Limite is handed to Get_Saldo_Limite_Credito and read back on the next
                        ' line, where CDec converts it. A value CDec cannot convert throws and
                        ' goes to the Catch, which closes the recordset and reports the error.
                        Call Get_Saldo_Limite_Credito(_Rst.Fields("CD_CLIENTE").Value, _Limite)
                        Lista_Limite_Credito_Entidade.Add(New Limite_Credito(_Rst.Fields("CD_CLIENTE").Value, CDec(_Limite)))
                        ' Cleared so one client's balance never reaches the next lookup.
                        _Limite = ""
                        .MoveNext()
                    End While
                End If

                _Rst.Close()
                _Rst = Nothing
            End With

            If Lista_Limite_Credito_Entidade.Count > 0 Then
                ' Each grid row is matched to the list by CD_CLIENTE, and the first match supplies
                ' the value. Rows whose client is not in the list keep whatever VL_LIMITE_CREDITO
                ' already held.
                For _Item As Integer = 0 To dgv_Pesquisa.RowCount - 1

                    _ListaEntidades = From c In Lista_Limite_Credito_Entidade Where c.CD_ENTIDADE = dgv_Pesquisa.Rows(_Item).Cells("CD_CLIENTE").Value

                    If _ListaEntidades.Count > 0 Then
                        dgv_Pesquisa.Rows(_Item).Cells("VL_LIMITE_CREDITO").Value = _ListaEntidades(0).VL_LIMITE
                    End If

                    _ListaEntidades = Nothing

                Next
            End If

            Call Loading_Fim()
        Catch _Ex As Exception
            Call Fechar_Recordset(_Rst)
            Call Trata_Erros((_Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the order filter, returns early when nothing changed, otherwise binds the grid, loads
    ''' the details, and optionally plays a sound and alerts the user when this form is not the
    ''' active MDI child.
    ''' </summary>
    Private Sub Pesquisar()
        Dim _Rst As ADODB.Recordset
        Dim _Dtst As DataSet
        Dim _Bdst As BindingSource
        Dim _Filtro_Geral As String
        Dim _Filtro_Situacoes_Permitidas As String
        Dim _Sql As String

        Try
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            _Filtro_Geral = ""
            ' This clause is appended at the end in both branches, after the branch-specific
            ' conditions.
            _Filtro_Situacoes_Permitidas = Carregar_Filtro_Situacoes_Permitidas_Ordem_Servico()
            _Sql = ""

            _Dtst = New DataSet()
            _Bdst = New BindingSource()

            ' Unchecked means the filter follows the user's allowed situations and the company
            ' flowchart. Checked means it follows the fields typed on the form.
            If btn_Filtro_Orcamento_Pendente.CheckState = CheckState.Unchecked Then
                _Rst = New ADODB.RecordsetClass

                With _Rst
                    .ActiveConnection = cnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Each CD_STATUS row returned here is a situation this user may see.
                    _Sql = "SELECT CD_STATUS FROM DBO.TBL_USUARIOS_STATUS_SITUACOES WHERE (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                    .Open(_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    _Sql = String.Empty

                    If .RecordCount > 0 Then
                        ' For statuses 3, 5 and 7 the loop produces "(CD_STATUS_SITUACAO = 3 OR
                        ' CD_STATUS_SITUACAO = 5 OR CD_STATUS_SITUACAO = 7". The opening
                        ' parenthesis stays open until the closing one is added after the
                        ' flowchart exclusion.
                        _Filtro_Geral = "("
                        _Filtro_Geral = _Filtro_Geral & "CD_STATUS_SITUACAO = " & .Fields("CD_STATUS").Value

                        ' The first value was taken without " OR ", so the loop starts from the
                        ' second record.
                        .MoveNext()
                        While Not .EOF
                            _Filtro_Geral = _Filtro_Geral & " OR CD_STATUS_SITUACAO = " & .Fields("CD_STATUS").Value

                            .MoveNext()
                        End While

                        frm_Principal.st_Status.Text = "Buscando Situação Finalização Fluxograma do Orçamento."
                        Application.DoEvents()

                        ' The flowchart item just below the value Busca_MaxItem returns is used;
                        ' for example, if it returns 6, item 5 is used. The arithmetic result is
                        ' converted implicitly to String.
                        Dim _Item_Situacao_Analise As String = Busca_MaxItem("CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) - 1

                        Dim CD_STATUS_SITUCAO_ANALISE As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                                                    "CD_STATUS",
                                                                                    "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES",
                                                                                    "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = " & _Item_Situacao_Analise,
                                                                                    "",
                                                                                    "")

                        ' This wraps the OR list and adds the exclusion, giving "((... OR ...) AND
                        ' CD_STATUS_SITUACAO <> n". The next line closes the outer parenthesis.
                        _Filtro_Geral = "(" & _Filtro_Geral & ") AND CD_STATUS_SITUACAO <> " & CD_STATUS_SITUCAO_ANALISE
                        _Filtro_Geral = _Filtro_Geral & ")"
                    Else
                        ' When the user has no status rows, any positive situation is accepted.
                        _Filtro_Geral = "(CD_STATUS_SITUACAO > 0)"
                    End If

                    .Close()
                    _Rst = Nothing
                End With

                Dim _Status_Finalizacao As String
                frm_Principal.st_Status.Text = "Buscando Situação de Finalização."
                Application.DoEvents()

                _Status_Finalizacao = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                              "CD_STATUS",
                                                              "TBL_STATUS_ORDEM_SERVICO",
                                                              "X_FINALIZACAO = 1",
                                                              "",
                                                              "")

                ' The finalization status is excluded only when the lookup returns a number.
                ' Otherwise this clause is skipped.
                If IsNumeric(_Status_Finalizacao) = True Then
                    If Trim(_Filtro_Geral) <> "" Then
                        _Filtro_Geral &= " AND CD_STATUS <> " & _Status_Finalizacao
                    Else
                        _Filtro_Geral = "CD_STATUS <> " & _Status_Finalizacao
                    End If
                End If

                ' This always starts with AND, which is valid because both arms above have already
                ' set _Filtro_Geral. It removes status 4, and lets status 2 through only when the
                ' situation is NULL.
                _Filtro_Geral &= " AND (CD_STATUS <> 4) AND (CD_STATUS <> 2 OR CD_STATUS_SITUACAO IS NULL)"

                ' Restricts the rows to the logged-in branch and company.
                If X_Filtrar_Filial Then
                    _Filtro_Geral = _Filtro_Geral & " AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") "
                End If

                ' Keeps only orders whose credit has not yet been authorized by any user.
                If X_Somente_Nao_Autorizados Then
                    _Filtro_Geral &= " AND (CD_USUARIO_AUTORIZOU_CREDITO IS NULL)"
                End If

            Else
                ' Runs before the text boxes below are read with IsDate and CDbl.
                Call Formata_Campos()

                ' A condition that every order meets, so each clause below can begin with AND.
                _Filtro_Geral = "CD_ORDEM > 0"

                ' The date range applies only when both dates parse; a single date adds nothing.
                ' The dates are written as yyyy-MM-dd so the SQL literal does not depend on the
                ' client culture.
                If IsDate(txt_DtEmissao_Inicial.Text) = True And IsDate(txt_DtEmissao_Final.Text) = True Then
                    _Filtro_Geral = _Filtro_Geral & " AND (DT_EMISSAO BETWEEN " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102)" & ")"
                End If

                ' Both limits must be positive. CDbl converted back to text uses the current
                ' culture's decimal separator, so a comma is replaced; for example, 1500,5 becomes
                ' 1500.5 in the SQL.
                If CDbl(txt_VlInicial.Text) > 0 And CDbl(txt_VlFinal.Text) > 0 Then
                    _Filtro_Geral = _Filtro_Geral & " AND (VL_TOTAL BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                End If

                ' The field takes codes separated by semicolons; for example, "1;3" adds "AND
                ' (CD_STATUS = 1 OR CD_STATUS = 3)". The parentheses keep the OR list from mixing
                ' with the surrounding ANDs.
                If Trim(txt_Status.Text) <> "" Then
                    _Filtro_Geral = _Filtro_Geral & " AND (" & Montar_Filtro_Codigos("CD_STATUS", txt_Status.Text) & ")"
                End If

                If Trim(txt_Status_Situacao.Text) <> "" Then
                    _Filtro_Geral = _Filtro_Geral & " AND (" & Montar_Filtro_Codigos("CD_STATUS_SITUACAO", txt_Status_Situacao.Text) & ")"
                End If

                If X_Filtrar_Filial Then
                    _Filtro_Geral = _Filtro_Geral & " AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") "
                End If
            End If

            If Trim(_Filtro_Situacoes_Permitidas) <> "" Then
                _Filtro_Geral = _Filtro_Geral & " AND " & _Filtro_Situacoes_Permitidas
            End If

            ' The vendor clause is written with CD_ENTIDADE and renamed to the CD_CLIENTE column
            ' of this view. It is appended exactly as returned, with no AND added here.
            If Codigo_Usuario_Vendedor > 0 Then
                _Filtro_Geral &= Replace(Verifica_Vendedores_Entidade(), "CD_ENTIDADE", "CD_CLIENTE")
            End If

            ' Returns without rebinding when the filter equals the last search and the row count
            ' already matches the grid, for example
            ' when a periodic refresh finds 12 orders and the grid shows 12. The count is taken on
            ' TBL_ORDEM_SERVICO, while the rows come from SEL_ORDEM_SERVICO.
            If _Filtro_Geral = _Filtro_Ultima_Pesquisa AndAlso Busca_Count("TBL_ORDEM_SERVICO", _Filtro_Geral) = dgv_Pesquisa.RowCount Then
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If

            ' The filter is stored before the empty-filter fallback below, so later comparisons
            ' use the filter as it was built.
            _Filtro_Ultima_Pesquisa = _Filtro_Geral

            If Trim(_Filtro_Geral) = "" Then
                _Filtro_Geral = "CD_ORDEM > 0"
            End If

            ' Rows are ordered with the newest order number first.
            _Sql = "SELECT CD_ORDEM, CD_FILIAL, CD_STATUS, DS_STATUS, CD_STATUS_SITUACAO, DS_STATUS_SITUACAO, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, VL_DESCONTO, PR_DESCONTO, VL_TOTAL, CD_CLIENTE, DS_CLIENTE, DT_EMISSAO, DT_ENTREGA, HR_ENTREGA, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, CD_VENDEDOR, DS_VENDEDOR, CD_VEICULO, DS_VEICULO, NR_PLACA, CD_EQUIPAMENTO, DS_EQUIPAMENTO, DS_OBS, DS_OBS_INTERNA, CD_TIPO_ATENDIMENTO, VL_FRETE, CD_TABELA_PRECO FROM DBO.SEL_ORDEM_SERVICO WHERE (" & _Filtro_Geral & ") ORDER BY CD_ORDEM DESC"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' X_Pesquisou stays False while the grid rebinds and the details load. If an exception
            ' interrupts this, it is left False.
            X_Pesquisou = False

            ' Set_Data_Pesquisa fills _Dtst; the next lines read the table from it by the name
            ' SEL_ORDEM_SERVICO.
            Call Set_Data_Pesquisa(_Sql, _Dtst, "SEL_ORDEM_SERVICO")

            _Bdst.DataSource = _Dtst
            _Bdst.DataMember = _Dtst.Tables("SEL_ORDEM_SERVICO").TableName

            ' Nav_Bar and the grid share one BindingSource, so moving through the navigator moves
            ' the grid's current row.
            Nav_Bar.BindingSource = _Bdst
            dgv_Pesquisa.DataSource = _Bdst

            ' The details load only when there are rows, and the selected tab's caption decides
            ' between services and items.
            If dgv_Pesquisa.RowCount > 0 Then
                dgv_Pesquisa.Focus()

                Select Case tab_Principal.SelectedTab.Text
                    Case "Serviços"
                        Pesquisar_Servicos()
                    Case Else
                        Pesquisar_Itens()
                End Select
            End If

            X_Pesquisou = True

            If X_Som_Alerta = True Then
                Call Alerta_Windows()
            End If

            _Filtro_Geral = String.Empty
            _Sql = String.Empty

            ' The alert runs only when another MDI child is active and X_Avisar is on. It flashes
            ' the main window, shows a message, and brings this form to the front.
            If frm_Principal.ActiveMdiChild.Name <> Me.Name Then
                If X_Avisar = True Then
                    Call FlashWindow(frm_Principal.Handle, True)
                    MsgBox("EXISTEM ORDEM DE SERVIÇO PENDENTES!", vbInformation, My.Application.Info.Title)
                    Call Me.BringToFront()
                End If
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch _Ex As Exception
            Call Trata_Erros((_Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Turns "2; 5" into "CD_STATUS = 2 OR CD_STATUS = 5" when Campo is CD_STATUS. Each part is
    ''' parsed as a Long with the invariant culture and written out again, so only integer text
    ''' reaches the SQL. An empty or non-integer part, such as one left by a trailing ";", throws a
    ''' FormatException, which Pesquisar's Catch reports.
    ''' </summary>
    Private Function Montar_Filtro_Codigos(ByVal Campo As String, ByVal Valores As String) As String
        Dim _Partes As New List(Of String)

        For Each _Valor As String In Valores.Split(";"c)
            _Partes.Add(Campo & " = " & Long.Parse(_Valor.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next

        Return String.Join(" OR ", _Partes)
    End Function

    ''' <summary>
    ''' Loads the items of the order in dgv_Pesquisa's current row into dgv_Detalhamento, using a
    ''' new DataSet and BindingSource on each call.
    ''' </summary>
    Private Sub Pesquisar_Itens()
        Dim _Dtst As DataSet
        Dim _Bdst As BindingSource
        Dim _Filtro_Geral As String

        Try
            _Dtst = New DataSet()
            _Bdst = New BindingSource()

            ' CD_ORDEM = 0 keeps the query valid when the main grid has no rows.
            If dgv_Pesquisa.RowCount <= 0 Then
                _Filtro_Geral = "(CD_ORDEM = 0)"
            Else
                _Filtro_Geral = "(CD_ORDEM = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value & ")"
            End If

            Dim _Sql_Itens As String
            ' VL_LIQUIDO is computed in SQL; for example, a total of 100 with a discount of 15
            ' gives 85.
            _Sql_Itens = "SELECT CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE (" & _Filtro_Geral & ") ORDER BY CD_ORDEM"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."

            Call Set_Data_Pesquisa(_Sql_Itens, _Dtst, "SEL_ORDEM_SERVICO_ITENS")

            _Bdst.DataSource = _Dtst
            _Bdst.DataMember = _Dtst.Tables("SEL_ORDEM_SERVICO_ITENS").TableName

            dgv_Detalhamento.DataSource = _Bdst

            _Filtro_Geral = String.Empty
            _Sql_Itens = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch _Ex As Exception
            Call Trata_Erros((_Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Follows the same pattern as Pesquisar_Itens, but reads the current order's services into
    ''' dgv_Pesquisa_Servico.
    ''' </summary>
    Private Sub Pesquisar_Servicos()
        Dim _Dtst As DataSet
        Dim _Bdst As BindingSource
        Dim _Filtro_Geral As String

        Try
            _Dtst = New DataSet()
            _Bdst = New BindingSource()

            ' Uses the same CD_ORDEM = 0 fallback as the items query when there is no current row.
            If dgv_Pesquisa.RowCount <= 0 Then
                _Filtro_Geral = "(CD_ORDEM = 0)"
            Else
                _Filtro_Geral = "(CD_ORDEM = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value & ")"
            End If

            Dim _Sql_Servicos As String
            _Sql_Servicos = "SELECT CD_ORDEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_ORDEM_SERVICO_SERVICOS WHERE (" & _Filtro_Geral & ") ORDER BY CD_ORDEM"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviços."

            Call Set_Data_Pesquisa(_Sql_Servicos, _Dtst, "SEL_ORDEM_SERVICO_SERVICOS")

            _Bdst.DataSource = _Dtst
            _Bdst.DataMember = _Dtst.Tables("SEL_ORDEM_SERVICO_SERVICOS").TableName

            dgv_Pesquisa_Servico.DataSource = _Bdst

            _Filtro_Geral = String.Empty
            _Sql_Servicos = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch _Ex As Exception
            Call Trata_Erros((_Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Opens an order form for the current row. The branch's configuration decides which form.
    ''' </summary>
    Private Sub Selecionar()
        Dim _Tela_Abrir As String

        Try
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Ordem Serviço Padrão."
            Application.DoEvents()

            ' The configuration is looked up by the CD_FILIAL of the selected order, not by the
            ' logged-in branch.
            _Tela_Abrir = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                             "NR_TELA_ORDEM_SERVICO_ABRIR",
                                             "TBL_CONFIGURACOES_ORDEM_SERVICO",
                                             " CD_FILIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL").Value,
                                             "",
                                             "")

            frm_Principal.st_Status.Text = "Aguarde... Selecionando Dados."
            Application.DoEvents()

            ' frm_Nome and Codigo_Pesquisado are set before any form is opened below.
            frm_Nome = "CHAMOU_CADASTRO"

            Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value

            ' A numeric 0 opens frm_Ordem_Servico, and 1 opens the simplified form after setting
            ' Called. Any other number opens nothing. A non-numeric value, such as an empty lookup
            ' result, falls through to the full form. Every path that opens a form first disposes
            ' frm_Orcamentos.
            If IsNumeric(_Tela_Abrir) = True Then
                Select Case _Tela_Abrir
                    Case 0
                        Call frm_Orcamentos.Dispose()
                        Call CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 0)
                    Case 1
                        Call frm_Orcamentos.Dispose()
                        frm_Orcamentos_Balcao.Called = Me.Name
                        Call CentraMDIFilho(frm_Principal, frm_Ordem_Servico_Simplificado, 0)
                End Select
            Else
                Call frm_Orcamentos.Dispose()
                Call CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 0)
            End If

        Catch _Ex As Exception
            Call Trata_Erros((_Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Returns an ICMS rate for Cod_Produto, based on the client in the current row. When the
    ''' product or the incoming value has no positive rate, the rate is taken from per-order UF
    ''' views.
    ''' </summary>
    Private Function Valida_Aliquota_ICMS(Cod_Produto As String, Aliquota_ICMS As String) As String
        Dim _Ind_IE As Long

        Try
            _Ind_IE = 0

            Application.DoEvents()

            ' NR_IE equal to "ISENTO" gives 0; any other value, including an empty one, gives 1.
            ' The flag chooses between AL_ICMS_FORA and AL_ICMS_DENTRO in the client-UF lookups.
            If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                  "NR_IE",
                                  "TBL_ENTIDADES",
                                  "CD_ENTIDADE = " & dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value,
                                  "",
                                  "") = "ISENTO" Then

                _Ind_IE = 0
            Else
                _Ind_IE = 1
            End If

            ' When this check is True, the product's own AL_ICMS_DENTRO_UF replaces the incoming
            ' Aliquota_ICMS. Otherwise the incoming value is kept and checked against zero.
            If Verifica_UF_Filial_Entidade(Codigo_Filial, dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value) = True Then
                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                              "AL_ICMS_DENTRO_UF",
                                                              "TBL_MATERIAIS",
                                                              "CD_MATERIAL = " & Cod_Produto,
                                                              "",
                                                              "")

                ' A non-numeric lookup result is treated like zero, so the fallback lookups
                ' below run.
                If Not IsNumeric(Aliquota_ICMS) OrElse CDbl(Aliquota_ICMS) <= 0 Then
                    ' The same call with the same arguments as the check above, so this branch's
                    ' outcome depends on its result being the same on the second call.
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value) = True Then
                        Application.DoEvents()

                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                              "AL_ICMS_DENTRO",
                                                              "SEL_PESQUISA_UF_FILIAL_ORDEM_SERVICO",
                                                              "CD_ORDEM = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value,
                                                              "",
                                                              "")
                    Else
                        If _Ind_IE = 1 Then
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                              "AL_ICMS_FORA",
                                                              "SEL_PESQUISA_UF_CLIENTE_ORDEM_SERVICO",
                                                              "CD_ORDEM = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value,
                                                              "",
                                                              "")
                        Else
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                              "AL_ICMS_DENTRO",
                                                              "SEL_PESQUISA_UF_CLIENTE_ORDEM_SERVICO",
                                                              "CD_ORDEM = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value,
                                                              "",
                                                              "")
                        End If

                    End If
                End If
            Else
                ' A non-numeric incoming value makes CDbl throw here. The Catch then reports the
                ' error and returns that value unchanged.
                If CDbl(Aliquota_ICMS) <= 0 Then
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value) = True Then
                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                              "AL_ICMS_DENTRO",
                                                              "SEL_PESQUISA_UF_FILIAL_ORDEM_SERVICO",
                                                              "CD_ORDEM = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value,
                                                              "",
                                                              "")
                    Else
                        ' With the flag at 0 (ISENTO), the client-UF view's AL_ICMS_DENTRO is
                        ' used; with 1, its AL_ICMS_FORA. For example, an ISENTO client with an
                        ' incoming "0" gets AL_ICMS_DENTRO.
                        If _Ind_IE = 1 Then
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                                  "AL_ICMS_FORA",
                                                                  "SEL_PESQUISA_UF_CLIENTE_ORDEM_SERVICO",
                                                                  "CD_ORDEM = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value,
                                                                  "",
                                                                  "")
                        Else
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                                  "AL_ICMS_DENTRO",
                                                                  "SEL_PESQUISA_UF_CLIENTE_ORDEM_SERVICO",
                                                                  "CD_ORDEM = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORDEM").Value,
                                                                  "",
                                                                  "")
                        End If

                    End If
                End If
            End If

            ' Lookups that return nothing numeric, such as an empty string, end as 0.
            If Not IsNumeric(Aliquota_ICMS) Then
                Aliquota_ICMS = 0
            End If

            Valida_Aliquota_ICMS = Aliquota_ICMS
        Catch _Ex As Exception
            Call Trata_Erros((_Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)
            ' On error, the function returns whatever Aliquota_ICMS held when the exception was
            ' raised.
            Valida_Aliquota_ICMS = Aliquota_ICMS

        End Try
    End Function

End Class
