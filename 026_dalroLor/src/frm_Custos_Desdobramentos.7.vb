' Helper and event code for the cost-split form, where a launch's total is split into lines by
' branch, management account and cost centre. The origin code held in Me.Tag drives almost
' everything. It picks which origin codes a query covers and which calling form supplies the
' invoice item or parcel codes. Those codes go into SQL filter fragments and into the service
' request for suggested percent and value. Other methods keep grid percentages and stored item
' numbers in line with the total and the saved rows, map configured keys to the form actions, and
' on close release the three recordsets the form holds.
Imports System.Text
Imports nMivorio.Tools

Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a comma-separated list of integer origin codes for an SQL IN-style filter. A header
    ''' origin is paired with its item origin so one query also covers the item lines. For example,
    ''' Tag = OrdensCompra yields the OrdensCompra and OrdensCompraItem codes joined by ", ".
    ''' </summary>
    Private Function ObterOrigensLancamento() As String
        Dim origens As New List(Of Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum)
        Select Case Me.Tag
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscaisEntradaCapa
                origens.AddRange({Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscaisEntradaCapa, Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscaisEntrada})
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscais
                origens.Add(Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscais)
                ' Service invoices are added only when the caller is the billing notes form; the
                ' names are compared case-insensitively through ToUpper on both sides.
                If Variaveis.frm_Chamou.ToUpper = "frm_Notas_Faturamento".ToUpper Then
                    origens.Add(Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscaisServico)
                End If
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OutrasNotas
                origens.AddRange({Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OutrasNotas, Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OutrasNotasEntrada})
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensServicoCapa
                origens.AddRange({Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensServicoCapa, Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensServico})
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensCompra
                origens.AddRange({Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensCompra, Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensCompraItem})
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotaFiscalRapida
                origens.Add(Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotaFiscalRapida)
            ' Any other origin stands alone, taking the Tag value itself as its integer code.
            Case Else
                origens.Add(CInt(Me.Tag))
        End Select
        ' ConvertAll turns each enum into its integer value, so the joined text holds numbers
        ' rather than enum names.
        Return String.Join(", ", origens.ConvertAll(Function(tipoOrigem) CInt(tipoOrigem)))
    End Function

    ''' <summary>
    ''' Returns an SQL fragment that limits rows to one invoice item, read from the item form open
    ''' for the current origin. Origins with no case below keep the empty code.
    ''' </summary>
    Private Function ObterCondicionalNotaFiscalItem(tipoApuracaoCustoFilial As Mivorio.Empresarial.Negocios.Empresas.Enums.ApuracaoCustoFilialEnum) As String

        Dim codigoItemNotaFiscal As String = ""

        Select Case Me.Tag
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscais
                ' Sales invoice items are filtered only when the branch does not calculate cost as
                ' Operacional and the caller is the sales item form; otherwise the split applies
                ' to the whole invoice.
                If tipoApuracaoCustoFilial <> Mivorio.Empresarial.Negocios.Empresas.Enums.ApuracaoCustoFilialEnum.Operacional Then
                    If Variaveis.frm_Chamou.ToUpper = "frm_Notas_Faturamento_Itens".ToUpper() Then
                        codigoItemNotaFiscal = frm_Notas_Faturamento_Itens.ed_Item.Text
                    End If
                End If
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscaisEntrada
                codigoItemNotaFiscal = frm_NotaFiscal_Entrada_Itens.ed_Item.Text
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensProducao
                ' A production order split made at header level has no consumption item, so no
                ' item filter is added.
                If Not EhDesdobramentoCapaOrdemProducao() Then
                    codigoItemNotaFiscal = frm_Ordem_Producao_Consumo.ed_Item.Text
                End If
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensServico
                codigoItemNotaFiscal = frm_Ordem_Servico_Produtos.ed_Item.Text
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensCompraItem
                codigoItemNotaFiscal = frm_Compras_Ordem_Compra_Itens.ed_Item.Text
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotaFiscalRapida
                codigoItemNotaFiscal = frm_Notas_Faturamento_Simplificado.ed_Item.Text
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscaisServico
                If tipoApuracaoCustoFilial <> Mivorio.Empresarial.Negocios.Empresas.Enums.ApuracaoCustoFilialEnum.Operacional Then
                    If Variaveis.frm_Chamou.ToUpper = "frm_Notas_Faturamento_Servicos".ToUpper() Then
                        codigoItemNotaFiscal = frm_Notas_Faturamento_Servicos.ed_Item.Text
                    End If
                End If
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OutrasNotasEntrada
                codigoItemNotaFiscal = frm_Outras_Notas_Itens.ed_Item.Text
        End Select

        Dim codigoItemNotaFiscalInt As Integer = codigoItemNotaFiscal.ToInt

        ' A code of zero or less gives an empty fragment. Item 3 gives "AND (CD_ITEM_NF = 3) ",
        ' and the trailing space lets further clauses be appended.
        Return If(codigoItemNotaFiscalInt <= 0, "", $"AND (CD_ITEM_NF = {codigoItemNotaFiscalInt}) ")
    End Function

    ''' <summary>
    ''' Recomputes each grid row's share as its cost over the form total, times 100. For example,
    ''' VL_CUSTO 250 against a total of 1000 stores 25 in NR_PERCENTUAL.
    ''' </summary>
    Private Sub AtualizarPercentualNotaFiscalItens()
        For Each linha As DataGridViewRow In dgv_Detalhamento.Rows
            Dim valorTotalItens As Decimal = ToDecimal(ed_VlTotal.Text, 0)
            Dim percentualLinha As Double = CDbl(linha.Cells("VL_CUSTO").Value) / Convert.ToDouble(valorTotalItens) * 100
            linha.Cells("NR_PERCENTUAL").Value = percentualLinha
        Next
    End Sub

    ''' <summary>
    ''' Prefills the percent and value boxes with the service's suggestion, only when ed_Item is
    ''' blank, that is, when a new line is being entered rather than an existing one edited.
    ''' </summary>
    Private Sub DefinirValores()
        If String.IsNullOrWhiteSpace(ed_Item.Text) Then
            Dim tipoOrigem = ObterTipoOrigem()
            ' The request carries the launch code, total and origin, plus the parcel number,
            ' parcel item and invoice item read from whichever calling form matches the origin.
            Dim valoresSugeridos = _custosDesdobradosServico.ObterValoresSugeridos(New Mivorio.Empresarial.Negocios.Contabilidade.Dtos.ObterValoresSugeridosDesdobramentoCustoEnvioDto With {.CodigoLancamento = ed_Lancamento.Text.ToLongNew,
                                                                                                                                                                               .NumeroParcela = ObterNumeroParcela(tipoOrigem),
                                                                                                                                                                               .CodigoItemParcela = ObterCodigoItemParcela(tipoOrigem),
                                                                                                                                                                               .ValorTotalDesdobramento = ToDecimal(ed_VlTotal.Text, 0),
                                                                                                                                                                               .Origem = tipoOrigem,
                                                                                                                                                                               .CodigoItemNotaFiscal = ObterCodigoItemNotaFiscal(tipoOrigem)})
            ' Numeric results are assigned straight to Text and rely on VB's implicit conversion
            ' to string.
            txt_NrPercentual.Text = valoresSugeridos.PercentualSugerido
            txt_VlCusto.Text = valoresSugeridos.ValorCustoSugerido

            ' A 100% suggestion is withdrawn once the grid already holds lines, so the full amount
            ' is not offered again on top of existing splits.
            If valoresSugeridos.PercentualSugerido = 100 AndAlso dgv_Detalhamento.Rows.Count > 0 Then
                txt_NrPercentual.Text = 0
                txt_VlCusto.Text = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns the Tag into the origin enum; a missing Tag maps to the enum value 0. Otherwise the
    ''' Tag is converted through its text to an integer.
    ''' </summary>
    Private Function ObterTipoOrigem() As Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum
        Dim tipoOrigem = Me.Tag
        If tipoOrigem Is Nothing Then Return CType(0, Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum)

        Return CType(tipoOrigem.ToString.ToInt, Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum)
    End Function

    ''' <summary>
    ''' Reads the parcel number from the payment-settlement form or the payable/receivable parcel
    ''' form, depending on the origin.
    ''' </summary>
    Private Function ObterNumeroParcela(origem As Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum) As Integer
        Dim numeroParcela As String = ""

        Select Case origem
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.BaixaTitulos,
                Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.BaixaTitulosAReceber
                numeroParcela = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa?.ed_NrParcela?.Text
                Dim codigoItemParcela = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa?.ed_Item?.Text
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.TituloPagarParcela
                numeroParcela = My.Forms.frm_Financeiro_Titulos_APagar_Parcelas?.ed_NrParcela?.Text
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.TituloReceberParcela
                numeroParcela = My.Forms.frm_Financeiro_Titulos_AReceber_Parcelas?.ed_NrParcela?.Text
        End Select

        ' If(..., "") turns a Nothing text from the null-conditional chain into an empty string
        ' before conversion.
        Return nMivorio.Tools.MetodosExtensao.ToInt(If(numeroParcela, ""))
    End Function

    ''' <summary>
    ''' Only the two settlement origins carry a parcel item code, read from the settlement form's
    ''' ed_Item.
    ''' </summary>
    Private Function ObterCodigoItemParcela(origem As Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum) As Integer
        Dim codigoItemParcela As String = ""

        Select Case origem
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.BaixaTitulos
                codigoItemParcela = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa?.ed_Item?.Text
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.BaixaTitulosAReceber
                codigoItemParcela = My.Forms.frm_Financeiro_Baixa_Titulos_Baixa?.ed_Item?.Text
        End Select

        Return nMivorio.Tools.MetodosExtensao.ToInt(If(codigoItemParcela, ""))
    End Function

    ''' <summary>
    ''' Gives the invoice or order item code as an integer for the suggestion request. It mirrors
    ''' ObterCondicionalNotaFiscalItem, but reads through My.Forms with null-conditionals and has no
    ''' cost-calculation check for the branch.
    ''' </summary>
    Private Function ObterCodigoItemNotaFiscal(origem As Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum) As Integer
        Dim codigoItemNotaFiscal As String = ""

        Select Case origem
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscais
                If Variaveis.frm_Chamou.ToUpper = "frm_Notas_Faturamento_Itens".ToUpper() Then
                    codigoItemNotaFiscal = My.Forms.frm_Notas_Faturamento_Itens?.ed_Item?.Text
                End If
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscaisEntrada
                codigoItemNotaFiscal = My.Forms.frm_NotaFiscal_Entrada_Itens?.ed_Item?.Text
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensProducao
                If Not EhDesdobramentoCapaOrdemProducao() Then
                    codigoItemNotaFiscal = My.Forms.frm_Ordem_Producao_Consumo?.ed_Item?.Text
                End If
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensServico
                codigoItemNotaFiscal = My.Forms.frm_Ordem_Servico_Produtos?.ed_Item?.Text
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensCompraItem
                codigoItemNotaFiscal = My.Forms.frm_Compras_Ordem_Compra_Itens?.ed_Item?.Text
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotasFiscaisServico
                If Variaveis.frm_Chamou.ToUpper = "frm_Notas_Faturamento_Servicos".ToUpper() Then
                    codigoItemNotaFiscal = My.Forms.frm_Notas_Faturamento_Servicos?.ed_Item?.Text
                End If
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.NotaFiscalRapida
                codigoItemNotaFiscal = My.Forms.frm_Notas_Faturamento_Simplificado?.ed_Item?.Text
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OutrasNotasEntrada
                codigoItemNotaFiscal = frm_Outras_Notas_Itens.ed_Item.Text
            ' These origins are listed with no body, so they keep the empty code, just like
            ' origins that are not listed.
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.OrdensCompra
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.ContaAReceber
            Case Mivorio.Empresarial.Negocios.Contabilidade.Enum.OrigemCustosDesdobramentosEnum.CaixaPequenoMovimentacao
        End Select

        Return nMivorio.Tools.MetodosExtensao.ToInt(If(codigoItemNotaFiscal, ""))
    End Function

    ''' <summary>
    ''' Focuses the first enabled field in the order branch, management account, cost centre, and
    ''' does nothing if none is enabled.
    ''' </summary>
    Private Sub AtribuirFocoPrimeiroCampoHabilitado()
        If txt_Filial.Enabled Then
            txt_Filial.Focus()
            txt_Filial.SelectionStart = 0
            ' Selecting the whole branch text lets the user overwrite the current value by typing.
            txt_Filial.SelectionLength = txt_Filial.Text.Length
        ElseIf txt_Conta_Gerencial.Enabled Then
            txt_Conta_Gerencial.Focus()
        ElseIf txt_Centro_Custo.Enabled Then
            txt_Centro_Custo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Renumbers the stored split lines of this launch and origin as 1, 2, 3… in the order the
    ''' SELECT returns them, so gaps left by deletions close up. For example, items 1, 3, 4 become
    ''' 1, 2, 3.
    ''' </summary>
    Private Sub Atualiza_Item()

        Dim CustosDesdobrados As New ADODB.Recordset

        Try

            Dim str_Sql As New Text.StringBuilder

            With CustosDesdobrados
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is used so that RecordCount gives the real row count
                ' checked below.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            str_Sql.Append("SELECT * FROM DBO.TBL_CUSTOS_DESDOBRADOS ")
            str_Sql.Append("WHERE(Cd_Lancamento = " & ed_Lancamento.Text.ToLongNew & ") And (CD_ORIGEM = " & Me.Tag & ") ")

            Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, CustosDesdobrados, str_Sql.ToString())

            str_Sql.Clear()

            Dim Contador As Integer

            If CustosDesdobrados.RecordCount > 0 Then

                Dim Item As Integer

                Contador = 1

                CustosDesdobrados.MoveFirst()

                Do While Not CustosDesdobrados.EOF

                    Item = Contador
                    ' Each UPDATE matches the old CD_ITEM together with CD_ID, so exactly the row
                    ' being read is renumbered, even while other rows already hold the new
                    ' numbers.
                    str_Sql.Append("UPDATE DBO.TBL_CUSTOS_DESDOBRADOS Set CD_ITEM = " & Item & " WHERE (CD_LANCAMENTO = " & ed_Lancamento.Text.ToLongNew & ") And " &
                                   "(CD_ITEM = " & CustosDesdobrados.Fields("CD_ITEM").Value & ") And " &
                                   "(CD_ORIGEM = " & Me.Tag & ") And " &
                                   "CD_ID = " & CustosDesdobrados.Fields("CD_ID").Value & " ")

                    ConexaoBd.CnBanco.Execute(str_Sql.ToString)

                    str_Sql.Clear()

                    Contador += 1

                    CustosDesdobrados.MoveNext()

                Loop

            End If

            CustosDesdobrados.Close()

            CustosDesdobrados = Nothing

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        Finally

            ' Fechar_Recordset runs on both the success and the error path, after the explicit
            ' Close in the Try block.
            Fechar_Recordset(CustosDesdobrados)

        End Try

    End Sub

    ''' <summary>
    ''' Centres the headers of the code and date columns and right-aligns the percent and value
    ''' headers, so they line up with numeric content.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_CENTRO_CUSTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_CONTA_GERENCIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_COMPETENCIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_PERCENTUAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_CUSTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With AutoGenerateColumns off, binding a data source to the grid does not add a
            ' column for every field beyond the designed ones.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' On close, each of the three ADODB recordsets is closed only if its State is 1 (adStateOpen),
    ''' then released, before the form is handed to Procedures.Libera_Form.
    ''' </summary>
    Private Sub frm_Custos_Desdobramentos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbDesdobramento.State = 1 Then

                TbDesdobramento.Close()

            End If

            TbDesdobramento = Nothing

            If TbDesdobramentoTotal.State = 1 Then

                TbDesdobramentoTotal.Close()

            End If

            TbDesdobramentoTotal = Nothing

            If TbPermissoes.State = 1 Then

                TbPermissoes.Close()

            End If

            TbPermissoes = Nothing

            Call Procedures.Libera_Form(Me)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Maps the keys configured in Variaveis to the form actions. Each branch fires only when that
    ''' key is pressed and Shift is not held.
    ''' </summary>
    Private Sub frm_Custos_Desdobramentos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Novo = True And e.Shift = 0 Then

                ' Handled stays False, so the key event still reaches the rest of the key handling
                ' chain.
                e.Handled = False

                ' After a new record is started, focus moves to the first editable field so typing
                ' can begin at once.
                Novo(0)

                AtribuirFocoPrimeiroCampoHabilitado()

            ElseIf e.KeyCode = Variaveis.Cd_Salvar = True And e.Shift = 0 Then

                e.Handled = False

                Gravar(0)

            ElseIf e.KeyCode = Variaveis.Cd_Imprimir = True And e.Shift = 0 Then

                e.Handled = False

                Relatorio()

            ElseIf e.KeyCode = Variaveis.Cd_Editar = True And e.Shift = 0 Then

                e.Handled = False

                Alterar()

            ElseIf e.KeyCode = Variaveis.Cd_Excluir = True And e.Shift = 0 Then

                e.Handled = False

                Excluir()

            ElseIf e.KeyCode = Variaveis.Cd_Cancelar = True And e.Shift = 0 Then

                e.Handled = False

                AtribuirFocoPrimeiroCampoHabilitado()

                Cancelar()

            ElseIf e.KeyCode = Variaveis.Cd_InfoTab = True And e.Shift = 0 Then

                e.Handled = False

                ' Shows table information for TBL_CUSTOS_DESDOBRADOS and its selection view
                ' SEL_CUSTOS_DESDOBRADOS.
                Call Procedures.Informacao_Tabelas(Me, "TBL_CUSTOS_DESDOBRADOS", "SEL_CUSTOS_DESDOBRADOS")

            ElseIf e.KeyCode = Variaveis.Cd_Sair = True And e.Shift = 0 Then

                e.Handled = False

                Me.Close()

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Custos_Desdobramentos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Procedures.Enter_Tab(Me, e)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' When opened from a register screen with a searched code, the form only runs Localizar and
    ''' returns early, so the totals load and the maximising below are skipped.
    ''' </summary>
    Private Sub frm_Custos_Desdobramentos_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            Select Case Variaveis.frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Variaveis.Codigo_Pesquisado > 0 Then

                        Call Localizar()

                        Exit Sub

                    End If

            End Select

            ' In every other case the item totals are loaded first and the window is then
            ' maximised.
            Carrega_Totais_Itens()

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
