' Runs the supplier-history searches of this form. Each search method builds a WHERE clause from
' the shared filter boxes (entity code, branch list, status options or a date range), fills its
' own DataSet through Set_Data_Pesquisa and binds the result to its own grid. The common nav_Bar
' is rebound by every search, so it follows whichever search ran last. Branch lists pass through
' Filtro_Filial, which turns a semicolon list into a chain of numeric OR terms. Every method shows
' progress in frm_Principal's status bar and sends exceptions to Trata_Erros together with its own
' method name.
Imports ADODB

Partial Public Class frm_Historico_Fornecedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Icons are taken from frm_Principal.img_Menus by fixed position, so reordering that list
    ''' changes the icon of every button here. An index outside the list raises an exception, which
    ''' is reported through Trata_Erros, and the buttons after it keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            ' nav_Bar shares the same ImageList, so its item images also resolve against
            ' img_Menus.
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Baixar.Image = frm_Principal.img_Menus.Images(11)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads this user's permission row for this form by matching DS_NOMEFORM to Me.Name, then
    ''' marks the caption read-only when insert, delete and alter are all denied. Each call appends
    ''' the suffix again.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status label repaint before the query blocks the UI thread; every
            ' search method below repeats this step for the same reason.
            Application.DoEvents()

            ' TbPermissoes is a form-level recordset; it is attached to the shared connection with
            ' a client-side cursor before Abrir_RecordSet opens it.
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty
            ' Only the current record's fields are read, so the flags come from the first matching
            ' row. The suffix is added only when all three are False; if any one permission is
            ' granted, the caption stays unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Turns a semicolon list of branch codes into the tail of an OR chain. Each trimmed piece that
    ''' parses as Long is written back in plain numeric form. Any other piece, including an empty
    ''' one left by a stray ";", becomes NULL, so no raw text from the box reaches the SQL. Example:
    ''' "1; 2;x" gives "1 OR CD_FILIAL = 2 OR CD_FILIAL = NULL".
    ''' </summary>
    Private Function Filtro_Filial(ByVal Texto As String) As String
        Dim Partes As New List(Of String)
        For Each Parte As String In Split(Texto, ";")
            Dim Valor As Long
            If Long.TryParse(Trim(Parte), Valor) Then Partes.Add(Valor.ToString()) Else Partes.Add("NULL")
        Next
        ' Callers put "CD_FILIAL = " in front and wrap the result in parentheses. The parentheses
        ' stop the ORs from escaping the surrounding AND terms, because AND binds tighter than OR.
        ' With the example above the clause reads (CD_FILIAL = 1 OR CD_FILIAL = 2 OR CD_FILIAL =
        ' NULL), and under the usual ANSI null rules the NULL term matches no row.
        Return String.Join(" OR CD_FILIAL = ", Partes)
    End Function

    ''' <summary>
    ''' Searches receivable titles. The WHERE clause starts with a positive-key term, so every later
    ''' filter can simply be appended with " AND ". The results replace the rows in
    ''' Ds_Contas_AReceber and in its grid.
    ''' </summary>
    Private Sub Contas_AReceber()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()

            Dim Sql As String = "(CD_LANCAMENTO > 0)"
            ' The company filter uses Codigo_Empresa, but it is added only when Codigo_Usuario
            ' differs from Nothing, that is, from the default value of its type. When that test
            ' fails, titles of every company are returned.
            If Codigo_Usuario <> Nothing Then
                Sql = Sql & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            ' The entity code is appended only when IsNumeric accepts the box text. Here it
            ' matches CD_CLIENTE; the payables, purchase, last-price and quotation searches match
            ' CD_FORNECEDOR, and emitted notes match CD_ENTIDADE.
            If IsNumeric(txt_Entidade.Text) Then Sql = Sql & " AND (CD_CLIENTE =" & txt_Entidade.Text & ")"
            If Trim(txt_Filial.Text) <> "" Then Sql = Sql & " AND (CD_FILIAL = " & Filtro_Filial(txt_Filial.Text) & ")"

            ' The status options are tested in order, and only the first checked one adds a
            ' filter; with none checked, titles of every status are listed. The value from
            ' Busca_DataHora_Servidor(1) is concatenated without quotes, so it goes into the SQL
            ' exactly as returned. A due date equal to that value counts as overdue, not pending,
            ' because the two tests split at > and <=.
            If X_AVencer.Checked = True Then
                Sql = Sql & " AND (DT_VENCIMENTO > " & Busca_DataHora_Servidor(1) & ") AND VL_SALDO > 0"
            ElseIf X_Vencidos.Checked = True Then
                Sql = Sql & " AND (DT_VENCIMENTO <= " & Busca_DataHora_Servidor(1) & ") AND VL_SALDO > 0"
            ElseIf X_Baixados.Checked = True Then
                ' Settled titles are those with a zero balance, whatever their due date.
                Sql = Sql & " AND (VL_SALDO = 0)"
            End If

            Dim Tabela As New ADODB.RecordsetClass

            Loading_Inicia(False)
            ' Clearing first keeps a new search from merging with the rows of the previous one.
            Ds_Contas_AReceber.Clear()
            ' The table name passed to Set_Data_Pesquisa is the one the following lines look up in
            ' Tables, so both strings must match; otherwise the lookup fails and the error goes to
            ' Trata_Erros.
            Call Set_Data_Pesquisa("SELECT CD_EMPRESA, CD_FILIAL, DS_ORIGEM, CD_LANCAMENTO, NR_DOCUMENTO, DT_EMISSAO, DT_VENCIMENTO, " &
                                   "VL_PARCELA, NR_PARCELA, DT_PAGAMENTO, " &
                                   " VL_RECEBIDO, DS_CONTA_CORRENTE, VL_SALDO, VL_JURO, VL_DESCONTO, DS_OBS_BAIXA " &
                                   "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA WHERE (" & Sql & ")", Ds_Contas_AReceber, "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", 0)

            Bs_Contas_AReceber.DataSource = Ds_Contas_AReceber
            Bs_Contas_AReceber.DataMember = Ds_Contas_AReceber.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA").TableName
            ' Rebinding the shared nav_Bar here means it navigates receivables until another
            ' search runs.
            nav_Bar.BindingSource = Bs_Contas_AReceber
            dgv_Contas_AReceber.DataSource = Bs_Contas_AReceber
            Loading_Fim(False)

            Dim PathImageEmpresa As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same flow as Contas_AReceber over the payables view: the entity box filters
    ''' CD_FORNECEDOR, and VL_PAGAMENTO is read instead of VL_RECEBIDO.
    ''' </summary>
    Private Sub Contas_APagar()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Pagar."
            Application.DoEvents()

            Dim Sql As String = "(CD_LANCAMENTO > 0)"
            If Codigo_Usuario <> Nothing Then
                Sql = Sql & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            If IsNumeric(txt_Entidade.Text) Then Sql = Sql & " AND (CD_FORNECEDOR =" & txt_Entidade.Text & ")"
            If Trim(txt_Filial.Text) <> "" Then Sql = Sql & " AND (CD_FILIAL = " & Filtro_Filial(txt_Filial.Text) & ")"

            ' Same status split as for receivables: pending titles fall after the server value and
            ' overdue ones at or before it, both with a positive balance.
            If X_AVencer.Checked = True Then
                Sql = Sql & " AND (DT_VENCIMENTO > " & Busca_DataHora_Servidor(1) & ") AND VL_SALDO > 0"
            ElseIf X_Vencidos.Checked = True Then
                Sql = Sql & " AND (DT_VENCIMENTO <= " & Busca_DataHora_Servidor(1) & ") AND VL_SALDO > 0"
            ElseIf X_Baixados.Checked = True Then
                Sql = Sql & " AND (VL_SALDO = 0)"
            End If

            Dim Tabela As New ADODB.RecordsetClass

            Loading_Inicia(False)
            Ds_Contas_APagar.Clear()
            Call Set_Data_Pesquisa("SELECT CD_EMPRESA, CD_FILIAL, DS_ORIGEM, CD_LANCAMENTO, NR_DOCUMENTO, DT_EMISSAO, DT_VENCIMENTO, " &
                                   "VL_PARCELA, NR_PARCELA, DT_PAGAMENTO, " &
                                   " VL_PAGAMENTO, DS_CONTA_CORRENTE, VL_SALDO, VL_JURO, VL_DESCONTO, DS_OBS_BAIXA " &
                                   "FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA WHERE (" & Sql & ")", Ds_Contas_APagar, "SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA", 0)

            Bs_Contas_APagar.DataSource = Ds_Contas_APagar
            Bs_Contas_APagar.DataMember = Ds_Contas_APagar.Tables("SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA").TableName
            nav_Bar.BindingSource = Bs_Contas_APagar
            dgv_Contas_APagar.DataSource = Bs_Contas_APagar
            Loading_Fim(False)

            Dim PathImageEmpresa As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Lists purchase invoices, keyed on CD_ENTRADA. Instead of status options it uses the
    ''' issue-date range, and the results go to Ds_NotasFaturamento and dgv_Compras.
    ''' </summary>
    Private Sub Notas_Compras()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Compra."
            Application.DoEvents()

            Dim Sql As String = "(CD_ENTRADA > 0)"
            If Codigo_Usuario <> Nothing Then
                Sql = Sql & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            If IsNumeric(txt_Entidade.Text) Then Sql = Sql & " AND (CD_FORNECEDOR =" & txt_Entidade.Text & ")"
            If Trim(txt_Filial.Text) <> "" Then Sql = Sql & " AND (CD_FILIAL = " & Filtro_Filial(txt_Filial.Text) & ")"

            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                ' Both txt_DtInicial and txt_DtFinal must hold a date for the range to apply.
                ' Otherwise no date filter is added.
                Sql = Sql & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " &
                                "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim Tabela As New ADODB.RecordsetClass

            Loading_Inicia(False)
            Ds_NotasFaturamento.Clear()
            Call Set_Data_Pesquisa("SELECT CD_EMPRESA, CD_FILIAL, CD_ENTRADA, NR_DOCUMENTO, DT_EMISSAO, " &
                                   "VL_TOTAL, DS_CARTEIRA, DS_FORMA_PAGAMENTO " &
                                   "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA WHERE (" & Sql & ")", Ds_NotasFaturamento, "SEL_COMPRAS_NOTAFISCAL_ENTRADA", 0)

            Bs_NotasFaturamento.DataSource = Ds_NotasFaturamento
            Bs_NotasFaturamento.DataMember = Ds_NotasFaturamento.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA").TableName
            nav_Bar.BindingSource = Bs_NotasFaturamento
            dgv_Compras.DataSource = Bs_NotasFaturamento

            Loading_Fim(False)
            Dim PathImageEmpresa As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Lists emitted notes. The entity box filters CD_ENTIDADE, and the same issue-date range as
    ''' Notas_Compras applies.
    ''' </summary>
    Private Sub Notas_Emitidas()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas Emitidas."
            Application.DoEvents()

            Dim Sql As String = "(CD_NOTA > 0)"
            If Codigo_Usuario <> Nothing Then
                Sql = Sql & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            If IsNumeric(txt_Entidade.Text) Then Sql = Sql & " AND (CD_ENTIDADE =" & txt_Entidade.Text & ")"
            If Trim(txt_Filial.Text) <> "" Then Sql = Sql & " AND (CD_FILIAL = " & Filtro_Filial(txt_Filial.Text) & ")"

            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' CDate reads each box with the client's date settings, and the result is sent to
                ' the server as yyyy-MM-dd text, so what reaches the server does not depend on how
                ' the user typed the date. BETWEEN includes both bounds.
                Sql = Sql & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " &
                                "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim Tabela As New ADODB.RecordsetClass

            Loading_Inicia(False)
            Ds_NotasEmitidas.Clear()
            Call Set_Data_Pesquisa("SELECT CD_EMPRESA, CD_FILIAL, CD_NOTA, NR_DOCUMENTO, DT_EMISSAO, DS_STATUS, " &
                                   "VL_TOTAL, DS_TIPODOCUMENTO, DS_CARTEIRA, DS_FORMA_PAGAMENTO " &
                                   "FROM DBO.SEL_NOTAS_EMITIDAS WHERE (" & Sql & ")", Ds_NotasEmitidas, "SEL_NOTAS_EMITIDAS", 0)

            Bs_NotasEmitidas.DataSource = Ds_NotasEmitidas
            Bs_NotasEmitidas.DataMember = Ds_NotasEmitidas.Tables("SEL_NOTAS_EMITIDAS").TableName
            nav_Bar.BindingSource = Bs_NotasEmitidas
            dgv_NotasEmitidas.DataSource = Bs_NotasEmitidas

            Loading_Fim(False)
            Dim PathImageEmpresa As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Lists last-purchase prices per material. Only the company, supplier and branch filters
    ''' apply; there is no date or status filter, and the key term uses CD_MATERIAL.
    ''' </summary>
    Private Sub Produtos_Ultima_Venda()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Últimas Vendas."
            Application.DoEvents()

            Dim Sql As String = "(CD_MATERIAL > 0)"
            If Codigo_Usuario <> Nothing Then
                Sql = Sql & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            If IsNumeric(txt_Entidade.Text) Then Sql = Sql & " AND (CD_FORNECEDOR =" & txt_Entidade.Text & ")"
            If Trim(txt_Filial.Text) <> "" Then Sql = Sql & " AND (CD_FILIAL = " & Filtro_Filial(txt_Filial.Text) & ")"

            Dim Tabela As New ADODB.RecordsetClass

            Loading_Inicia(False)
            Ds_Produtos_Ult_Vendas.Clear()
            Call Set_Data_Pesquisa("SELECT CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, VL_ULTIMA_COMPRA, VL_UNITARIO_LIQUIDO " &
                                   "FROM DBO.SEL_PESQUISA_VALOR_ULTIMA_COMPRA_PRODUTO WHERE (" & Sql & ")", Ds_Produtos_Ult_Vendas, "SEL_PESQUISA_VALOR_ULTIMA_COMPRA_PRODUTO", 0)

            Bs_Produtos_Ult_Vendas.DataSource = Ds_Produtos_Ult_Vendas
            Bs_Produtos_Ult_Vendas.DataMember = Ds_Produtos_Ult_Vendas.Tables("SEL_PESQUISA_VALOR_ULTIMA_COMPRA_PRODUTO").TableName
            nav_Bar.BindingSource = Bs_Produtos_Ult_Vendas
            dgv_Produtos.DataSource = Bs_Produtos_Ult_Vendas

            Loading_Fim(False)
            Dim PathImageEmpresa As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Lists purchase requests. There is no entity filter; only the company, branch and
    ''' registration-date range filters apply.
    ''' </summary>
    Private Sub Get_Solicitacao()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Solicitações."
            Application.DoEvents()

            Dim Sql As String = "(CD_SOLICITACAO > 0)"
            If Codigo_Usuario <> Nothing Then
                Sql = Sql & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then Sql = Sql & " AND (CD_FILIAL = " & Filtro_Filial(txt_Filial.Text) & ")"

            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' Style 23 turns DT_CADASTRO into yyyy-mm-dd text and drops the time, and the
                ' bounds stay text, so BETWEEN compares strings whose character order matches date
                ' order. Both end days are therefore included in full, and a request registered
                ' late on the final day still qualifies.
                Sql = Sql & " AND (CONVERT(VARCHAR, DT_CADASTRO, 23) BETWEEN CONVERT(VARCHAR, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " &
                                "CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim Tabela As New ADODB.RecordsetClass

            Loading_Inicia(False)
            Ds_Solicitacao.Clear()
            ' The WHERE clause has to name DT_CADASTRO, because an alias from the select list
            ' cannot be used there. The result column is still named DT_EMISSAO, as in the other
            ' searches.
            Call Set_Data_Pesquisa("SELECT CD_EMPRESA, CD_FILIAL, CD_SOLICITACAO, DT_CADASTRO AS DT_EMISSAO, DS_SOLICITANTE " &
                                   "FROM DBO.SEL_COMPRAS_SOLICITACAO WHERE (" & Sql & ")", Ds_Solicitacao, "SEL_COMPRAS_SOLICITACAO", 0)

            Bs_Solicitacao.DataSource = Ds_Solicitacao
            Bs_Solicitacao.DataMember = Ds_Solicitacao.Tables("SEL_COMPRAS_SOLICITACAO").TableName
            nav_Bar.BindingSource = Bs_Solicitacao
            dgv_Solicitacoes.DataSource = Bs_Solicitacao

            Loading_Fim(False)
            Dim PathImageEmpresa As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Lists quotations filtered by branch, supplier and registration date. The grid shows
    ''' DT_EMISSAO, so the filtered date and the displayed date come from different columns.
    ''' </summary>
    Private Sub Get_Cotacao()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas de Compra."
            Application.DoEvents()

            Dim Sql As String = "(CD_COTACAO > 0)"
            If Codigo_Usuario <> Nothing Then
                Sql = Sql & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then Sql = Sql & " AND (CD_FILIAL = " & Filtro_Filial(txt_Filial.Text) & ")"
            If IsNumeric(txt_Entidade.Text) Then Sql = Sql & " AND (CD_FORNECEDOR =" & txt_Entidade.Text & ")"
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' Uses the same text comparison as Get_Solicitacao, so both end days are included
                ' in full.
                Sql = Sql & " AND (CONVERT(VARCHAR, DT_CADASTRO, 23) BETWEEN CONVERT(VARCHAR, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " &
                                "CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim Tabela As New ADODB.RecordsetClass

            Loading_Inicia(False)
            Ds_Cotacao.Clear()
            Call Set_Data_Pesquisa("SELECT CD_EMPRESA, CD_FILIAL, CD_COTACAO, DT_EMISSAO, CD_FORNECEDOR, DS_FORNECEDOR, " &
                                   "VL_TOTAL, DS_CARTEIRA, DS_FORMA_PAGAMENTO " &
                                   "FROM DBO.SEL_COMPRAS_COTACAO WHERE (" & Sql & ")", Ds_Cotacao, "SEL_COMPRAS_COTACAO", 0)

            Bs_Cotacao.DataSource = Ds_Cotacao
            Bs_Cotacao.DataMember = Ds_Cotacao.Tables("SEL_COMPRAS_COTACAO").TableName
            ' From here on, nav_Bar navigates quotations until another search rebinds it.
            nav_Bar.BindingSource = Bs_Cotacao
            dgv_Cotacoes.DataSource = Bs_Cotacao

            Loading_Fim(False)
            Dim PathImageEmpresa As String = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
