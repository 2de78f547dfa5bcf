' Loads the material history grids of this form, one search per database view (production-order
' consumption, orders, quotes, sales, issued notes, purchases and quotations). Each Get_ method
' reads the same filter text boxes and builds a WHERE clause on top of a fixed key condition. It
' then clears its dataset, has Procedures.Set_Data_Pesquisa fill a table named after the view, and
' rebinds its binding source, its grid and the shared nav_Bar. Data_Inicial_Filtro gives every
' date filter its lower bound. Because nav_Bar is rebound on each load, it pages through whichever
' grid was searched last, and the main form's status text is reset to "Pronto." whether the search
' succeeds or fails.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Historico_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The start date of the date filters as yyyy-MM-dd. An empty start date filters from the
    ''' earliest date, so a final date alone still limits the search.
    ''' </summary>
    Private Function Data_Inicial_Filtro() As String
        ' IsDate guards CDate, so a blank or malformed start box falls back to Date.MinValue,
        ' which formats as year 0001 and lies below any stored date. A valid start date is
        ' rewritten year first so it matches, as text, the layout that CONVERT style 23 gives the
        ' database column.
        Return Format(If(IsDate(txt_DtInicial.Text), CDate(txt_DtInicial.Text), Date.MinValue), "yyyy-MM-dd")
    End Function

    ''' <summary>
    ''' Fills Ds_Ordem_Producao_Consumo from the production-order consumption view, matching the
    ''' entity box against CD_CLIENTE. Unlike the order and quote searches, it shows no message when
    ''' nothing matches and has no ORDER BY, so rows come in whatever order the view returns.
    ''' </summary>
    Private Sub Get_Ordem_Producao_Consumo()
        ' Building the clause is inside the Try as well, so a failure at any step ends in the
        ' single Catch below.
        Try
            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Produção Consumo."
            ' DoEvents lets the status label repaint before the query blocks the UI thread;
            ' without it the waiting message may not appear until the search has finished.
            Application.DoEvents()

            'Definições
            Dim _Where As String

            ' Starting with a condition on the key lets every later filter be appended as " AND
            ' (...)" without checking whether it is the first one; it also leaves out rows whose
            ' key is zero or negative.
            _Where = "(CD_ENTRADA > 0)"

            ' IsNumeric is False for an empty box, so a blank field adds no condition, while a
            ' numeric value is pasted into the SQL as typed.
            If IsNumeric(txt_Entidade.Text) Then
                _Where = _Where & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                _Where = _Where & " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                _Where = _Where & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            'Filtra por Produto
            If IsNumeric(txt_Produto.Text) Then
                _Where = _Where & " AND (CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            'Filtra Data Final
            If IsDate(txt_DtFinal.Text) Then
                ' Applied only when the final date is valid, with the start taken from
                ' Data_Inicial_Filtro. Style 23 turns DT_ENTRADA into year-month-day text with no
                ' time part, so BETWEEN compares strings of the same layout and the whole final
                ' day is included. An empty start and a final day D give BETWEEN the year-0001
                ' minimum AND D.
                _Where &= " AND (CONVERT(VARCHAR, DT_ENTRADA, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            'Filtra por Numero de Serie
            If Trim(txt_Serie.Text) <> "" Then
                ' When a serial number is typed, the clause from Verifica_Numero_Serie replaces
                ' _Where entirely, so the entity, company, branch, product and date conditions
                ' built above are not part of that search.
                _Where = Verifica_Numero_Serie()
            End If

            'Define Auto Incrementar
            Dim _Rst As New ADODB.Recordset

            'Zera Dataset
            Procedures.Loading_Inicia(False)
            ' The previous search's rows are removed before the new fill, so the grid shows only
            ' this query's result.
            Ds_Ordem_Producao_Consumo.Clear()

            'Chama a Rotina de Pesquisa no Mobi
            Procedures.Set_Data_Pesquisa("SELECT CD_ENTRADA, CD_FILIAL, CD_EMPRESA, DT_ENTRADA, DS_CLIENTE, NR_QUANTIDADE_APONTADA, VL_CUSTO_TOTAL_QUANTIDADE_APONTADA FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_OP_CONSUMO WHERE (" & _Where & ")", _
                                          Ds_Ordem_Producao_Consumo, _
                                          "SEL_PESQUISA_HISTORICO_MATERIAIS_OP_CONSUMO", _
                                          0L)

            'Define novamente o Data Source e Members
            Bs_Ordem_Producao_Consumo.DataSource = Ds_Ordem_Producao_Consumo
            ' Tables(name) returns Nothing if the fill produced no table of that name; reading
            ' TableName then throws, and the Catch below ends the loading state and reports the
            ' error.
            Bs_Ordem_Producao_Consumo.DataMember = Ds_Ordem_Producao_Consumo.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_OP_CONSUMO").TableName

            ' nav_Bar is shared by every grid of the form, so from here on it pages through this
            ' result until another Get_ method rebinds it.
            nav_Bar.BindingSource = Bs_Ordem_Producao_Consumo
            dgv_Ordem_Producao_Consumo.DataSource = Bs_Ordem_Producao_Consumo
            Procedures.Loading_Fim(False)

            'Limpa variaveis
            Dim _Cmd As String = String.Empty
            _Rst = Nothing

            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Pronto."
        Catch _Erro As Exception
            ' Loading_Fim and the status reset are repeated here because an exception thrown after
            ' Loading_Inicia skips the ones in the Try.
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            ' GetCurrentMethod().Name adds the routine's own name, here
            ' Get_Ordem_Producao_Consumo, to the error text handed to Trata_Erros together with
            ' the form name.
            Call Procedures.Trata_Erros(_Erro.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Searches the orders view, matching the entity box against CD_ENTIDADE, adds a status filter
    ''' and lists the newest emission first. It is one of two searches that tell the user when
    ''' nothing matched.
    ''' </summary>
    Private Sub Get_Pedidos()
        Try
            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Requisições do Material."
            Application.DoEvents()

            'Definições
            Dim _Where As String

            ' Same key-first pattern as the other searches, here on CD_PEDIDO.
            _Where = "(CD_PEDIDO > 0)"

            If IsNumeric(txt_Entidade.Text) Then
                _Where = _Where & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                _Where = _Where & " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                _Where = _Where & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            'Filtra por Produto
            If IsNumeric(txt_Produto.Text) Then
                _Where = _Where & " AND (CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            'Filtra Data Final
            If IsDate(txt_DtFinal.Text) Then
                ' Same text-date rule as the other searches, applied to DT_EMISSAO.
                _Where &= " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            'Filtra por Numero de Serie
            If Trim(txt_Serie.Text) <> "" Then
                ' The serial-number clause replaces the filters collected so far, but the status
                ' filter below is appended afterwards and still applies.
                _Where = Verifica_Numero_Serie()
            End If

            'Filtra Status
            If txt_Status <> 0 Then
                ' A status of 0 means no status filter; any other value becomes CD_STATUS = value.
                ' Status 3, for instance, appends " AND (CD_STATUS = 3)".
                _Where = _Where & " AND (CD_STATUS = " & txt_Status & ")"
            End If

            'Define Auto Incrementar
            Dim _Rst As New ADODB.Recordset

            'Zera Dataset
            Procedures.Loading_Inicia(False)
            ' Clears the orders dataset so only this search's rows reach dgv_Pedidos.
            Ds_Pedidos.Clear()

            'Chama a Rotina de Pesquisa no Mobi
            Procedures.Set_Data_Pesquisa("SELECT CD_PEDIDO, CD_FILIAL, CD_EMPRESA, DT_EMISSAO, DS_ENTIDADE, NR_QUANTIDADE, VL_UNITARIO, CD_STATUS , DS_STATUS FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_PEDIDOS WHERE (" & _Where & ") ORDER BY DT_EMISSAO DESC", _
                                          Ds_Pedidos, _
                                          "SEL_PESQUISA_HISTORICO_MATERIAIS_PEDIDOS", _
                                          0L)

            'Define novamente o Data Source e Members
            Bs_Pedidos.DataSource = Ds_Pedidos
            Bs_Pedidos.DataMember = Ds_Pedidos.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_PEDIDOS").TableName

            nav_Bar.BindingSource = Bs_Pedidos
            dgv_Pedidos.DataSource = Bs_Pedidos

            ' RowCount is read after the grid is bound, so it reflects this query. An empty result
            ' shows a message; otherwise focus moves to the grid. Loading_Fim runs only after the
            ' message box is closed.
            If dgv_Pedidos.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pedidos.Focus()
            End If
            Procedures.Loading_Fim(False)

            'Limpa variaveis
            Dim _Cmd As String = String.Empty
            _Rst = Nothing

            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Pronto."
        Catch _Erro As Exception
            ' Ends the loading state and restores the status even when the failure happened
            ' mid-search.
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Call Procedures.Trata_Erros(_Erro.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Searches the quotes view with the same entity, company, branch, product, date and status
    ''' filters as Get_Pedidos. There is no serial-number step, so every typed filter always
    ''' applies.
    ''' </summary>
    Private Sub Get_Orcamentos()
        Try
            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()

            'Definições
            Dim _Where As String

            _Where = "(CD_ORCAMENTO > 0)"

            If IsNumeric(txt_Entidade.Text) Then
                _Where = _Where & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                _Where = _Where & " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                _Where = _Where & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            'Filtra por Produto
            If IsNumeric(txt_Produto.Text) Then
                _Where = _Where & " AND (CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            'Filtra Data Final
            If IsDate(txt_DtFinal.Text) Then
                _Where &= " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            'Filtra Status
            If txt_Status <> 0 Then
                ' A status of 0 means no status filter, as in the orders search.
                _Where = _Where & " AND (CD_STATUS = " & txt_Status & ")"
            End If

            'Define Auto Incrementar
            Dim _Rst As New ADODB.Recordset

            'Zera Dataset
            Procedures.Loading_Inicia(False)
            ' The query below returns VL_DESCONTO_ITENS as the sum of the item and general
            ' discounts, so 5.00 plus 2.00 shows as 7.00 in the column bound to that name.
            Ds_Orcamentos.Clear()

            'Chama a Rotina de Pesquisa no Mobi
            Procedures.Set_Data_Pesquisa("SELECT CD_ORCAMENTO, CD_FILIAL, CD_EMPRESA, DT_EMISSAO, DS_ENTIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_DESCONTO_ITENS + VL_DESCONTO AS VL_DESCONTO_ITENS, VL_TOTAL_LIQUIDO, CD_STATUS, DS_STATUS FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_ORCAMENTOS WHERE (" & _Where & ") ORDER BY DT_EMISSAO DESC", _
                                          Ds_Orcamentos, _
                                          "SEL_PESQUISA_HISTORICO_MATERIAIS_ORCAMENTOS", _
                                          0L)

            'Define novamente o Data Source e Members
            Bs_Orcamentos.DataSource = Ds_Orcamentos
            Bs_Orcamentos.DataMember = Ds_Orcamentos.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_ORCAMENTOS").TableName

            nav_Bar.BindingSource = Bs_Orcamentos
            dgv_Orcamentos.DataSource = Bs_Orcamentos

            ' As in the orders search, an empty result gives a message and a filled one moves
            ' focus to the grid before the loading state ends.
            If dgv_Orcamentos.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Orcamentos.Focus()
            End If
            Procedures.Loading_Fim(False)

            'Limpa variaveis
            Dim _Cmd As String = String.Empty
            _Rst = Nothing

            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Pronto."
        Catch _Erro As Exception
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Call Procedures.Trata_Erros(_Erro.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Searches the sales view, matching the entity box against CD_CLIENTE, adds the branch-sharing
    ''' condition and computes the net total in the query itself.
    ''' </summary>
    Private Sub Get_Vendas()
        Try
            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()

            'Definições
            Dim _Where As String

            ' Key condition on CD_LANCAMENTO; the following filters are appended with AND.
            _Where = "(CD_LANCAMENTO > 0)"

            If IsNumeric(txt_Entidade.Text) Then
                _Where = _Where & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                _Where = _Where & " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                _Where = _Where & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            'Filtra por Produto
            If IsNumeric(txt_Produto.Text) Then
                _Where = _Where & " AND (CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            'Filtra Status
            If IsNumeric(txt_Status) Then
                ' Here the status is first checked with IsNumeric, and 0 still means no status
                ' filter.
                If txt_Status <> 0 Then
                    _Where = _Where & " AND (CD_STATUS = " & txt_Status & ")"
                End If
            End If

            'Filtra Data Final
            If IsDate(txt_DtFinal.Text) Then
                ' Same date rule on DT_EMISSAO; the order of the AND conditions does not change
                ' the result.
                _Where &= " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            'compartilhamento entre filiais
            _Where &= Funcoes.Get_Filtro_Material_Filial(Me)

            'Filtra por Numero de Serie
            If Trim(txt_Serie.Text) <> "" Then
                ' The branch-sharing text appended just above is concatenated as is, so it must be
                ' empty or start with its own AND. A typed serial number replaces it along with
                ' every other filter.
                _Where = Verifica_Numero_Serie()
            End If

            'Define Auto Incrementar
            Dim _Rst As New ADODB.Recordset

            'Zera Dataset
            Procedures.Loading_Inicia(False)
            ' The query below derives VL_TOTAL_LIQUIDO as VL_TOTAL minus VL_DESCONTO_ITEM cast to
            ' DECIMAL(18,2), so 150.00 minus 12.50 gives 137.50.
            Ds_NotasFaturamento.Clear()

            'Chama a Rotina de Pesquisa no Mobi
            Procedures.Set_Data_Pesquisa("SELECT CD_LANCAMENTO, CD_FILIAL, CD_EMPRESA, NR_DOCUMENTO, DT_EMISSAO, DS_CLIENTE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO_ITEM, CAST(VL_TOTAL - VL_DESCONTO_ITEM AS DECIMAL(18,2)) AS VL_TOTAL_LIQUIDO FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_VENDA WHERE (" & _Where & ") ORDER BY DT_EMISSAO DESC", _
                                          Ds_NotasFaturamento, _
                                          "SEL_PESQUISA_HISTORICO_MATERIAIS_VENDA", _
                                          0L)

            'Define novamente o Data Source e Members
            Bs_NotasFaturamento.DataSource = Ds_NotasFaturamento
            Bs_NotasFaturamento.DataMember = Ds_NotasFaturamento.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_VENDA").TableName

            nav_Bar.BindingSource = Bs_NotasFaturamento
            ' Sales are bound through Bs_NotasFaturamento to dgv_Vendas, and no message is shown
            ' when nothing matches.
            dgv_Vendas.DataSource = Bs_NotasFaturamento
            Procedures.Loading_Fim(False)

            'Limpa variaveis
            Dim _Cmd As String = String.Empty
            _Rst = Nothing

            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Pronto."
        Catch _Erro As Exception
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Call Procedures.Trata_Erros(_Erro.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Searches the issued-notes view, matching the entity box against CD_ENTIDADE. Its status text
    ''' is the same as the sales search's, and it has no status filter.
    ''' </summary>
    Private Sub Get_Notas_Emitidas()
        Try
            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()

            'Definições
            Dim _Where As String

            ' Key condition on CD_NOTA, with the remaining filters appended after it.
            _Where = "(CD_NOTA > 0)"

            If IsNumeric(txt_Entidade.Text) Then
                _Where = _Where & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                _Where = _Where & " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                _Where = _Where & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            'Filtra por Produto
            If IsNumeric(txt_Produto.Text) Then
                _Where = _Where & " AND (CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            'Filtra Data Final
            If IsDate(txt_DtFinal.Text) Then
                _Where &= " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If


            'Filtra por Numero de Serie
            If Trim(txt_Serie.Text) <> "" Then
                ' A serial number again replaces every filter built above.
                _Where = Verifica_Numero_Serie()
            End If

            'Define Auto Incrementar
            Dim _Rst As New ADODB.Recordset

            'Zera Dataset
            Procedures.Loading_Inicia(False)
            ' The query below selects both the converted quantity and unit value and the original
            ' ones, with NR_FATOR_CONVERSAO between them, plus DT_DISTRATO.
            Ds_NotasEmitidas.Clear()

            'Chama a Rotina de Pesquisa no Mobi
            Procedures.Set_Data_Pesquisa("SELECT CD_NOTA, CD_FILIAL, CD_EMPRESA, NR_DOCUMENTO, DT_EMISSAO, DS_ENTIDADE, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, NR_FATOR_CONVERSAO, NR_QUANTIDADE, VL_UNITARIO, DT_DISTRATO FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_NOTAS_EMITIDAS WHERE (" & _Where & ") ORDER BY DT_EMISSAO DESC", _
                                          Ds_NotasEmitidas, _
                                          "SEL_PESQUISA_HISTORICO_MATERIAIS_NOTAS_EMITIDAS", _
                                          0L)

            'Define novamente o Data Source e Members
            Bs_NotasEmitidas.DataSource = Ds_NotasEmitidas
            Bs_NotasEmitidas.DataMember = Ds_NotasEmitidas.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_NOTAS_EMITIDAS").TableName

            nav_Bar.BindingSource = Bs_NotasEmitidas
            ' Issued notes appear in dgv_OutrasNF through Bs_NotasEmitidas.
            dgv_OutrasNF.DataSource = Bs_NotasEmitidas
            Procedures.Loading_Fim(False)

            'Limpa variaveis
            Dim _Cmd As String = String.Empty
            _Rst = Nothing

            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Pronto."
        Catch _Erro As Exception
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Call Procedures.Trata_Erros(_Erro.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Searches the purchase view. Here the entity box is matched against CD_FORNECEDOR, so it
    ''' filters by supplier, not customer.
    ''' </summary>
    Private Sub Get_Compras()
        Try
            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Compras do Material."
            Application.DoEvents()

            'Definições
            Dim _Where As String

            ' Key condition on CD_ENTRADA of the purchase view.
            _Where = "(CD_ENTRADA > 0)"

            If IsNumeric(txt_Entidade.Text) Then
                _Where = _Where & " AND (CD_FORNECEDOR = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                _Where = _Where & " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                _Where = _Where & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            'Filtra por Produto
            If IsNumeric(txt_Produto.Text) Then
                _Where = _Where & " AND (CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            'Filtra Data Final
            If IsDate(txt_DtFinal.Text) Then
                _Where &= " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            'Filtra por Numero de Serie
            If Trim(txt_Serie.Text) <> "" Then
                ' The serial-number clause replaces the supplier, company, branch, product and
                ' date conditions.
                _Where = Verifica_Numero_Serie()
            End If

            'Define Auto Incrementar
            Dim _Rst As New ADODB.Recordset

            'Zera Dataset
            Procedures.Loading_Inicia(False)
            ' The purchase query returns tax and freight fields (ICMS, ICMS ST, IPI, MVA) and the
            ' receipt date, newest emission first.
            Ds_NotasEntrada.Clear()

            'Chama a Rotina de Pesquisa no Mobi
            Procedures.Set_Data_Pesquisa("SELECT CD_ENTRADA, CD_FILIAL, CD_EMPRESA, NR_DOCUMENTO, DT_EMISSAO, DT_RECEBIMENTO_NF, DS_FORNECEDOR, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, NR_FATOR_CONVERSAO, NR_QUANTIDADE, VL_UNITARIO, VL_ICMS, VL_FRETE, VL_FRETEAP, AL_IPI, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, VL_UNITARIO_LIQUIDO, VL_CUSTO_OPERACAO, AL_ICMS, VL_ICMS_ST, AL_ICMS_ST, MVA FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA WHERE (" & _Where & ") ORDER BY DT_EMISSAO DESC", _
                                          Ds_NotasEntrada, _
                                          "SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA", _
                                          0L)

            'Define novamente o Data Source e Members
            Bs_NotasEntrada.DataSource = Ds_NotasEntrada
            Bs_NotasEntrada.DataMember = Ds_NotasEntrada.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA").TableName

            nav_Bar.BindingSource = Bs_NotasEntrada
            ' Purchases are shown in dgv_Compras, and the shared navigator now follows this grid.
            dgv_Compras.DataSource = Bs_NotasEntrada
            Procedures.Loading_Fim(False)

            'Limpa variaveis
            Dim _Cmd As String = String.Empty
            _Rst = Nothing

            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Pronto."
        Catch _Erro As Exception
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Call Procedures.Trata_Erros(_Erro.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Searches supplier quotations by CD_FORNECEDOR with no serial-number or status filter. Unlike
    ''' the other searches it orders by DT_EMISSAO ascending, oldest first.
    ''' </summary>
    Private Sub Get_Cotacao()
        Try
            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cotações do Material."
            Application.DoEvents()

            'Definições
            Dim _Where As String

            ' Key condition on CD_COTACAO.
            _Where = "(CD_COTACAO > 0)"

            If IsNumeric(txt_Entidade.Text) Then
                _Where = _Where & " AND (CD_FORNECEDOR = " & txt_Entidade.Text & ")"
            End If

            If IsNumeric(txt_Empresa.Text) Then
                _Where = _Where & " AND (CD_EMPRESA = " & txt_Empresa.Text & ")"
            End If

            If IsNumeric(txt_Filial.Text) Then
                _Where = _Where & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            'Filtra por Produto
            If IsNumeric(txt_Produto.Text) Then
                _Where = _Where & " AND (CD_MATERIAL = " & txt_Produto.Text & ")"
            End If

            'Filtra Data Final
            If IsDate(txt_DtFinal.Text) Then
                ' The date range is the only time filter here, with the usual empty-start fallback
                ' from Data_Inicial_Filtro.
                _Where &= " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) BETWEEN CONVERT(VARCHAR, '" & Data_Inicial_Filtro() & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            'Define Auto Incrementar
            Dim _Rst As New ADODB.Recordset

            'Zera Dataset
            Procedures.Loading_Inicia(False)
            ' Clears the quotation dataset before the query below refills it.
            Ds_Cotacao.Clear()

            'Chama a Rotina de Pesquisa no Mobi
            Procedures.Set_Data_Pesquisa("SELECT CD_COTACAO, CD_FILIAL, CD_EMPRESA, CD_MOEDA, DS_MOEDA, DS_OBS, DS_FRETE, DT_EMISSAO, DS_FORNECEDOR, NR_QUANTIDADE, VL_UNITARIO, VL_FRETE, AL_ICMS, AL_IPI, PR_REDUCAO, VL_BASE_ICMS, VL_BASE_IPI, VL_ICMS, VL_ICMS_SUBST, VL_IPI, VL_FRETE, VL_OUTRAS, VL_CUSTO FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_COTACAO WHERE (" & _Where & ") ORDER BY DT_EMISSAO", _
                                          Ds_Cotacao, _
                                          "SEL_PESQUISA_HISTORICO_MATERIAIS_COTACAO", _
                                          0L)

            'Define novamente o Data Source e Members
            Bs_Cotacao.DataSource = Ds_Cotacao
            Bs_Cotacao.DataMember = Ds_Cotacao.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_COTACAO").TableName

            nav_Bar.BindingSource = Bs_Cotacao
            ' After this binding, dgv_Cotacao and nav_Bar both follow the quotation result.
            dgv_Cotacao.DataSource = Bs_Cotacao
            Procedures.Loading_Fim(False)

            'Limpa variaveis
            Dim _Cmd As String = String.Empty
            _Rst = Nothing

            'Informa Status para o Usuario
            frm_Principal.st_Status.Text = "Pronto."
        Catch _Erro As Exception
            ' As in every search, the Catch closes the loading state and resets the status before
            ' reporting through Trata_Erros.
            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
            Call Procedures.Trata_Erros(_Erro.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                        Me.Name, _
                                        Nothing)
        End Try
    End Sub

End Class
