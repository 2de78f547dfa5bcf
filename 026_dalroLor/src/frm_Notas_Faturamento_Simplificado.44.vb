' Handles field validation and button actions for a simplified billing-note screen. The warehouse,
' lot and price-table fields look up the typed code through an ADODB client-side recordset. Each
' lookup shows the found description in a label and sets or clears an error icon on the main
' form's ErrorProvider. Most item handlers first check txt_Codigo and blank their own field when
' it is empty, so an entry must be loaded before items are validated. The payment button saves an
' unsaved entry, opens the payment screen and may start NF-e transmission. The TalroLix buttons
' depend on _utilizaTalroLix, which HabilitarCamposTalroLix sets, and on whether the note was
' already processed.
Imports System.ComponentModel
Imports System.Linq
Imports ADODB
Imports AutoMapper
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design.ViewModels.Estoque
Imports Mivorio.Empresarial.Design.Views
Imports Mivorio.Empresarial.Dominio
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.Persistencias
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoApiPE.Utilitarios
Imports Mivorio.Empresarial.IntegracaoTalroLix.Utilitarios
Imports Mivorio.Empresarial.IntegracaoApiPE.Factories
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Factories
Imports Mivorio.Empresarial.Negocios.IBPT
Imports Mivorio.Empresarial.Negocios.Vendas
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Design.Views.Administrativo.Empresa
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento.NotaFiscal.Documento
Imports Mivorio.Empresarial.Utilitarios.Enums.Globais
Imports Mivorio.Empresarial.Utilitarios.ExtensoesCore.TipoNumerico
Imports Mivorio.Empresarial.Utilitarios.Enums.Globais.ControleAlmoxarifado
Imports Mivorio.Empresarial.Entities.Globais
Imports Mivorio.Empresarial.Negocios.Globais
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento.Documento
Imports Mivorio.Empresarial.Negocios.Administrativo
Imports Mivorio.Empresarial.Utilitarios.Enums.Financeiro
Imports Mivorio.Empresarial.Utilitarios.Enums.Globais.EmpresaConfig
Imports Mivorio.Empresarial.Utilitarios.ExtensoesCore
Imports Series = Mivorio.Empresarial.Entities.Faturamento.Series
Imports Emitente = Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.Emitente
Imports Mivorio.Empresarial.Entities.Faturamento.Documento
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento.Documento.NotaFiscal
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Design.Views.Relatorios.Estoque
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaFiscal

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With no entry loaded, the warehouse is blanked and accepted. With no product, or with
    ''' warehouse control off for the company, the typed value is accepted unchecked. Only a numeric
    ''' code that matches no row cancels the focus change.
    ''' </summary>
    Private Sub txt_Almoxarifado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            If txt_Codigo.Text = "" Then
                txt_Almoxarifado.Text = ""
            ElseIf txt_Produto.Text = "" Or _configuracaoEmpresa.xUsaControleAlmoxarifado = False Then
            Else
                If txt_Almoxarifado.Text = "" Then
                    ' A blank warehouse gets an error icon, but e.Cancel is not set, so focus can
                    ' still leave the field.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    lblAlmoxarifado.Text = ""
                Else
                    If IsNumeric(txt_Almoxarifado.Text) Then
                        '** Pesquisa Registro a Pesquisar
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                        ' DoEvents lets the status text repaint before the query blocks the UI
                        ' thread.
                        System.Windows.Forms.Application.DoEvents()

                        Dim TbPesquisa As New ADODB.Recordset
                        Dim sSql As String = String.Empty

                        With TbPesquisa
                            .ActiveConnection = CnBanco
                            ' A client-side cursor makes RecordCount report the real row count,
                            ' which the not-found test below relies on.
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            ' Only warehouses of the current company and branch with
                            ' X_PERMITE_VENDER = 1 match, so an existing warehouse that is not
                            ' allowed for sales is reported as not found.
                            sSql = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ")" & " AND (CD_FILIAL = " & Codigo_Filial & ")" & " AND (X_PERMITE_VENDER = 1)"
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, sSql)
                            sSql = String.Empty

                            If .RecordCount = 0 Then
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                                ' Cancelling keeps focus in the field until a valid code is
                                ' entered.
                                e.Cancel = True
                            Else
                                lblAlmoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                            End If
                            .Close()
                        End With
                        TbPesquisa = Nothing
                    Else
                        ' Non-numeric text clears the label and the error icon and does not
                        ' cancel.
                        lblAlmoxarifado.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors are only reported; e.Cancel stays unset, so focus leaves the field after an
            ' exception.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the generic three-column search only when an entry is loaded and warehouse control is
    ''' on.
    ''' </summary>
    Private Sub btn_Almoxarifado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Almoxarifado.Click
        Try
            If txt_Codigo.Text = "" Then
            Else
                If _configuracaoEmpresa.xUsaControleAlmoxarifado = False Then Exit Sub
                '**  Chama Pesquisas
                frm_Nome = Me.Name & "_Almoxarifado"
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
                ' Codigo_Pesquisado is read as soon as Centra_Pesquisa returns. No lookup runs
                ' here, so the code is checked later by the Validating handler.
                txt_Almoxarifado.Text = Codigo_Pesquisado
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' e is typed Object, so the not-found branch checks for CancelEventArgs before setting Cancel.
    ''' </summary>
    Private Sub txt_Lote_Validating(ByVal sender As Object, ByVal e As Object) Handles txt_Lote.Validating
        Try
            ' The error icon is cleared first, so no old message stays when a branch below exits
            ' without setting one.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            If txt_Codigo.Text = "" Then
                txt_Lote.Text = ""
            ElseIf _configuracaoEmpresa.xUsaControleLotes = False Then
            Else
                If IsNumeric(txt_Lote.Text) Then
                    '** Pesquisa Registro a Pesquisar
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                    System.Windows.Forms.Application.DoEvents()

                    Dim TbPesquisa As New ADODB.Recordset
                    Dim sSql As String = String.Empty
                    ' strObservacao starts as Nothing. VB string concatenation treats Nothing as
                    ' an empty string, so the first &= works.
                    Dim strObservacao As String

                    With TbPesquisa
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' The lot is looked up by CD_LOTE alone, without the company and branch
                        ' filter the warehouse query uses.
                        sSql = "SELECT CD_LOTE, DS_LOTE, CD_SAFRA, DS_SAFRA, DS_ESPECIE, DS_NOME_TECNICO_EMBARQUE, DS_PENEIRA, DS_CERTIFICADO FROM DBO.SEL_LOTES WHERE CD_LOTE = " & txt_Lote.Text
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, sSql)
                        sSql = String.Empty
                        Try
                            If .RecordCount = 0 Then
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                                If TypeOf e Is CancelEventArgs Then
                                    e.Cancel = True
                                End If
                            Else
                                lblLote.Text = .Fields("DS_LOTE").Value
                                ' Each part adds a trailing space even when its field is DBNull.
                                ' For example, a lot "A" with every optional field null gives
                                ' "Lote: A" followed by six spaces.
                                strObservacao &= "Lote: " & .Fields("DS_LOTE").Value & " "
                                ' CD_SAFRA gets the "Safra:" label, and DS_SAFRA is appended after
                                ' it with no label.
                                strObservacao &= IIf(IsDBNull(.Fields("CD_SAFRA").Value), "", "Safra: " & .Fields("CD_SAFRA").Value) & " "
                                strObservacao &= IIf(IsDBNull(.Fields("DS_SAFRA").Value), "", .Fields("DS_SAFRA").Value) & " "
                                strObservacao &= IIf(IsDBNull(.Fields("DS_ESPECIE").Value), "", "Espécie: " & .Fields("DS_ESPECIE").Value) & " "
                                strObservacao &= IIf(IsDBNull(.Fields("DS_PENEIRA").Value), "", "Peneira: " & .Fields("DS_PENEIRA").Value) & " "
                                strObservacao &= IIf(IsDBNull(.Fields("DS_CERTIFICADO").Value), "", "Certificado: " & .Fields("DS_CERTIFICADO").Value) & " "

                                ' A found lot overwrites any observation typed by hand whenever
                                ' the built text differs from it.
                                If strObservacao <> txt_OBS.Text Then
                                    txt_OBS.Text = strObservacao
                                End If

                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)

                                Dim sMensagem As String = String.Empty
                                ' Finding the lot is not enough. _loteServico.VerificarLote then
                                ' checks it against the entry and product, and its message becomes
                                ' the field's error.
                                If Not _loteServico.VerificarLote(txt_Codigo.Text, txt_Produto.Text, txt_Lote.Text, sMensagem, Nothing, False) Then
                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, sMensagem, ErrorIconAlignment.MiddleLeft)
                                    e.Cancel = True
                                End If
                            End If
                        Finally
                            ' State 1 is adStateOpen. The Finally closes the recordset even when
                            ' the checks above throw.
                            If .State = 1 Then .Close()
                        End Try
                    End With
                    TbPesquisa = Nothing
                Else
                    ' Non-numeric lot text clears the label and is accepted.
                    lblLote.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the multiple-payment and installment-detail buttons.
    ''' </summary>
    Private Sub btn_Detalhamento_Parcelas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormasMultiplasPagamento.Click, btn_Detalhamento_Parcelas.Click
        Try
            ' Stops when Set_Registro_Bloqueado returns True for this note record.
            If Set_Registro_Bloqueado(True, 1, TbNotaFaturamento, Me) Then Exit Sub

            ' Payments need a saved note, so an unsaved entry is saved first. If lbl_Cod is still
            ' not numeric after Gravar, the save did not produce a code and the method stops.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0, False)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            End If

            frm_Nome = Me.Name
            ' The payment view model is tied to the current company, branch, user and this note's
            ' code.
            Dim pagamentosViewModel As New PagamentosViewModel(OrigemPagamento.NotaFiscal, CInt(Codigo_Empresa), CInt(Codigo_Filial), CInt(lbl_Cod.Text), CInt(Codigo_Usuario), RepositorioBaseEmpresarial.ObterInstancia, True)
            IntegracaoWindowsForms.ChamarTela(Of PagamentosViewModel)(frm_Principal.boot, pagamentosViewModel, "Integração ecommerce")
            ' Codigo_Pesquisado is set to this note's code after the payment screen closes.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Dim transmitirAposPagamento As Boolean = _configuracaoFaturamento.TransmitirNfeAutomaticamenteAposPagamento
            ' The payment is fetched by CD_LANCAMENTO from txt_Codigo. Val turns non-numeric text
            ' into 0.
            Dim pagamento As PagamentoNotaFiscal = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQueryGerador(Of PagamentoNotaFiscal)(String.Format("CD_LANCAMENTO = {0}", CLng(Val(txt_Codigo.Text))))
            ' Counts as complete only when a payment row exists and its Valor equals the note
            ' total exactly. For example, a total of 150.00 with 150.00 paid gives True, and
            ' 149.99 paid gives False. A null Valor is compared as 0.
            Dim pagamentoCompleto As Boolean = pagamento IsNot Nothing AndAlso Convert.ToDecimal(ed_vlTotalNf.Text) = If(pagamento?.Valor, 0D)

            ' NF-e transmission starts only when TalroLix is in use, the billing configuration
            ' asks for transmission after payment, and the payment is complete.
            If _utilizaTalroLix Then
                If transmitirAposPagamento Then
                    If pagamentoCompleto Then
                        Documento_NFE()
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tabela_Preco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Preco.Validating
        TabelaPreco()
    End Sub
    ''' <summary>
    ''' Unlike the warehouse and lot handlers, this lookup never cancels validation and does not
    ''' depend on txt_Codigo.
    ''' </summary>
    Private Sub TabelaPreco()
        Try
            ' Exits without a lookup when the text equals txt_DescCampo.
            If txt_Tabela_Preco.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Tabela_Preco.Text) Then
                '** Pesquisa Registro a Pesquisar
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                System.Windows.Forms.Application.DoEvents()

                Dim TbPesquisa As New ADODB.Recordset
                Dim sSql As String

                With TbPesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Only price tables with X_ATIVO = 1 match.
                    sSql = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, sSql)
                    sSql = String.Empty

                    If .RecordCount = 0 Then
                        ' On not found, the label keeps its previous description; only the error
                        ' icon changes.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbPesquisa = Nothing
            Else
                lbl_Tabela_Preco.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' This handler never cancels the focus change.
    ''' </summary>
    Private Sub txt_VlUnitario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario.Validating
        ' With no entry loaded, the price is blanked, and the field formatting and the item total
        ' are recalculated before leaving.
        If txt_Codigo.Text = "" Then
            txt_VlUnitario.Text = ""

            Formata_Campos()
            CalculaValorTotalItemValorMetragem()

            Exit Sub
        End If

        If txt_Produto.Text <> "" Then
            ' The error icon is cleared only for a positive numeric price. Otherwise any existing
            ' error stays while quantity validation still runs.
            If IsNumeric(txt_VlUnitario.Text) AndAlso CDbl(txt_VlUnitario.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If

            ValidandoQuantidade()
        End If
    End Sub
    ''' <summary>
    ''' Opens the salesperson register modally. frm_Nome "CHAMOU_CADASTRO" and frm_Chamou tell it
    ''' which form called it, and Codigo_Pesquisado preloads the current code.
    ''' </summary>
    Private Sub lkb_Vendedor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Vendedor.Text) Then Codigo_Pesquisado = txt_Vendedor.Text
        ' The current error text is saved so it can be put back if the field holds txt_DescCampo
        ' after the register closes.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Vendedor))
        Call CentraMDIFilho_Modal(frm_Vendedor)
        If txt_Vendedor.Text = txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, txt_Provider, ErrorIconAlignment.MiddleLeft)
        Else
            If IsNumeric(txt_Vendedor.Text) Then
                ' Validation is called by hand with a fresh CancelEventArgs whose Cancel result is
                ' ignored.
                Dim e1 As New System.ComponentModel.CancelEventArgs
                Call txt_Vendedor_Validating(Me, e1)
            End If

            Call ValidarAlteracaoProduto()
        End If
    End Sub
    ''' <summary>
    ''' Works like the salesperson link, but for the materials register, and it returns focus to the
    ''' product field after validating.
    ''' </summary>
    Private Sub lkb_Produto_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Produto.Text) Then Codigo_Pesquisado = txt_Produto.Text
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))
        Call CentraMDIFilho_Modal(frm_Materiais)
        If txt_Produto.Text = txt_DescCampo Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider, ErrorIconAlignment.MiddleLeft)
        Else
            If IsNumeric(txt_Produto.Text) Then
                Dim e1 As New System.ComponentModel.CancelEventArgs
                Call txt_Produto_Validating(Me, e1)
                txt_Produto.Focus()
            End If

            Call ValidarAlteracaoProduto()
        End If
    End Sub
    ''' <summary>
    ''' Blank text returns early and keeps the previous _percentualDescontoReal.
    ''' </summary>
    Private Sub txt_PrDesconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        If String.IsNullOrWhiteSpace(txt_PrDesconto.Text) Then Return
        ' The typed percentage is kept in _percentualDescontoReal, which
        ' ValidandoPercentualDesconto reads.
        _percentualDescontoReal = CDec(txt_PrDesconto.Text)
        ValidandoPercentualDesconto()
    End Sub

    ''' <summary>
    ''' The item discount value is recalculated only for a positive percentage. Zero leaves the
    ''' current discount value unchanged.
    ''' </summary>
    Private Sub ValidandoPercentualDesconto()
        If txt_Codigo.Text = "" Then
            txt_PrDesconto.Text = ""
            Formata_Campos()
            Exit Sub
        End If

        Formata_Campos()

        If _percentualDescontoReal > 0 Then
            ' Discount = item total × percentage / 100, with ABNT rounding to 2 decimals. For
            ' example, 99.99 at 15% gives 14.9985, which rounds to 15.00.
            txt_VlDesconto_Item.Text = _regrasCalculo.ArredondamentoAbnt(ed_VlTotal_Item.Text * CDec(_percentualDescontoReal) / 100, 2)
        End If
    End Sub
    ''' <summary>
    ''' The TalroLix detail window opens only for a saved note with a numeric client and a status
    ''' above Indefinido.
    ''' </summary>
    Private Sub btnDetalhamentoTalroLix_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoTalroLix.Click
        If IsNumeric(lbl_Cod.Text) _
        AndAlso IsNumeric(txt_Cliente.Text) _
        And _statusLancamento > EStatusLancamento.Indefinido Then
            Dim detalhamentoProcessoTalroLix As New frmNotasFaturamentoTalroLix(lbl_Cod.Text)
            detalhamentoProcessoTalroLix.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' With a saved note and numeric client, the window gets both values, and the travel-quota data
    ''' is reloaded from txt_Codigo after it closes. Otherwise it opens without arguments.
    ''' </summary>
    Private Sub btnCotaVianjante_Click(sender As Object, e As EventArgs) Handles btnCotaViajante.Click
        If IsNumeric(lbl_Cod.Text) _
        AndAlso IsNumeric(txt_Cliente.Text) Then
            Dim cotaViajanteTalroLix As New frmNotasFaturamentoCotaViajante(lbl_Cod.Text, txt_Cliente.Text)
            cotaViajanteTalroLix.ShowDialog()
            CarregaDadosConsultaCotaViajante(Integer.Parse(txt_Codigo.Text))

        Else
            Dim cotaViajanteTalroLix As New frmNotasFaturamentoCotaViajante()
            cotaViajanteTalroLix.ShowDialog()
        End If
    End Sub

    Private Sub HabilitarCamposTalroLix()
        ' _utilizaTalroLix is set here and later gates automatic transmission after payment.
        _utilizaTalroLix = VerificarIntegracaoTalroLix()
        ' These four buttons follow the integration flag both ways.
        btnConsultaCotacaoDolar.Visible = _utilizaTalroLix
        btnCotaViajante.Visible = _utilizaTalroLix
        btnDetalhamentoTalroLix.Visible = _utilizaTalroLix
        btnReprocessarVendaTalroLix.Visible = _utilizaTalroLix

        If _utilizaTalroLix Then
            ' The test-send button shows only when X_AMBIENTE_TALROLIX is false for this
            ' company and branch.
            Dim ambienteHomologacao =
                Not retornarValorConsulta(Of Boolean)($"select X_AMBIENTE_TALROLIX from TBL_NOTAS_FATURAMENTO_CONFIGURACOES where CD_EMPRESA = {Codigo_Empresa} and CD_FILIAL = {Codigo_Filial}", False, False)

            ' The cancel and delivery buttons are only ever shown here. When the integration is
            ' off, their visibility is left as it was.
            btnCancelarNotaTalroLix.Visible = True
            btnEnviarNotaTalroLixHomologacao.Visible = ambienteHomologacao
            btnEntregaVenda.Visible = True

            ' The TalroLix currency is loaded only for an entry not yet saved, so the currency of
            ' an existing note is not replaced.
            If lbl_Cod.Text.Trim() = "" Then
                CarregarMoedaTalroLix()
            End If
        End If
    End Sub

    Private Sub btnConsultaCotacaoDolar_Click(sender As Object, e As EventArgs) Handles btnConsultaCotacaoDolar.Click

        If IsNumeric(lbl_Cod.Text) _
           AndAlso IsNumeric(txt_Cliente.Text) Then

            ' A note already processed by TalroLix is blocked with a warning before any other
            ' check.
            If VerificarNotaProcessada(False) Then
                MsgBox("Nota já transmitida", MsgBoxStyle.Exclamation, "TalroLix - Processamento de venda")
                Exit Sub
            End If

            ' The integration is checked again through VerificarIntegracaoTalroLix rather than the
            ' cached flag. Processing also needs a status above Indefinido and a filled NF-e
            ' number.
            If VerificarIntegracaoTalroLix() _
            AndAlso IsNumeric(lbl_Cod.Text) _
            AndAlso IsNumeric(txt_Cliente.Text) _
            AndAlso _statusLancamento > EStatusLancamento.Indefinido _
            AndAlso ed_NFE.Text.Trim() <> "" Then

                ProcessarVendaTalroLix()

            End If

        End If

    End Sub

    Private Sub btnEntregaVenda_Click(sender As Object, e As EventArgs) Handles btnEntregaVenda.Click
        ' The warning appears only for a saved note that is not processed yet. In every other case
        ' delivery runs, including when lbl_Cod is not numeric.
        If Not VerificarNotaProcessada(False) AndAlso
           IsNumeric(lbl_Cod.Text) Then

            MsgBox("Venda não transmitida ainda", MsgBoxStyle.Exclamation, "TalroLix - Entrega da venda")

        Else
            EntregarVendaViajanteTalroLix()

        End If

    End Sub

End Class
