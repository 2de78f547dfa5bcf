' Partial form code for an invoice entry screen. Validating handlers turn typed codes into
' descriptions via database lookups and use e.Cancel to hold focus on unknown codes. Lookup
' buttons and the search key open search forms through shared Variaveis fields. The TalroLix
' region transmits, delivers and cancels a sale and fetches a dollar quote for the entry whose
' code is in lbl_Cod. Each of those actions is gated by a row count in
' TBL_NOTAS_FATURAMENTO_TALROLIX and by _statusLancamento. The quotation region shows or hides the
' multi-currency panel and computes the balance still to be received.
Imports ADODB
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports System.Text
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

#Region " DECLARAÇÃO DE VARIÁVEIS "

#End Region

    ''' <summary>
    ''' Resolves the typed accounting table code to its description. Only tables whose
    ''' NR_METODO_USO_MULTIPLA_CONTABILIZACAO is 0 or 1 count as found.
    ''' </summary>
    Private Sub txt_TabelaContabil_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaContabil.Validating
        Try
            ' When the box holds Variaveis.txt_DescCampo, no lookup runs and validation passes.
            If txt_TabelaContabil.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_TabelaContabil.Text) Then
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                ' Lets the status bar repaint before the synchronous query blocks the UI thread.
                Application.DoEvents()

                Dim rs As ADODB.Recordset = New ADODB.Recordset
                Dim sql As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report a real RecordCount; with a default
                    ' server cursor it can be -1, and the zero check below would misjudge the
                    ' result.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sql = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text & " AND (NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 0 OR NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 1) "
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sql)
                    sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a code that exists is typed or
                        ' the box is emptied.
                        e.Cancel = True
                    Else
                        lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                        Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rs = Nothing
                End With
            Else
                ' A blank or non-numeric entry is accepted without cancelling; the description
                ' label is cleared and an empty message is passed to Provider_Erro.
                lbl_TabelaContabil.Text = ""
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the city registration form. Codigo_Pesquisado is set only for a numeric code,
    ''' otherwise whatever value it already held stays.
    ''' </summary>
    Private Sub lkCidadePrestacaoServicoLinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkCidadePrestacaoServico.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txtCidade.Text) Then
            Variaveis.Codigo_Pesquisado = CLng(txtCidade.Text)
        End If
        CentraMDIFilho(My.Forms.frm_Principal, My.Forms.frm_Cidades, 0)
    End Sub

    Private Sub txtCidadeGotFocus(sender As Object, e As EventArgs) Handles txtCidade.GotFocus
        ComFocus(Me, txtCidade, "Código da Cidade do Serviço.", 1)
    End Sub

    Private Sub txtCidadeKeyDown(sender As Object, e As KeyEventArgs) Handles txtCidade.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq behaves like clicking the city
            ' search button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btnCidadeClick(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCidadeKeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCidade.KeyPress
        ' Each typed character is replaced by what Numeros returns for its character code,
        ' filtering the field's input.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCidadeLostFocus(sender As Object, e As EventArgs) Handles txtCidade.LostFocus
        SemFocus(Me, txtCidade, 1)
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the accounting table field. The label shows city and state joined by
    ''' a slash, e.g. DS_CIDADE "Campinas" and DS_UF "SP" give "Campinas/SP".
    ''' </summary>
    Private Sub txtCidadeValidating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCidade.Validating
        Try
            If txtCidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txtCidade.Text) Then
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                Application.DoEvents()

                Dim rs As ADODB.Recordset = New ADODB.Recordset
                Dim sql As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sql = String.Format("SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = {0}", txtCidade.Text)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sql)
                    sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtCidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtCidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_Cidade.Text = ""
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtCidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCidadeClick(sender As Object, e As EventArgs) Handles btnCidade.Click
        Try
            ' Variaveis.frm_Nome is set before the search form opens so the shared state names
            ' this form.
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(My.Forms.frm_PesqCidade, "frm_Cidades", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlocking a blocked record takes two gates: the user permission flag, then a positive result
    ''' from the authorization dialog.
    ''' </summary>
    Private Sub btn_Registro_Bloqueado_Edicao_Click(sender As Object, e As EventArgs) Handles btn_Registro_Bloqueado_Edicao.Click
        Try
            If Not Variaveis.X_Permitir_Usuario_Desbloquear_Registro Then
                MsgBox("Usuário sem Permissão para Desbloquear Registro!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' frm_Chamou is assigned before the dialog is shown, so the dialog runs with this
            ' caller name already set.
            Variaveis.frm_Chamou = "frm_Registro_Bloqueado"
            Centra_Pesquisa_Sem_Maximizar(My.Forms.frm_Autoriza_Credito)

            If Not Variaveis.X_Autorizou_Credito Then Exit Sub

            ' Sends the keystroke bound to Variaveis.Cd_Editar, as braces-wrapped SendKeys syntax,
            ' so the edit command runs as if the user had pressed that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    Private Sub txt_DtCompetencia_GotFocus(sender As Object, e As EventArgs) Handles txt_DtCompetencia.GotFocus
        ComFocus(Me, txt_DtCompetencia, "Mês/Ano de Competência.", 0)
    End Sub

    Private Sub txt_DtCompetencia_LostFocus(sender As Object, e As EventArgs) Handles txt_DtCompetencia.LostFocus
        SemFocus(Me, txt_DtCompetencia, 1)
    End Sub

    Private Sub txt_DtCompetencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtCompetencia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Normalizes month/year input. Slashes are stripped first, so a value already shown as
    ''' "03/2024" becomes "032024" and is rebuilt unchanged. Four digits "0324" become "03/2024",
    ''' with the century fixed as 20. Six digits "032024" become "03/2024". A first pair above 12,
    ''' e.g. "1324", is marked "Mês inválido", and any other length is marked "Formato inválido".
    ''' None of these branches sets e.Cancel, so focus may leave the field with an error shown.
    ''' </summary>
    Private Sub txt_DtCompetencia_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtCompetencia.Validating
        Try
            txt_DtCompetencia.Text = txt_DtCompetencia.Text.Replace("/", "")
            If Trim(txt_DtCompetencia.Text) <> "" Then
                ' The month check runs before the length check, so "13" is reported as an invalid
                ' month rather than an invalid format.
                If CDbl(txt_DtCompetencia.Text.Substring(0, 2)) > 12 Then
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_DtCompetencia, "Mês inválido", ErrorIconAlignment.MiddleLeft)
                ElseIf txt_DtCompetencia.Text.Length = 4 Then
                    txt_DtCompetencia.Text = String.Format("{0}/20{1}", txt_DtCompetencia.Text.Substring(0, 2), txt_DtCompetencia.Text.Substring(2, 2))
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                ElseIf txt_DtCompetencia.Text.Length = 6 Then
                    txt_DtCompetencia.Text = String.Format("{0}/{1}", txt_DtCompetencia.Text.Substring(0, 2), txt_DtCompetencia.Text.Substring(2, 4))
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_DtCompetencia, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_DtCompetencia, "Formato inválido", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_IntermediarioServico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_IntermediarioServico.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_IntermediarioServico_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_IntermediarioServico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_IntermediarioServico.KeyPress
        ' Each typed character is replaced by the result of Letras for that character.
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub

    ''' <summary>
    ''' Looks up the entity description for the intermediary code. Unlike the city and accounting
    ''' table validators, an unknown code shows an error but does not cancel.
    ''' </summary>
    Private Sub txt_IntermediarioServico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_IntermediarioServico.Validating
        Try
            If ed_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_IntermediarioServico.Text) Then
                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Intermediario do Serviço."
                Application.DoEvents()

                ' Nothing is passed as the fallback, and an empty result is treated as not found.
                Dim descricao As String = retornarValorConsulta(Of String)(String.Format("SELECT DS_ENTIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {0}", txt_IntermediarioServico.Text), Nothing, False)
                If descricao <> "" Then
                    lbl_IntermediarioServico.Text = descricao
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_IntermediarioServico, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_IntermediarioServico, "Código do Intermediario do Serviço não Existe.", ErrorIconAlignment.MiddleLeft)
                    lbl_IntermediarioServico.Text = ""
                End If
            Else
                lbl_IntermediarioServico.Text = ""
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_IntermediarioServico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_IntermediarioServico_Click(sender As Object, e As EventArgs) Handles btn_IntermediarioServico.Click
        Try
            ' Both shared names get the suffix "_IntermediarioServico", distinguishing this lookup
            ' from the plain Me.Name used by btnCidadeClick.
            Variaveis.frm_Nome = Me.Name & "_IntermediarioServico"
            Variaveis.frm_Chamou = Me.Name & "_IntermediarioServico"
            Centra_Pesquisa(My.Forms.frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "TALROLIX"

    Private Sub btnCotaVianjante_Click(sender As Object, e As EventArgs) Handles btnCotaViajante.Click
        ' Opens the modal form only when both the entry code and the client code are numeric.
        If (IsNumeric(lbl_Cod.Text) AndAlso IsNumeric(txt_Cliente.Text)) Then
            Dim CodigoLancamento As Integer = CInt(lbl_Cod.Text)
            Dim codCliente As Integer = CInt(txt_Cliente.Text)
            Dim frmCotaViajante = New frmNotasFaturamentoCotaViajante(CodigoLancamento, codCliente)
            frmCotaViajante.ShowDialog()
        End If
    End Sub

    Private Sub btnConsultaCotacaoDolar_Click(sender As Object, e As EventArgs) Handles btnConsultaCotacaoDolar.Click
        If (IsNumeric(lbl_Cod.Text) AndAlso IsNumeric(txt_Cliente.Text)) Then
            Loading_Inicia(False)
            ' Queries the dollar quote for the current company, branch, user and certificate. Only
            ' a positive value is written to txt_VlCotacao, in the "Standard" numeric format, and
            ' shown to the user.
            Dim valorCotacao = New IntegracaoTalroLix(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, ObterCertificado()).BuscarCotacaoDolar(CInt(lbl_Cod.Text))
            If (valorCotacao > 0) Then
                txt_VlCotacao.Text = Format(valorCotacao, "Standard")
                MsgBox($"A cotação atual do dolar é:{vbCrLf}R$ {Format(valorCotacao, "Standard")}", MsgBoxStyle.Information, "Consulta de cotação do dolar")
                ' Recalculates the currency totals from the quote just written.
                CalcularTotalMoeda()

            End If

            Loading_Fim(False)
        End If
    End Sub

    Private Sub btnDetalhamentoTalroLix_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoTalroLix.Click
        ' Requires numeric entry and client codes and _statusLancamento greater than 1. With a
        ' plain And, both sides are evaluated.
        If (IsNumeric(lbl_Cod.Text) AndAlso IsNumeric(txt_Cliente.Text)) And (_statusLancamento > 1) Then
            Dim codigoLancamento As Integer = CInt(lbl_Cod.Text)
            Dim frm = New frmNotasFaturamentoTalroLix(codigoLancamento)
            frm.ShowDialog()
        End If
    End Sub

    Private Sub btnEntregaVenda_Click(sender As Object, e As EventArgs) Handles btnEntregaVenda.Click
        ' A sale with no transmission row is blocked. Otherwise EntregarVendaViajanteTalroLix
        ' checks integration, both codes and the status again.
        If (Not VerificarNotaProcessada() AndAlso IsNumeric(lbl_Cod.Text)) Then
            MsgBox("Venda não transmitida ainda", MsgBoxStyle.Exclamation, "TalroLix - Entrega da venda")
            Return
        Else
            EntregarVendaViajanteTalroLix()
        End If

    End Sub

    ''' <summary>
    ''' Delivery requires the integration to be enabled, numeric codes and _statusLancamento above
    ''' 1. A message appears only when the integration returns a delivery date.
    ''' </summary>
    Private Sub EntregarVendaViajanteTalroLix()
        If (VerificarIntegracaoTalroLix()) Then
            If (IsNumeric(lbl_Cod.Text) AndAlso IsNumeric(txt_Cliente.Text)) AndAlso (_statusLancamento > 1) Then
                Dim codigoLancamento As Integer = CInt(lbl_Cod.Text)
                Dim dataEntrega? As Date = New IntegracaoTalroLix(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, ObterCertificado()).EntregarVenda(codigoLancamento)
                If (dataEntrega.HasValue) Then
                    MsgBox($"Venda entregue na data:{vbCrLf}{dataEntrega.Value}", MsgBoxStyle.Information, "TalroLix - Entrega da venda")
                End If

            End If

        End If
    End Sub

    Private Sub CancelarVendaTalroLix()
        ' Guarded by the _UtilizaTalroLix flag rather than VerificarIntegracaoTalroLix, and
        ' only for an entry that has a transmission row.
        If (_UtilizaTalroLix AndAlso VerificarNotaProcessada()) Then
            Dim codigoLancamento As Integer = CInt(lbl_Cod.Text)
            ' A null return means no cancellation date came back, and no message is shown.
            Dim dataCancelamento? As Date = New IntegracaoTalroLix(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario, ObterCertificado()).CancelarVenda(codigoLancamento)
            If (dataCancelamento.HasValue) Then
                MsgBox($"Venda Cancelada:{vbCrLf}{dataCancelamento.Value}", MsgBoxStyle.Information, "TalroLix - Cancelamento Venda")
            End If

        End If
    End Sub

    ''' <summary>
    ''' True when TBL_NOTAS_FATURAMENTO_TALROLIX has at least one row for the entry in lbl_Cod. With
    ''' verificarNotaEntregue True, " AND DT_ENTREGA IS NOT NULL" is appended, so only delivered
    ''' rows count. 0 is passed as the fallback value.
    ''' </summary>
    Private Function VerificarNotaProcessada(Optional verificarNotaEntregue As Boolean = False) As Boolean
        Return (retornarValorConsulta(Of Integer)($"SELECT COUNT(*) FROM TBL_NOTAS_FATURAMENTO_TALROLIX WHERE CD_LANCAMENTO = {lbl_Cod.Text} {If(verificarNotaEntregue, " AND DT_ENTREGA IS NOT NULL", "")}", 0, False) > 0)
    End Function

    Private Function BuscarQuantidadeItensPedido(codigoPedido As String) As Integer
        ' Sums order item quantities, casting each to INT before adding. Long.Parse raises an
        ' exception for a non-numeric code.
        Return _repositorio.BuscarPorQuery(Of Integer)($"SELECT SUM(CAST(NR_QUANTIDADE AS INT)) AS QUANTIDADE FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {Long.Parse(codigoPedido)}")
    End Function

    Private Function BuscarQuantidadeItensNota(codigoNota As String) As Integer
        Return _repositorio.BuscarPorQuery(Of Integer)($"SELECT SUM(CAST(NR_QUANTIDADE AS INT)) AS QUANTIDADE FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = {Long.Parse(codigoNota)}")
    End Function

    ''' <summary>
    ''' True when the order quantity equals this note's quantity plus the quantity already invoiced
    ''' on notes with CD_STATUS_NF 2. Example: order 10, this note 4, already invoiced 6 gives 10 =
    ''' 4 + 6, so True.
    ''' </summary>
    Private Function VerificarQuantidadeProdutosSemelhantesNotaFiscalPedido(codigoNota As String, codigoPedido As String) As Boolean
        Return (BuscarQuantidadeItensPedido(codigoPedido) = BuscarQuantidadeItensNota(codigoNota) + BuscarQuantidadeItensFaturadoPedido(codigoPedido))
    End Function

    Private Function BuscarQuantidadeItensFaturadoPedido(codigoPedido As String) As Integer
        ' ISNULL makes an order with no invoiced rows count as 0 rather than NULL.
        Return _repositorio.BuscarPorQuery(Of Integer)($"SELECT ISNULL(SUM(NR_QUANTIDADE_FATURADA), 0) AS QUANTIDADE_FATURADA FROM SEL_PEDIDOS_ITENS_FATURAMENTO WHERE CD_STATUS_NF = 2 AND CD_PEDIDO = {Long.Parse(codigoPedido)}")
    End Function

    Private Sub btnEnviarNotaTalroLixHomologacao_Click(sender As Object, e As EventArgs) Handles btnEnviarNotaTalroLixHomologacao.Click
        ' The duplicate check comes first, so an entry that already has a transmission row is
        ' never sent again.
        If VerificarNotaProcessada() Then
            MsgBox("Nota já transmitida", MsgBoxStyle.Exclamation, "TalroLix - Processamento de venda")
            Return
        End If
        ' Transmission also needs the integration enabled, numeric codes, _statusLancamento above
        ' 1 and a non-blank ed_NFE.
        If (VerificarIntegracaoTalroLix() AndAlso IsNumeric(lbl_Cod.Text) AndAlso IsNumeric(txt_Cliente.Text)) AndAlso (_statusLancamento > 1) AndAlso (ed_NFE.Text.Trim() <> "") Then
            ProcessarVendaTalroLix()
        End If
    End Sub

    Private Sub btnCancelarNotaTalroLix_Click(sender As Object, e As EventArgs) Handles btnCancelarNotaTalroLix.Click
        ' Same gate as delivery: an entry without a transmission row is stopped here, and
        ' CancelarVendaTalroLix repeats that check.
        If (Not VerificarNotaProcessada() AndAlso IsNumeric(lbl_Cod.Text)) Then
            MsgBox("Venda não transmitida ainda", MsgBoxStyle.Exclamation, "TalroLix - Entrega da venda")
            Return
        Else
            CancelarVendaTalroLix()
        End If
    End Sub

#End Region

#Region "COTAÇÃO"

    ''' <summary>
    ''' Maps a StatusPedido value to the CD_STATUS of the TBL_STATUS_GLOBAL row flagged with the
    ''' matching X_ column. Any other enum value leaves codStatus unassigned, so Nothing is
    ''' returned.
    ''' </summary>
    Private Function BuscarStatusRealPedido(statusPedido As StatusPedido) As String
        Dim codStatus As String
        Select Case statusPedido
            Case StatusPedido.Finalizado
                codStatus = _repositorio.BuscarPorQuery(Of String)("SELECT CD_STATUS FROM TBL_STATUS_GLOBAL WHERE X_FINALIZACAO = 1")
            Case StatusPedido.Parcial
                codStatus = _repositorio.BuscarPorQuery(Of String)("SELECT CD_STATUS FROM TBL_STATUS_GLOBAL WHERE X_PARCIAL = 1")
            Case StatusPedido.Cancelado
                codStatus = _repositorio.BuscarPorQuery(Of String)("SELECT CD_STATUS FROM TBL_STATUS_GLOBAL WHERE X_PERDIDO = 1")
            Case StatusPedido.Orcamento
                codStatus = _repositorio.BuscarPorQuery(Of String)("SELECT CD_STATUS FROM TBL_STATUS_GLOBAL WHERE X_ORCAMENTO = 1")
        End Select

        Return codStatus
    End Function

    ''' <summary>
    ''' Builds a query for the most recent quote of the currency set in
    ''' TBL_NOTAS_FATURAMENTO_CONFIGURACOES for the current company and branch. TOP 1 with
    ''' DT_CADASTRO DESC selects the newest row. The company and branch codes are inserted into the
    ''' text directly.
    ''' </summary>
    Private Function RetornarSqlPesquisaCotacaoMoeda()

        Dim query As StringBuilder = New StringBuilder()
        query.AppendLine("SELECT TOP 1 ")
        query.AppendLine("       VL_COTACAO,")
        query.AppendLine("       TBL_FINANCEIRO_MOEDAS_COTACAO.CD_MOEDA ,")
        query.AppendLine("	   TBL_FINANCEIRO_MOEDAS.DS_MOEDA")
        query.AppendLine("FROM TBL_FINANCEIRO_MOEDAS_COTACAO ")
        query.AppendLine($"INNER JOIN TBL_NOTAS_FATURAMENTO_CONFIGURACOES ON TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_EMPRESA = {Variaveis.Codigo_Empresa} AND")
        query.AppendLine($"                                                  TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_FILIAL = {Variaveis.Codigo_Filial}")
        query.AppendLine("INNER JOIN TBL_FINANCEIRO_MOEDAS ON TBL_FINANCEIRO_MOEDAS.CD_MOEDA = TBL_FINANCEIRO_MOEDAS_COTACAO.CD_MOEDA AND")
        query.AppendLine("                                    TBL_FINANCEIRO_MOEDAS.CD_MOEDA = TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_MOEDA")
        query.AppendLine("ORDER BY TBL_FINANCEIRO_MOEDAS_COTACAO.DT_CADASTRO DESC")

        Return query.ToString
    End Function

    ''' <summary>
    ''' Acts as a toggle. A click with the panel hidden shows it and fills it. A click with it
    ''' visible hides it, calls HabilitaCamposRecebimentoMoeda(2) and stops. Nothing happens without
    ''' an entry code or with a zero or empty invoice total.
    ''' </summary>
    Private Sub btnCalc_Click(sender As Object, e As EventArgs) Handles btnCalc.Click
        If txt_Codigo.Text = "" Then Exit Sub
        If (ed_VlTotalNF.Text = "") OrElse (CDbl(ed_VlTotalNF.Text) = 0) Then Exit Sub

        If Not gbxRecebimentoDiversasMoedas.Visible Then
            gbxRecebimentoDiversasMoedas.Visible = True
            ' Fields are enabled with mode 1 only outside the Add status.
            If _statusLancamento <> Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Add Then
                HabilitaCamposRecebimentoMoeda(1)
            End If
        Else
            gbxRecebimentoDiversasMoedas.Visible = False
            HabilitaCamposRecebimentoMoeda(2)
            Exit Sub
        End If
        ' The amount to receive starts as the full invoice total. The remaining balance, after
        ' subtracting what has already been converted, is then passed to MudarLabel.
        lblValorReceber.Text = ed_VlTotalNF.Text
        MudarLabel(CalcularSaldoRecebido(txt_Codigo.Text, ed_VlTotalNF.Text))
        Carrega_Grid_Itens()
        FormataCamposTelaCotacao()
        ' Resets the shared selected-item code after the grid reload.
        Variaveis.Codigo_Item_Pesquisado = 0
    End Sub

    ''' <summary>
    ''' Subtracts the sum of VL_CONVERTIDO for the entry from the total, using 0 as the fallback.
    ''' Example: total 1000 with conversions of 300 and 200 gives 500. The Double result is
    ''' converted to the String return type. On an exception, Trata_Erros is called and the function
    ''' returns Nothing.
    ''' </summary>
    Private Function CalcularSaldoRecebido(codigoLancamento As String, valorTotal As String) As String
        Try
            Return (CDbl(valorTotal) - retornarValorConsulta(Of Double)($"SELECT SUM(VL_CONVERTIDO) FROM TBL_NOTAS_FATURAMENTO_CONVERSAO WHERE CD_LANCAMENTO = {Long.Parse(codigoLancamento)}", 0, False))
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

#End Region

End Class
