' Code behind a service-billing-note form: it loads one service item of the current note into the
' form's controls, looks up the branch ISS reduction percentage for the selected service,
' generates receivable payments for a note, tests the header's extra amounts and reads the current
' user's permission flags. Localizar takes its target from Codigo_Pesquisado and the header launch
' code, reuses the shared TbNotaFaturamentoServicos recordset and resets Codigo_Pesquisado after
' opening it. Carrega_Configuracoes_Usuario fills the X_ flag fields, and Localizar reads
' X_Permite_Alterar_Vendedor, so the flags must be loaded first for the vendor controls to reflect
' them. Every method except the ISS lookup routes its exceptions to Trata_Erros.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Bibliotecas.MivorioGeral
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.VendaServico
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresaria.DBO.Bases
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Excecoes
Imports nMivorio.Tools
Imports nMivorio.Utils.Extensions

Partial Public Class frm_Notas_Faturamento_Servicos

    Inherits System.Windows.Forms.Form

#Region "   .: Métodos :."

    ''' <summary>
    ''' Returns NR_PORCENTAGEM_REDUCAO_ISS for the current branch (Variaveis.Codigo_Filial) and the
    ''' service code typed in txt_Servico. There is no Try here, so if the text cannot be converted
    ''' by CLng (empty or non-numeric), the exception reaches the caller before any query runs.
    ''' </summary>
    Private Function ObterPorcentagemAliquotaIssFilial() As Decimal
        Dim repositorio As RepositorioBaseEmpresarial = RepositorioBaseEmpresarial.ObterInstancia

        ' Both codes are formatted straight into the SQL text, e.g. branch 3 and service text "45"
        ' give "... WHERE CD_FILIAL = 3 AND CD_SERVICO = 45".
        Dim query = String.Format("SELECT NR_PORCENTAGEM_REDUCAO_ISS FROM TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL WHERE CD_FILIAL = {0} AND CD_SERVICO = {1}", Variaveis.Codigo_Filial, CLng(txt_Servico.Text))

        ' The single selected column is requested as a Decimal through the repository's generic
        ' query method.
        Return repositorio.BuscarPorQuery(Of Decimal)(query)
    End Function

    ''' <summary>
    ''' Builds a receivable payment generator for the launch number in ed_Lancamento under origin
    ''' NotaFiscalProdutoEletronica and asks it to generate the payments. A minimum-installment
    ''' exception triggers removal of the note's payments for that origin before it is reported; any
    ''' other exception is only reported.
    ''' </summary>
    Private Sub GerarPagamentoAutomaticamente()
        Try
            ' The field is replaced on each call. A non-numeric ed_Lancamento makes CInt throw,
            ' which lands in the general Catch below.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.NotaFiscalProdutoEletronica, TipoPagamento.Receber, CInt(ed_Lancamento.Text))
            _lancamentoServico.GerarPagamentoAutomaticamente(False, Nothing)

        Catch ex As ValorMinimoPermitidoParcelaExcecao
            ' This Catch must stay above the general one: VB takes the first matching Catch, so
            ' moving it down would skip the payment removal. The note is looked up again by the
            ' same launch number so its Codigo can be passed to RemoverPagamentos.
            Dim notaFiscalEncontrada As NotaFiscal = _faturamentoServicoBusca.ObterNotaFiscal(CInt(ed_Lancamento.Text))

            ' When no note is found, nothing is removed, but the error is still reported below.
            If Not (notaFiscalEncontrada Is Nothing) Then
                _faturamentoRepositorio.RemoverPagamentos(OrigemPagamento.NotaFiscalProdutoEletronica, notaFiscalEncontrada.Codigo)
            End If

            ' The message joins the exception text with the name of this method, which
            ' GetCurrentMethod returns here as GerarPagamentoAutomaticamente.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Catch ex As Exception
            ' Any other failure is reported without touching existing payments.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub


    ''' <summary>
    ''' Loads the item whose CD_ITEM is Codigo_Pesquisado and whose CD_LANCAMENTO is the header
    ''' launch code from the view SEL_NOTAS_FATURAMENTO_SERVICOS into the form. A zero
    ''' Codigo_Pesquisado makes it return at once. The local recordset variable is only another
    ''' reference to the shared TbNotaFaturamentoServicos, so the close, open and reading all act on
    ''' the shared object. Open uses ADO cursor type 2 (dynamic) and lock type 2 (pessimistic).
    ''' Codigo_Pesquisado is zeroed right after opening, before the empty check, so both the empty
    ''' and the found paths leave it at zero and a repeat call without a new search exits at the
    ''' gate.
    ''' </summary>
    Private Sub Localizar()

        ' When no row comes back, only Controla_Botoes(4), Carrega_Dados_Cabecalho and Loading_Fim
        ' run, and the controls keep whatever they showed before.
        Try
            '------------------------------
            'Pesquisar se deve executar ou não
            '------------------------------
            If Codigo_Pesquisado = 0 Then Exit Sub

            '----------------------------------
            'Cria os objetos para visualização dos dados
            Type_Cast(Me)

            '----------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the query blocks the UI thread; it also
            ' lets other queued UI events run in the middle of this method.
            Application.DoEvents()
            '----------------------------------
            'Inicializa a barra de progresso
            Loading_Inicia(False)
            '----------------------------------
            'Declaração dos Objetos
            Dim Tb_Notas_Faturamento_Servicos As ADODB.Recordset
            '----------------------------------
            'Fecha as tabelas
            Tb_Notas_Faturamento_Servicos = TbNotaFaturamentoServicos
            '----------------------------------
            If Tb_Notas_Faturamento_Servicos.State = 1 Then Tb_Notas_Faturamento_Servicos.Close()
            '----------------------------------
            'Declaração dos Objetos
            Dim StrSql As String
            '----------------------------------
            'Monta o select de pesquisa
            StrSql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = " & CLng(Dados_Cabecalho.Cod_Lancamento.Text) & " AND CD_ITEM = " & Codigo_Pesquisado & ""
            '----------------------------------
            'Abre a tabela de itens de serviço da nota
            Tb_Notas_Faturamento_Servicos.Open(StrSql, , 2, 2)
            '----------------------------------
            'Zera a variável de pesquisa
            Codigo_Pesquisado = 0
            '---------------------------------------------------
            If Tb_Notas_Faturamento_Servicos.RecordCount <= 0 Then
                '---------------------------------------------------
                'Controle dos botões da tela
                Controla_Botoes(4)
                '---------------------------------------------------
                'Carrega os dados da tabela de cabecalho
                Carrega_Dados_Cabecalho()
                '---------------------------------------------------
                'Fecha a barra de progresso
                Loading_Fim(False)
                '---------------------------------------------------
                Exit Sub
            End If
            '---------------------------------------------------
            'Realiza os testes de integridade campo a campo
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("CD_ID").Value) Then
                ' Each column is copied only when it passes its IsNumeric, IsDate or IsDBNull
                ' check; a column that fails leaves the control's current text unchanged.
                ' Assigning the Object field value to Text depends on implicit late-bound
                ' conversion to String.
                lbl_ID.Text = Tb_Notas_Faturamento_Servicos.Fields("CD_ID").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("CD_ITEM").Value) Then
                ed_Item.Text = Tb_Notas_Faturamento_Servicos.Fields("CD_ITEM").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("CD_SERVICO").Value) Then
                txt_Servico.Text = Tb_Notas_Faturamento_Servicos.Fields("CD_SERVICO").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("CD_CME").Value) Then
                txt_CME.Text = Tb_Notas_Faturamento_Servicos.Fields("CD_CME").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("CD_VENDEDOR").Value) Then
                txt_Vendedor.Text = Tb_Notas_Faturamento_Servicos.Fields("CD_VENDEDOR").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("CD_TABELA_PRECO").Value) Then
                lbl_Tabela_Preco.Text = Tb_Notas_Faturamento_Servicos.Fields("CD_TABELA_PRECO").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("NR_QUANTIDADE").Value) Then
                txt_NrQuantidade.Text = Tb_Notas_Faturamento_Servicos.Fields("NR_QUANTIDADE").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("VL_UNITARIO").Value) Then
                txt_VlUnitario.Text = Tb_Notas_Faturamento_Servicos.Fields("VL_UNITARIO").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("AL_ISS").Value) Then
                ' The ISS, IRRF, INSS and CSLL rates go into their text boxes exactly as stored;
                ' nothing is recalculated here.
                txt_AliquotaISS.Text = Tb_Notas_Faturamento_Servicos.Fields("AL_ISS").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("AL_IRRF").Value) Then
                txt_AliquotaIRRF.Text = Tb_Notas_Faturamento_Servicos.Fields("AL_IRRF").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("AL_INSS").Value) Then
                txt_AliquotaINSS.Text = Tb_Notas_Faturamento_Servicos.Fields("AL_INSS").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("AL_CSLL").Value) Then
                txt_AliquotaCSLL.Text = Tb_Notas_Faturamento_Servicos.Fields("AL_CSLL").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("PR_COMISSAO").Value) Then
                txt_PrComissao.Text = Tb_Notas_Faturamento_Servicos.Fields("PR_COMISSAO").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("VL_TOTAL").Value) Then
                ed_VlTotal.Text = Tb_Notas_Faturamento_Servicos.Fields("VL_TOTAL").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("NR_PERCENTUAL_RED_ISS").Value) Then
                ' The stored ISS reduction percentage of the item is shown as saved, not fetched
                ' again through ObterPorcentagemAliquotaIssFilial.
                txt_PrRed_ISS.Text = Tb_Notas_Faturamento_Servicos.Fields("NR_PERCENTUAL_RED_ISS").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("VL_REDUCAO_ALIMENTACAO").Value) Then
                txt_VlCusto_Alimentacao.Text = Tb_Notas_Faturamento_Servicos.Fields("VL_REDUCAO_ALIMENTACAO").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("VL_REDUCAO_TRANSPORTE").Value) Then
                txt_VlTransporte.Text = Tb_Notas_Faturamento_Servicos.Fields("VL_REDUCAO_TRANSPORTE").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("VL_REDUCAO_SUBCONTRATADO").Value) Then
                txt_VlSubContratado.Text = Tb_Notas_Faturamento_Servicos.Fields("VL_REDUCAO_SUBCONTRATADO").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("VL_REDUCAO_ASSISTENCIAMEDICA").Value) Then
                txtValorAssistenciaMedica.Text = Tb_Notas_Faturamento_Servicos.Fields("VL_REDUCAO_ASSISTENCIAMEDICA").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("VL_REDUCAO_MATERIAIS").Value) Then
                txtValorMateriais.Text = Tb_Notas_Faturamento_Servicos.Fields("VL_REDUCAO_MATERIAIS").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("VL_DESCONTO_ITEM").Value) Then
                txt_VlDesconto.Text = Tb_Notas_Faturamento_Servicos.Fields("VL_DESCONTO_ITEM").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("PR_DESCONTO_ITEM").Value) Then
                txt_PrDesconto.Text = Tb_Notas_Faturamento_Servicos.Fields("PR_DESCONTO_ITEM").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("CD_CENTRO_CUSTO").Value) Then
                txt_Centro_Custo_Venda.Text = Tb_Notas_Faturamento_Servicos.Fields("CD_CENTRO_CUSTO").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("CD_CONTA_GERENCIAL").Value) Then
                txt_Conta_Gerencial_Saida.Text = Tb_Notas_Faturamento_Servicos.Fields("CD_CONTA_GERENCIAL").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("CD_OBRA").Value) Then
                txt_Obra.Text = Tb_Notas_Faturamento_Servicos.Fields("CD_OBRA").Value
            End If
            '---------------------------------------------------
            If IsDate(Tb_Notas_Faturamento_Servicos.Fields("DT_CADASTRO").Value) Then
                ' Date columns are checked with IsDate, and the label shows the date's default
                ' string form for the current culture.
                lbl_DtCadastro.Text = Tb_Notas_Faturamento_Servicos.Fields("DT_CADASTRO").Value
            End If
            '---------------------------------------------------
            If IsDate(Tb_Notas_Faturamento_Servicos.Fields("DT_ATUALIZACAO").Value) Then
                lbl_DtAtualizacao.Text = Tb_Notas_Faturamento_Servicos.Fields("DT_ATUALIZACAO").Value
            End If
            '---------------------------------------------------
            If Not IsDBNull(Tb_Notas_Faturamento_Servicos.Fields("DS_INFO_ADICIONAL_NFE").Value) Then
                ' Only Null is skipped here, so an empty stored text still overwrites the box.
                txt_OBS.Text = Tb_Notas_Faturamento_Servicos.Fields("DS_INFO_ADICIONAL_NFE").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("VL_UNITARIO_MOEDA").Value) Then
                txt_VlUnitario_Moeda.Text = Tb_Notas_Faturamento_Servicos.Fields("VL_UNITARIO_MOEDA").Value
            End If
            '---------------------------------------------------
            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("VL_TOTAL_MOEDA").Value) Then
                ed_VlTotal_Moeda.Text = Tb_Notas_Faturamento_Servicos.Fields("VL_TOTAL_MOEDA").Value
            End If

            If IsNumeric(Tb_Notas_Faturamento_Servicos.Fields("VL_OUTRAS_RETENCOES").Value) Then
                ' Other retentions are read like the other numeric values: copied only when the
                ' column is numeric.
                txtOutrasRetencoes.Text = Tb_Notas_Faturamento_Servicos.Fields("VL_OUTRAS_RETENCOES").Value
            End If

            ' Unlike the other columns, this read has no Null check and goes through the shared
            ' field rather than the local alias; both refer to the same open recordset at this
            ' point. The column's string form is turned into an integer and then into
            ' ENFSeTipoAjusteBaseCalculo, and the Value of that result is kept in
            ' _codigoTipoAjuste.
            _codigoTipoAjuste = TbNotaFaturamentoServicos.Fields("NR_TIPO_AJUSTE").Value.ToString().ToInt().ToEnum(Of ENFSeTipoAjusteBaseCalculo)(Nothing).Value

            ' With a stored reason, the box and its label are shown; without one, the box is
            ' cleared and both are hidden, so a reason from the item shown before does not stay
            ' visible.
            If Not IsDBNull(Tb_Notas_Faturamento_Servicos.Fields("DS_MOTIVO_VL_UNITARIO").Value) Then
                txt_Motivo_VlUnitario.Text = Tb_Notas_Faturamento_Servicos.Fields("DS_MOTIVO_VL_UNITARIO").Value
                txt_Motivo_VlUnitario.Visible = True
                lab_Motivo_VlUnitario.Visible = True
            Else
                txt_Motivo_VlUnitario.Text = ""
                txt_Motivo_VlUnitario.Visible = False
                lab_Motivo_VlUnitario.Visible = False
            End If
            '-----------------------------------------------
            'Realiza a pesquisa dos textos não numéricos
            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()
            '----------------------------------
            'Busca Centro de Custo
            If IsNumeric(txt_Centro_Custo_Venda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Centro de Custo."
                Application.DoEvents()
                ' Cost center description lookup, done only when the code box holds a number. For
                ' code "15" and company 1 the filter is "CD_CENTRO_CUSTO = 15 AND CD_EMPRESA = 1".
                lbl_Centro_Custo_Venda.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CENTRO_CUSTO", "TBL_CUSTOS_CENTRO_CUSTOS", "CD_CENTRO_CUSTO = " & txt_Centro_Custo_Venda.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If
            '---------------------------------------------------
            'Busca Conta Gerencial
            If IsNumeric(txt_Conta_Gerencial_Saida.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Gerencial."
                Application.DoEvents()
                ' Same lookup for the managerial account, filtered by code and company in
                ' TBL_CONTABIL_PLANO_CONTAS_GERENCIAL.
                lbl_Conta_Gerencial_Saida.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CONTA_GERENCIAL", "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Saida.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If
            '---------------------------------------------------
            'Carrega dados da tabela fiscal
            If Not IsDBNull(Tb_Notas_Faturamento_Servicos.Fields("CD_TABELA_CONTABIL").Value) Then txt_TabelaContabil.Text = Tb_Notas_Faturamento_Servicos.Fields("CD_TABELA_CONTABIL").Value
            ' Accounting table code and description both come from the view row, with no separate
            ' lookup as the cost center has.
            If Not IsDBNull(Tb_Notas_Faturamento_Servicos.Fields("DS_TABELA_CONTABIL").Value) Then lbl_TabelaContabil.Text = Tb_Notas_Faturamento_Servicos.Fields("DS_TABELA_CONTABIL").Value
            '---------------------------------------------------
            If Not IsDBNull(Tb_Notas_Faturamento_Servicos.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = Tb_Notas_Faturamento_Servicos.Fields("DS_LOGIN").Value
            If Not IsDBNull(Tb_Notas_Faturamento_Servicos.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = Tb_Notas_Faturamento_Servicos.Fields("DS_LOGINAT").Value
            If Not IsDBNull(Tb_Notas_Faturamento_Servicos.Fields("DS_SERVICO").Value) Then lbl_Servico.Text = Tb_Notas_Faturamento_Servicos.Fields("DS_SERVICO").Value
            If Not IsDBNull(Tb_Notas_Faturamento_Servicos.Fields("DS_CME").Value) Then lbl_CME.Text = Tb_Notas_Faturamento_Servicos.Fields("DS_CME").Value
            If Not IsDBNull(Tb_Notas_Faturamento_Servicos.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = Tb_Notas_Faturamento_Servicos.Fields("DS_VENDEDOR").Value
            If Not IsDBNull(Tb_Notas_Faturamento_Servicos.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = Tb_Notas_Faturamento_Servicos.Fields("DS_UNIDADE").Value
            ' The price table name is shown with the "Venda Tabela de Preço: " prefix.
            If Not IsDBNull(Tb_Notas_Faturamento_Servicos.Fields("DS_TABELA_PRECO").Value) Then lbl_Tabela_Preco_Nome.Text = "Venda Tabela de Preço: " & Tb_Notas_Faturamento_Servicos.Fields("DS_TABELA_PRECO").Value
            If Not IsDBNull(Tb_Notas_Faturamento_Servicos.Fields("DS_OBRA").Value) Then lbl_Obra.Text = Tb_Notas_Faturamento_Servicos.Fields("DS_OBRA").Value

            ' Only this local reference is dropped; the shared TbNotaFaturamentoServicos stays
            ' open on the loaded row.
            Tb_Notas_Faturamento_Servicos = Nothing

            'Carrega dados de cabecalho
            Carrega_Dados_Cabecalho()

            'Carrega Total Itens
            Carrega_Totais_Itens()

            'Desabilita os botões de acordo com o status
            Controla_Botoes(4)

            ' Runs after the fields are filled, so it receives the vendor code just read from the
            ' row.
            ConfigurarLabelToolTipSaldoFlex(Me.txt_Vendedor.Text, lbkSaldoVendedor, Me.toolTipParaLabel)

            'Fecha a barra de progresso
            Loading_Fim(False)

            ' "Pronto." is set only on this path; the empty-result path returns without changing
            ' the status text.
            frm_Principal.st_Status.Text = "Pronto."

            ' The vendor box and button follow the user's X_Permite_Alterar_Vendedor flag, which
            ' Carrega_Configuracoes_Usuario must already have loaded. This happens only when a row
            ' was found.
            txt_Vendedor.Enabled = X_Permite_Alterar_Vendedor
            btn_Vendedor.Enabled = X_Permite_Alterar_Vendedor

        Catch ex As Exception
            ' Conversion errors, such as CLng on a non-numeric header launch code, also end up
            ' here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any of the header amounts Outras, Seguro, Frete or Desconto is greater
    ''' than zero, checked in that order, with the first positive one ending the chain. Example:
    ''' "0", "0", "0", "5" gives True through the discount.
    ''' </summary>
    Private Function Verifica_Frete() As Boolean

        Try

            ' Setting False first makes the result False both when no amount is positive and when
            ' a conversion throws and the Catch runs.
            Verifica_Frete = False

            ' Each comparison converts the header text to a number at run time; an empty or
            ' non-numeric text throws and the function returns False.
            If Dados_Cabecalho.Vl_Outras.Text > 0 Then
                Verifica_Frete = True
            ElseIf Dados_Cabecalho.Vl_Seguro.Text > 0 Then
                Verifica_Frete = True
            ElseIf Dados_Cabecalho.Vl_Frete.Text > 0 Then
                Verifica_Frete = True
            ElseIf Dados_Cabecalho.Vl_Desconto.Text > 0 Then
                Verifica_Frete = True
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Reads four permission flags of the current user (Codigo_Usuario) from TBL_USUARIOS into the
    ''' form's X_ fields, which other methods such as Localizar then use.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()

        Try
            '----------------------------------
            'Cria os objetos de banco de dados SQL
            Dim Rst As New ADODB.Recordset
            ' Rst and Tb_Usuarios refer to one recordset, so the connection and cursor location
            ' set through Tb_Usuarios apply to the object passed to Abrir_RecordSet.
            Dim StrSql As String
            Dim Tb_Usuarios As ADODB.Recordset

            Tb_Usuarios = Rst
            Tb_Usuarios.ActiveConnection = CnBanco
            ' Cursor location 3 is ADO's client-side cursor.
            Tb_Usuarios.CursorLocation = 3
            StrSql = "SELECT X_COMISSAO_NF, X_ALTERAR_CME, X_ALTERAR_ICMS,X_PERMITE_ALTERAR_VENDEDOR FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario & ""
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StrSql)
            StrSql = String.Empty
            '----------------------------------
            X_Comissao_NF = Tb_Usuarios("X_COMISSAO_NF").Value
            ' The flags come from the current row; if no user row exists, reading a field at EOF
            ' raises an ADO error, which is reported, and flags not yet assigned keep their
            ' previous values.
            X_Altera_ICMS = Tb_Usuarios("X_ALTERAR_ICMS").Value
            X_Altera_CME = Tb_Usuarios("X_ALTERAR_CME").Value
            X_Permite_Alterar_Vendedor = Tb_Usuarios("X_PERMITE_ALTERAR_VENDEDOR").Value

            ' Closes the recordset and then drops both references to it.
            Tb_Usuarios.Close()
            Rst = Nothing
            Tb_Usuarios = Nothing

        Catch ex As Exception
            ' Any failure while loading the flags is reported here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
