' Backs the grouped-invoicing form: it reads the current user's rows from the
' TMP_PEDIDOS_FATURAMENTO_AGRUPADO work table into the orders grid and loads the resulting
' invoices into the notes grid. Each query is filtered by Codigo_Usuario, so users sharing the
' work table see only their own rows. Valida_Pendencias_Cliente writes DS_INADIMPLENTE into that
' table, so it has to run before Carrega_Grid_Pedidos for the grid to show the flag. The other
' helpers read text boxes and set the series flags or the payment and wallet fields used when
' generating an invoice. Errors are reported through Trata_Erros instead of being raised, except
' in BuscarFormaCarteiraEntidade.
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Bibliotecas
Imports ADODB
Imports System.Reflection
Imports jalneMex
Imports System.Text.RegularExpressions
Imports System.Math
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD.ConexaoBD
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Pedidos_Faturamento_Agrupado
    Inherits System.Windows.Forms.Form

#Region " Subs & Function "

    ''' <summary>
    ''' Marks every order of a client with open receivables. It reads each distinct client in the
    ''' user's rows and calls Get_Pendencias_Cliente with a filter on that client's titles that have
    ''' a positive balance. When the call returns True, all of that user's rows for the client get
    ''' DS_INADIMPLENTE = 'SIM'. This method only ever writes 'SIM' and never sets another value. If
    ''' an error occurs partway through, the updates already executed stay in place.
    ''' </summary>
    Private Sub Valida_Pendencias_Cliente()
        Try

            Dim _SQL As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Faturamento Agrupado."
            Application.DoEvents()

            Dim _Rst As ADODB.Recordset = New ADODB.Recordset
            With _Rst
                ' A client-side cursor makes RecordCount report the real row count; an ADO
                ' server-side cursor can report -1, and the check below would then skip the loop.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' GROUP BY returns each client once, so a client with many orders is checked and
            ' updated only once.
            _SQL = "SELECT CD_CLIENTE " & _
                     "FROM DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO " & _
                    "WHERE CD_USUARIO = " & Codigo_Usuario & " " & _
                    "GROUP BY CD_CLIENTE"

            Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst, _SQL)
            _SQL = String.Empty

            If _Rst.RecordCount > 0 Then
                Do While _Rst.EOF = False

                    ' For client 123, the filter passed is "CD_CLIENTE = 123 AND VL_SALDO > 0".
                    ' Only a True result triggers the update.
                    If Get_Pendencias_Cliente("", "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", _Rst.Fields("CD_CLIENTE").Value, "CD_CLIENTE = " & _Rst.Fields("CD_CLIENTE").Value & " AND VL_SALDO > 0", False, False, "") = True Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizado Dados Pendência Financeira."
                        Application.DoEvents()
                        ' The update is limited to both the user and the client, so rows that
                        ' other users staged for the same client are not touched.
                        CnBanco.Execute("UPDATE DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO " & _
                                        "SET DS_INADIMPLENTE = 'SIM' " & _
                                        "WHERE CD_USUARIO = " & Codigo_Usuario & " " & _
                                          "AND CD_CLIENTE = " & _Rst.Fields("CD_CLIENTE").Value)

                    End If
                    ' Without MoveNext, EOF never becomes True and the loop repeats the same
                    ' client forever.
                    _Rst.MoveNext()
                Loop
            End If
            ' The recordset is closed only on the success path; an exception jumps straight to the
            ' Catch.
            _Rst.Close()
            _Rst = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & (MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the orders grid from the user's work-table rows and binds it through Bs_Pedidos to
    ''' both the grid and the navigator. The two query variants differ only in how DS_DESTINO_GERAR
    ''' is computed.
    ''' </summary>
    Private Sub Carrega_Grid_Pedidos()
        Try
            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Carregando Pedidos."
            Application.DoEvents()
            Dim _SQL As String = ""

            ' Clearing first stops a reload from adding rows on top of the previous load.
            Ds_Pedidos.Clear()
            ' With X_Exibir_Outras_NF off, every row is labelled 'NFV'. With it on,
            ' NR_DESTINO_GERAR_NF = 1 gives 'OUT', and any other value, including NULL, falls to
            ' the ELSE and gives 'NFV'.
            If X_Exibir_Outras_NF = False Then
                ' The LEFT JOIN keeps orders whose CD_TIPO_PEDIDO has no match in TBL_TIPO_PEDIDO;
                ' DS_TIPO_PEDIDO is then null for those rows.
                _SQL = "SELECT CD_PEDIDO, CD_USUARIO_AUTORIZOU_CREDITO, CD_FILIAL, CD_EMPRESA, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, DS_OBS, DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO.NR_DESTINO_GERAR_NF, DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO.CD_TIPO_PEDIDO, DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO.CD_TIPO_DOCUMENTO, PR_DESCONTO_FINANCEIRO, CD_SERIE_NF, 'NFV' AS DS_DESTINO_GERAR, DT_EMISSAO, CD_CLIENTE, DS_CLIENTE, DS_FANTASIA_CLIENTE, DS_EMAIL_CLIENTE, DS_INADIMPLENTE, VL_TOTAL, X_FATURAMENTO_BLOQUEADO_APRAZO, X_FATURAR, NR_QUANTIDADE, NR_PESO_LIQUIDO, NR_PESO_BRUTO, VL_FCP_ST, DBO.TBL_TIPO_PEDIDO.DS_TIPO_PEDIDO, CD_VENDEDOR FROM (DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO LEFT JOIN DBO.TBL_TIPO_PEDIDO ON DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO.CD_TIPO_PEDIDO = DBO.TBL_TIPO_PEDIDO.CD_TIPO_PEDIDO) WHERE (DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO.CD_USUARIO = " & Codigo_Usuario & ")"
            Else
                _SQL = "SELECT CD_PEDIDO, CD_USUARIO_AUTORIZOU_CREDITO, CD_FILIAL, CD_EMPRESA, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, DS_OBS, DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO.NR_DESTINO_GERAR_NF, DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO.CD_TIPO_PEDIDO, DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO.CD_TIPO_DOCUMENTO, PR_DESCONTO_FINANCEIRO, CD_SERIE_NF, CASE WHEN DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO.NR_DESTINO_GERAR_NF = 1 THEN 'OUT' ELSE 'NFV' END AS DS_DESTINO_GERAR, DT_EMISSAO, CD_CLIENTE, DS_CLIENTE, DS_FANTASIA_CLIENTE, DS_EMAIL_CLIENTE, DS_INADIMPLENTE, VL_TOTAL, X_FATURAMENTO_BLOQUEADO_APRAZO, X_FATURAR, NR_QUANTIDADE, NR_PESO_LIQUIDO, NR_PESO_BRUTO, VL_FCP_ST, DBO.TBL_TIPO_PEDIDO.DS_TIPO_PEDIDO , CD_VENDEDOR FROM (DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO LEFT JOIN DBO.TBL_TIPO_PEDIDO ON DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO.CD_TIPO_PEDIDO = DBO.TBL_TIPO_PEDIDO.CD_TIPO_PEDIDO) WHERE (DBO.TMP_PEDIDOS_FATURAMENTO_AGRUPADO.CD_USUARIO = " & Codigo_Usuario & ")"
            End If

            ' The adapter opens its own OleDb connection from the ADO connection string rather
            ' than using CnBanco. It is kept in the Dt_Adapter field, which other code in the
            ' class can reuse.
            Dt_Adapter = New System.Data.OleDb.OleDbDataAdapter(_SQL, ConexaoBd.CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Pedidos, "TMP_PEDIDOS_FATURAMENTO_AGRUPADO")

            ' The grid and the navigator bind to the same BindingSource, so they share one current
            ' position.
            Bs_Pedidos.DataSource = Ds_Pedidos
            Bs_Pedidos.DataMember = Ds_Pedidos.Tables("TMP_PEDIDOS_FATURAMENTO_AGRUPADO").TableName

            nav_Bar.BindingSource = Bs_Pedidos
            dgv_Pedidos.DataSource = Bs_Pedidos

            ' Loading_Fim runs only if nothing above failed. After an exception, the loading state
            ' started by Loading_Inicia is not ended here.
            Loading_Fim(False)

            _SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & (MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the notes grid from two comma-separated ID lists: Filtro holds CD_LANCAMENTO values
    ''' from SEL_NOTAS_FATURAMENTO, and Filtro_Outras_NF holds CD_NOTA values from
    ''' SEL_NOTAS_EMITIDAS.
    ''' </summary>
    Private Sub Carrega_Grid_Notas(ByVal Filtro As String, ByVal Filtro_Outras_NF As String)
        Try

            ' When other invoices are not shown, the second list is replaced regardless of what
            ' the caller passed.
            If X_Exibir_Outras_NF = False Then
                Filtro_Outras_NF = "-1"
            End If

            ' Blank lists become "-1", so the query text stays syntactically valid: "IN ()" with
            ' nothing inside would be a SQL error.
            If Trim(Filtro) = "" Then
                Filtro = "-1"
            End If

            If Trim(Filtro_Outras_NF) = "" Then
                Filtro_Outras_NF = "-1"
            End If

            Loading_Inicia(False)


            ' The failure button column is hidden again on every load, whatever state an earlier
            ' load left it in.
            dgv_Nota.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = False

            frm_Principal.st_Status.Text = "Aguarde... Carregando Notas Fiscais."
            Application.DoEvents()

            Dim _SQL As String

            Dim _Rst As ADODB.Recordset = New ADODB.Recordset

            Ds_Nota.Clear()

            ' UNION lines up both sources in one column shape, with CD_NOTA and CD_ENTIDADE
            ' aliased to the first branch's names. Because DS_ORIGEM_NF is 'NFV' in one branch and
            ' 'NFO' in the other, UNION's duplicate removal can never merge a row from one source
            ' with a row from the other. X_IMPRIMIR starts at 0 on every row.
            _SQL = "SELECT CD_LANCAMENTO,            " & _
                          "'NFV' AS DS_ORIGEM_NF, " & _
                          "CD_FILIAL, " & _
                          "CD_EMPRESA, " & _
                          "CD_CARTEIRA, " & _
                          "DS_CARTEIRA, " & _
                          "CD_FORMA_PAGAMENTO, " & _
                          "DS_FORMA_PAGAMENTO, " & _
                          "DS_ESPECIE_NF, " & _
                          "0 AS X_IMPRIMIR, " & _
                          "'Falha NF-e' AS BTN_VISUALIZAR_FALHA_VALIDACAO, " & _
                          "NR_CHAVE_NFE, " & _
                          "ISNULL(CD_STATUS_NFE_RETORNO, '') AS CD_STATUS_NFE_RETORNO, " & _
                          "DS_STATUS_NFE_RETORNO, " & _
                          "NR_DOCUMENTO, " & _
                          "DT_EMISSAO, " & _
                          "CD_CLIENTE,                " & _
                          "DS_CLIENTE,                " & _
                          "VL_TOTAL " & _
                   "FROM DBO.SEL_NOTAS_FATURAMENTO " & _
                   "WHERE CD_LANCAMENTO IN (" & Filtro & ") " & _
                   "UNION " & _
                   "SELECT CD_NOTA AS CD_LANCAMENTO, " & _
                          "'NFO' AS DS_ORIGEM_NF, " & _
                          "CD_FILIAL, " & _
                          "CD_EMPRESA, " & _
                          "CD_CARTEIRA, " & _
                          "DS_CARTEIRA, " & _
                          "CD_FORMA_PAGAMENTO, " & _
                          "DS_FORMA_PAGAMENTO, " & _
                          "DS_ESPECIE_NF, " & _
                          "0 AS X_IMPRIMIR, " & _
                          "'Falha NF-e' AS BTN_VISUALIZAR_FALHA_VALIDACAO, " & _
                          "NR_CHAVE_NFE, " & _
                          "ISNULL(CD_STATUS_NFE_RETORNO, '') AS CD_STATUS_NFE_RETORNO, " & _
                          "DS_STATUS_NFE_RETORNO, " & _
                          "NR_DOCUMENTO, " & _
                          "DT_EMISSAO, " & _
                          "CD_ENTIDADE AS CD_CLIENTE, " & _
                          "DS_ENTIDADE AS DS_CLIENTE, " & _
                          "VL_TOTAL " & _
                   "FROM DBO.SEL_NOTAS_EMITIDAS    " & _
                   "WHERE CD_NOTA IN (" & Filtro_Outras_NF & ")"

            ' Both sources land in one table named SEL_NOTAS_FATURAMENTO, and DataMember below
            ' must use that same name.
            Set_Data_Pesquisa(_SQL, Ds_Nota, "SEL_NOTAS_FATURAMENTO", 0)
            Bs_Nota.DataSource = Ds_Nota
            Bs_Nota.DataMember = Ds_Nota.Tables("SEL_NOTAS_FATURAMENTO").TableName

            dgv_Nota.DataSource = Bs_Nota

            Loading_Fim(False)

            _SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & (MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets header alignment by grid column name. The notes-grid names carry a _NOTA suffix, so
    ''' they are grid column names, not query field names. A name that doesn't exist in the grid
    ''' makes its line throw, and every later line is skipped, including the AutoGenerateColumns
    ''' settings.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            '---[ GRID PEDIDOS ]---

            dgv_Pedidos.Columns("CD_PEDIDO").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("DS_CARTEIRA").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            dgv_Pedidos.Columns("DS_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            dgv_Pedidos.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("DS_CLIENTE").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            dgv_Pedidos.Columns("DS_TIPO_PEDIDO").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Pedidos.Columns("VL_TOTAL").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Pedidos.Columns("X_FATURAR").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("DS_INADIMPLENTE").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("DS_DESTINO_GERAR").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("VL_FCP_ST").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter

            '---[ GRID NOTAS ]---

            dgv_Nota.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("DS_CARTEIRA_NOTA").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            dgv_Nota.Columns("DS_FORMA_PAGAMENTO_NOTA").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            dgv_Nota.Columns("DT_EMISSAO_NOTA").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("CD_CLIENTE_NOTA").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("DS_CLIENTE_NOTA").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            dgv_Nota.Columns("DS_ESPECIE_NF").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Nota.Columns("VL_TOTAL_NOTA").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Nota.Columns("DS_ORIGEM_NF").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter

            '---[ OUTRAS PROPRIEDADES ]---

            dgv_Pedidos.AutoGenerateColumns = False
            dgv_Nota.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & (MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the value-range boxes. Non-numeric text becomes 0, then both boxes get VB's named
    ''' "Standard" format, which adds thousands separators and two decimals in the current culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(txt_VlInicial.Text) = False Then
                ' The integer 0 is converted implicitly to the text "0" before formatting.
                txt_VlInicial.Text = 0
            End If

            If IsNumeric(txt_VlFinal.Text) = False Then
                txt_VlFinal.Text = 0
            End If

            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & (MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets X_Serie_NFE and X_Serie_NFSE from the species of the active series for the current
    ''' branch and company. The outcomes are: "NFSE" gives NFE=False and NFSE=True; "NFE" gives
    ''' NFE=True and NFSE=False; any other species, a null species or no row found gives both False.
    ''' Only the first returned row is examined.
    ''' </summary>
    Private Sub Verifica_Serie_NF()
        Try

            ' Non-numeric series text leaves early, so both flags keep whatever values they had
            ' before.
            If IsNumeric(txt_SerieNF.Text) = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Série NF."
            Application.DoEvents()

            Dim _Rst_Serie As ADODB.Recordset = New ADODB.Recordset
            Dim _SQL As String = ""

            With _Rst_Serie
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            _SQL = "SELECT DS_ESPECIE_NF " & _
                     "FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS " & _
                    "WHERE CD_SERIE = " & txt_SerieNF.Text & _
                      " AND CD_FILIAL = " & Codigo_Filial & _
                      " AND CD_EMPRESA = " & Codigo_Empresa & _
                      " AND X_ATIVO = 1"

            Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst_Serie, _SQL)
            _SQL = String.Empty

            If _Rst_Serie.RecordCount > 0 Then
                If IsDBNull(_Rst_Serie.Fields("DS_ESPECIE_NF").Value) = False Then
                    ' This is an exact string comparison, so a value such as "nfse" or one with
                    ' trailing spaces falls into the both-False or NFE-only branches.
                    If _Rst_Serie.Fields("DS_ESPECIE_NF").Value = "NFSE" Then
                        X_Serie_NFE = False
                        X_Serie_NFSE = True
                    Else
                        If _Rst_Serie.Fields("DS_ESPECIE_NF").Value = "NFE" Then
                            X_Serie_NFE = True
                        Else
                            X_Serie_NFE = False
                        End If
                        X_Serie_NFSE = False
                    End If
                Else
                    X_Serie_NFE = False
                    X_Serie_NFSE = False
                End If
            Else
                X_Serie_NFE = False
                X_Serie_NFSE = False
            End If

            _Rst_Serie.Close()
            _Rst_Serie = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & (MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the entity's default payment form and wallet into the invoice-generation fields. Each
    ''' code-and-description pair is written only when its code is not null, so an entity with a
    ''' null code leaves the earlier values in place. There is no Try here, so any error propagates
    ''' to the caller.
    ''' </summary>
    Private Sub BuscarFormaCarteiraEntidade()
        ' Non-numeric entity text skips everything, including the status message.
        If IsNumeric(txt_Entidade.Text) = True Then
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
            Application.DoEvents()

            Dim _Rst As ADODB.Recordset = New ADODB.Recordset
            With _Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim _SQL As String = "SELECT CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_CARTEIRA, DS_CARTEIRA FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
            Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst, _SQL)
            _SQL = String.Empty

            ' Only the first row is read, even if the view returns several for the entity.
            If _Rst.RecordCount > 0 Then

                If IsDBNull(_Rst.Fields("CD_FORMA_PAGAMENTO").Value) = False Then
                    txtFormaPagamentoGerarNF.Text = _Rst.Fields("CD_FORMA_PAGAMENTO").Value
                    lblFormaPagamentoGerarNF.Text = _Rst.Fields("DS_FORMA_PAGAMENTO").Value
                End If

                If IsDBNull(_Rst.Fields("CD_CARTEIRA").Value) = False Then
                    txtCarteiraGerarNF.Text = _Rst.Fields("CD_CARTEIRA").Value
                    lblCarteiraGerarNF.Text = _Rst.Fields("DS_CARTEIRA").Value
                End If
            End If

            _Rst.Close()
            _Rst = Nothing
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Handles the shortcut keys defined in Variaveis: search runs Get_Pedidos, table info opens
    ''' Informacao_Tabelas and exit closes the form. Each shortcut fires only when Shift is not
    ''' held.
    ''' </summary>
    Private Sub frm_Pedidos_Faturamento_Agrupado_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then
                ' Handled stays False, so the key is still passed on for normal processing after
                ' the action runs.
                e.Handled = False

                Get_Pedidos()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                Informacao_Tabelas(Me, "", "")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & (MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form is passed to Enter_Tab together with the form and the event
    ''' arguments.
    ''' </summary>
    Private Sub frm_Pedidos_Faturamento_Agrupado_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & (MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

End Class
