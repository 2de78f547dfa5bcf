' Checks and prepares a counter order. It caps the discount typed in txt_PrDesconto by the user's
' limit and holds orders below the branch minimum. It also fills the currency quote, loads the
' credit-limit history and open receivables grids, and reads user, company and branch settings
' into shared variables. Both limit checks fall back to frm_Autoriza_Credito: they tag the request
' in frm_Chamou and read the answer from X_Autorizou_Credito once that call returns. Results flow
' through shared helpers into controls or form-level variables, progress is posted to
' frm_Principal.st_Status, and every Try block hands its exception to Trata_Erros instead of
' rethrowing. Alinha_Header turns off automatic column generation on six grids, so it has to run
' before those grids are bound.
Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    'pesquisa contas a receber

    Public Sub Validar_Desconto_Maximo_Saidas_Usuario()

        'VERIFICA SE USUARIO PODE SUPERAR DESCONTO DE CONDICAO ESPECIAL ACIMA DO LIBERADO PARA USUARIO
        If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = True Then

            'VERIFICA SE CLIENTE TEM DESCONTO DE CONDICAO ESPECIAL
            If Trim(lbl_Desconto_especial.Text) <> "" Then

                'verifica se cliente tem condicao de desconto menor ou igual desconto especial
                If CDbl(lbl_Desconto_especial.Text) > 0 And CDbl(txt_PrDesconto.Text) <= CDbl(lbl_Desconto_especial.Text) Then
                    ' Leaves through the special-condition bypass after clearing any icon an
                    ' earlier call set on txt_PrDesconto.
                    ' The And evaluates both sides, so txt_PrDesconto is converted even when the
                    ' special discount is zero.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                    ' The user-limit check below is skipped on this path, so a discount up to the
                    ' client's special rate passes whatever the user's own maximum is. For
                    ' example, with a special rate of 15, a user maximum of 10 and 12 typed, the
                    ' method leaves here with no prompt.
                    Exit Sub
                End If

            End If

        End If

        ' A user maximum of zero or less means no limit, so the block is skipped and any error
        ' icon already on txt_PrDesconto is left as it was. Non-numeric text in either value makes
        ' CDbl throw, and with no Try here the exception reaches the caller.
        If CDbl(Pr_Maximo_Desconto_Usuario) > 0 Then
            If CDbl(txt_PrDesconto.Text) > CDbl(Pr_Maximo_Desconto_Usuario) Then
                ' For example, with a user maximum of 10 and 12 typed, the user is asked whether
                ' to seek authorization. No marks the field with the error message and stops,
                ' while Yes opens the authorization form.
                If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine & "DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    ' The suffix tells which limit is being authorized. Verifica_Minimo_Pedido
                    ' opens the same form with "_Valor_Minimo".
                    frm_Chamou = Me.Name & "_Desconto_Maximo"
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    ' X_Autorizou_Credito is read as soon as Centra_Pesquisa_Sem_Maximizar
                    ' returns, so the authorization outcome must already be set by then.
                    If X_Autorizou_Credito = False Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            Else
                ' A discount within the limit, such as 8 against 10, gets an empty message, the
                ' same call the authorized branch makes.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns True when the order may be issued: a zero or negative total, a branch with no row in
    ''' TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS, a total at or above the minimum, or an authorized
    ''' exception all reach the final Return True. It returns False on refusal and also when an
    ''' exception is caught, because the Catch falls through to End Function and a Boolean defaults
    ''' to False.
    ''' </summary>
    Private Function Verifica_Minimo_Pedido() As Boolean
        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Filial Usa Valor Mínimo para Pedidos."
            ' DoEvents lets the status bar repaint before the lookups block the UI thread.
            Application.DoEvents()
            If CDbl(ed_VlTotalNF.Text) > 0 Then

                'VERIIFICA SE USA VALOR MÍNITO DE PEDIDO
                If Busca_Count("TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & Codigo_Filial) > 0 Then
                    'VERIFICA VALOR MÍNIMO DE PEDIDO
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Mínimo para Emissão do Pedido."
                    Application.DoEvents()
                    ' txt_Cliente is parsed with the invariant culture, so a blank or non-numeric
                    ' client code throws here and the function ends up returning False through the
                    ' Catch.
                    Dim NR_CPFCNPJ_Cliente As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                          Me.Name,
                                                                          "NR_CPFCNPJ",
                                                                          "TBL_ENTIDADES",
                                                                          "CD_ENTIDADE = " & Long.Parse(txt_Cliente.Text, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture),
                                                                          "",
                                                                          "")

                    Dim Vl_Minimo_Pedido As String = ""

                    ' A document of 18 or more characters takes the PJ minimum. Shorter values,
                    ' including an empty result, take the PF minimum.
                    If Len(NR_CPFCNPJ_Cliente) >= 18 Then 'VERIFICA VALOR PARA PESSOA JURIDICA
                        Vl_Minimo_Pedido = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                          Me.Name,
                                                                          "VL_MINIMO_PEDIDO_PJ",
                                                                          "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS",
                                                                          "CD_FILIAL = " & Codigo_Filial,
                                                                          "",
                                                                          "")
                    Else
                        Vl_Minimo_Pedido = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                          Me.Name,
                                                                          "VL_MINIMO_PEDIDO_PF",
                                                                          "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS",
                                                                          "CD_FILIAL = " & Codigo_Filial,
                                                                          "",
                                                                          "")
                    End If

                    ' For example, a total of 150 against a minimum of 200 prompts for
                    ' authorization, while 250 passes. An empty minimum makes CDbl throw, which
                    ' also ends in False.
                    If CDbl(ed_VlTotalNF.Text) < CDbl(Vl_Minimo_Pedido) Then
                        If MsgBox("Valor do Pedido Abaixo do Mínimo Permitido!" & vbNewLine & vbNewLine & "DESEJA AUTORIZAR EMISSÃO DO PEDIDO?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            frm_Chamou = Me.Name & "_Valor_Minimo"
                            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If X_Autorizou_Credito = False Then
                                Return False
                            End If
                        Else
                            Return False
                        End If

                    End If

                End If

            End If

            Return True

        Catch ex As Exception
            ' The message carries the method name, taken by reflection, together with the form
            ' name, so Trata_Erros receives where the failure happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Fills txt_VlCotacao with the latest positive quote for the currency in txt_Moeda. It does
    ''' nothing unless the currency code is numeric and the emission date parses as a date.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()
        Try
            If IsNumeric(txt_Moeda.Text) = False Then
                Exit Sub
            End If
            If IsDate(txt_DtEmissao.Text) = False Then
                Exit Sub
            End If

            ' Formata_Campos runs before the lookup and again after txt_VlCotacao is written, so
            ' the new quote also passes through it.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            Application.DoEvents()
            'BUSCA COTACAO
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & "  ") > 0 Then
                ' The count above uses the same filter, so this lookup runs only when at least one
                ' positive quote exists. The TOP 1 and descending DT_COTACAO fragments pick the
                ' latest-dated one.
                txt_VlCotacao.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                        Me.Name,
                                                        "VL_COTACAO",
                                                        "TBL_FINANCEIRO_MOEDAS_COTACAO",
                                                        "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text,
                                                        "TOP 1 VL_COTACAO",
                                                        " ORDER BY DT_COTACAO DESC ")
            Else
                ' With no positive quote on record, the field falls back to the fixed text
                ' "1,0000".
                txt_VlCotacao.Text = "1,0000"
            End If

            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the credit-limit change history of one client into dgv_Historico_Alteracoes, in
    ''' CD_HISTORICO order. A non-numeric code returns without touching the grid, so the previous
    ''' client's history stays on screen.
    ''' </summary>
    Private Sub Carrega_Grid_Limite_Credito(ByVal Cod_Cliente As String)
        Try

            If IsNumeric(Cod_Cliente) = False Then
                Exit Sub
            End If

            ' A fresh DataSet and BindingSource are built on each call, unlike the shared ones
            ' used for receivables, so nothing from an earlier client carries over.
            Dim Ds_grid As New DataSet
            Dim Bs_grid As New BindingSource

            Dim Q_Grid As String = "SELECT DT_CADASTRO, DS_LOGIN, VL_LIMITE_ATUAL, VL_LIMITE_ANTERIOR " &
                    "FROM DBO.SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO " &
                    "WHERE (CD_ENTIDADE = " & Cod_Cliente &
                    ") ORDER BY CD_HISTORICO"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)
            Set_Data_Pesquisa(Q_Grid, Ds_grid, "SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO", 0)
            Bs_grid.DataSource = Ds_grid
            Bs_grid.DataMember = Ds_grid.Tables("SEL_ENTIDADES_LIMITE_CREDITO_HISTORICO").TableName
            ' With AutoGenerateColumns turned off in Alinha_Header, binding adds no columns of its
            ' own to this grid.
            dgv_Historico_Alteracoes.DataSource = Bs_grid

            If dgv_Historico_Alteracoes.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' The first row is selected only when rows exist, which avoids indexing into an
                ' empty grid.
                dgv_Historico_Alteracoes.Rows(0).Selected = True

            End If
            Loading_Fim(False)

            Dim Linha_Campo_Pesquisa As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Lists the open receivables of one client in the current company and branch in
    ''' dgv_Contas_AReceber. It refuses to run while frm_Principal.ErrorProvider still holds
    ''' messages on this form; in that case it shows a warning and calls Seta_Foco_Erro instead.
    ''' </summary>
    Public Sub Contas_AReceber(ByVal Cod_Cliente As String)
        Try

            If IsNumeric(Cod_Cliente) = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()

            'VERIFICA DADOS ANTES DE PESQUISAR
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' This check uses the same ErrorProvider that
                ' Validar_Desconto_Maximo_Saidas_Usuario writes to, so an unresolved discount
                ' message blocks the search.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The filter keeps rows with CD_LANCAMENTO > 0 and VL_SALDO > 0 that match the
            ' company, branch and client codes. Taken together, the two due-date tests accept a
            ' date on either side of the server's current day, so any non-null due date qualifies.
            Dim Complemento_Sql As String = "(CD_LANCAMENTO > 0)"

            Complemento_Sql += " AND (DT_VENCIMENTO <= CONVERT(DATETIME, '" &
                Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)" &
                " OR DT_VENCIMENTO >= CONVERT(DATETIME, '" &
                Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"

            Complemento_Sql += " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            Complemento_Sql += " AND (CD_FILIAL = " & Codigo_Filial & ")"
            Complemento_Sql += " AND (CD_CLIENTE = " & Cod_Cliente & ")"

            Dim Rst_Pesquisa_Select As New ADODB.RecordsetClass
            Loading_Inicia(False)

            ' Ds_Contas_AReceber and Bs_Contas_AReceber are form-level and reused across calls.
            ' The DataSet is cleared first so that one client's titles do not remain under the
            ' next client's.
            Ds_Contas_AReceber.Clear()
            Call Set_Data_Pesquisa("SELECT CD_LANCAMENTO, DT_EMISSAO, NR_DOCUMENTO, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA, VL_SALDO, CD_NOTA_FATURAMENTO " &
                                       "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA" &
                                       " WHERE (" & Complemento_Sql & ")",
                                       Ds_Contas_AReceber,
                                       "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA",
                                       0)

            ' Rebinding the same BindingSource on each call keeps dgv_Contas_AReceber pointed at a
            ' single source across searches.
            Bs_Contas_AReceber.DataSource = Ds_Contas_AReceber
            Bs_Contas_AReceber.DataMember = Ds_Contas_AReceber.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA").TableName
            dgv_Contas_AReceber.DataSource = Bs_Contas_AReceber

            Loading_Fim(False)

            Call Formata_Campos()
            Dim Linha_Campo_Pesquisa As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads three per-user flags from TBL_USUARIOS into shared variables. The fields are read
    ''' without a row-count check, so when no user row matches, the field access on the empty
    ''' recordset raises. Trata_Erros then reports it and the flags keep their earlier values.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Try
            Dim Rst_Sql As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Q_Sql As String = ""

            With Rst_Sql
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Q_Sql = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_PEDIDOS, X_DIGITA_LOTE " &
                    " FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario
                ' The client-side cursor is set before Abrir_RecordSet opens the query, because
                ' ADO fixes the cursor location when the recordset opens.
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Sql, Q_Sql)

                Q_Sql = String.Empty

                X_Permitir_Usuario_Almoxarifado = .Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value
                X_Altera_Valor_Pedido = .Fields("X_ALTERA_VALOR_PEDIDOS").Value
                X_Digita_Lote = .Fields("X_DIGITA_LOTE").Value

                .Close()
            End With

            Rst_Sql = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Turns the company's packaging-type and warehouse-control flags into the integers 1 or 0 in
    ''' Usa_Tipo_Embalagem and Usa_Controle_por_Almoxarifado. As with the user settings there is no
    ''' row check, so a missing company ends in Trata_Erros with both values unchanged.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim Rst_Sql As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Q_Sql As String = ""

            With Rst_Sql
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient


                Q_Sql = "SELECT X_USA_CONTROLE_LOTES, X_USA_TIPO_EMBALAGEM, X_USA_CONTROLE_ALMOXARIFADO, " &
                        "X_NATUREZA_ESTOQUE_USUARIO " &
                    "FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Sql, Q_Sql)

                Q_Sql = String.Empty
                If .Fields("X_USA_TIPO_EMBALAGEM").Value = True Then
                    Usa_Tipo_Embalagem = 1
                Else
                    Usa_Tipo_Embalagem = 0
                End If

                If .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                    Usa_Controle_por_Almoxarifado = 1
                Else
                    Usa_Controle_por_Almoxarifado = 0
                End If

                .Close()
            End With

            Rst_Sql = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the branch's default warehouse and decimal places, then formats the quantity and
    ''' unit-price columns of dgv_Detalhamento from them.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim Rst_Sql As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Q_Sql As String

            With Rst_Sql
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Q_Sql = "SELECT CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO, NR_CASAS_DECIMAIS_QUANTIDADES, " &
                    "NR_CASAS_DECIMAIS_VALOR_UNITARIO " &
                    "FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & Codigo_Filial &
                    " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Sql, Q_Sql)

                Q_Sql = String.Empty
                ' When a row is found, each value is copied only if it is numeric, so a null
                ' column leaves that shared variable as it was. When no row matches, both decimal
                ' counts become 2 and the default warehouse is left untouched.
                If .RecordCount > 0 Then

                    If IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then
                        Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                        Ds_Almoxarifado_Padrao = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                    End If

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If

                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If

                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                ' For example, 3 decimal places gives the format "n3", so quantities show three
                ' digits after the separator. A count of zero or less leaves the column's existing
                ' format in place.
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & CStr(Numero_Casas_Decimais_Quantidade)
                End If

                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & CStr(Numero_Casas_Decimais_Vl_Unitario)
                End If

                .Close()
            End With

            Rst_Sql = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets header alignment on dgv_Detalhamento and dgv_Contas_AReceber, then switches off
    ''' automatic column generation on six grids so that later bindings add no columns of their own.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            ' The first five columns are addressed by position and two more by name, so reordering
            ' the grid's columns changes which header gets which alignment.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.Columns("NR_PESO_BRUTO_TOTAL_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            'alinha componentes do grid contas a receber
            dgv_Contas_AReceber.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            'inhibi a criação automática de colunas no grid
            dgv_Detalhamento.AutoGenerateColumns = False
            ' These settings must be in place before any DataSource assignment. While a grid's
            ' AutoGenerateColumns is still True, binding adds a column for every field the query
            ' returns.
            dgv_Historico_Alteracoes.AutoGenerateColumns = False
            dgv_Contas_AReceber.AutoGenerateColumns = False
            dgv_UltimaVenda.AutoGenerateColumns = False
            dgv_Pedidos.AutoGenerateColumns = False
            dgv_Pedidos_Itens.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
