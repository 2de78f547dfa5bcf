' Issues the invoice document for a saved billing record, then runs its follow-up steps:
' electronic document integration, an automatic bank slip, and daily cash entries for currency
' conversions. btn_NFE_Click is the entry point. It validates the form, saves when needed, checks
' the conversion total, updates the exit date and time, builds messages, runs Documento_NFE,
' optionally calls EnviarEDoc, reloads the record, and then calls
' dadosBoletoAutomaticoNuemeroNfse. Every step keys its database queries on lbl_Cod.Text and
' reports progress through frm_Principal.st_Status, using Application.DoEvents so the text
' repaints. GeraCaixaConversao inserts one cash entry set per note and conversion using the SELECT
' built by ObterQueryDinamicaInsercaoLancamentoDiario, then adjusts it for PIS/COFINS retention
' and optionally posts accounting.
Imports ADODB
Imports AutoMapper
Imports Mivorio.Empresarial.Enums.Faturamento
Imports Mivorio.Empresarial.Financeiro.Faturamento
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.Servico.Faturamento
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports TalsaRo
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Net.Http
Imports System.Text
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.TrackBar
Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Abre a resquisição para gerar o Boleto Automático, qando o número da NFSE for amarrado na tabela de boletos e o número da nota for maior que zero.
    ''' 
    ''' </summary>
    ''' 
    Private Sub dadosBoletoAutomaticoNuemeroNfse()
        Dim Codigo_Convenio_Boleto As String

        ' Nothing happens unless the record status is Finalizado, so calling this on an open
        ' record is a no-op.
        If _statusLancamento = EStatusLancamento.Finalizado Then

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Convênio Boleto/Carteira."
            Application.DoEvents()
            ' The convenio is looked up from the carteira typed in txt_Carteira; Val turns
            ' non-numeric text into 0. Only a numeric convenio code lets the slip flow continue.
            Codigo_Convenio_Boleto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_CONVENIO", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & Val(txt_Carteira.Text))
            ' frm_Chamou is set before the Conexao is built because it is copied into
            ' frm_Chamou_Principal below.
            frm_Chamou = Me.Name & "_Boleto_Automatico"

            'Boleto Automatico
            If IsNumeric(Codigo_Convenio_Boleto) Then

                'Boleto Automatico Nota Fatura
                If Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_NUMERO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text) <> "" Then

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Nosso Número."
                    Application.DoEvents()
                    Dim Nosso_Numero As String = ""
                    ' The convenio's initial nosso número is read as text and handed unchanged to
                    ' Gerar_Boleto_Bancario.
                    Nosso_Numero = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_NOSSO_NUMERO_INI", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Codigo_Convenio_Boleto)
                    ' The Conexao bundles this session's main-form controls, database connections,
                    ' credentials and company, branch and user codes, so Boleto works against the
                    ' same database and status bar as this form.
                    Dim Boleto As New jalneMex.Boleto(New jalneMex.Conexao With {.X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal = X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE,
.Ds_Usuario = frm_Principal.st_Usuario.Text,
                                                                           .Ds_Periodo = frm_Principal.st_Periodo.Text,
                                                                           .Ds_UF = frm_Principal.st_UF.Text,
                                                                           .st_Status_Principal = frm_Principal.st_Status,
                                                                           .Tag_Exportacao = "",
                                                                           .frm_Pai_Principal = frm_Principal,
                                                                           .CnBanco_Principal = ConexaoBd.CnBanco,
                                                                           .CnBanco_Log_Principal = ConexaoBd.CnBanco_Log,
                                                                           .X_Database_Log_Principal = X_Database_Log,
                                                                           .Codigo_Empresa_Principal = Codigo_Empresa,
                                                                           .Codigo_Filial_Principal = Codigo_Filial,
                                                                           .Codigo_Usuario_Principal = Codigo_Usuario,
                                                                           .ErrorProvider_Principal = frm_Principal.ErrorProvider,
                                                                           .img_Menus_Principal = frm_Principal.img_Menus,
                                                                           .sta_Menu_Principal = frm_Principal.sta_Menu,
                                                                           .Loading_Principal = frm_Principal.Loading,
                                                                           .User_DB_Principal = ConexaoBd.User_DB,
                                                                           .Senha_DB_Principal = ConexaoBd.Senha_DB,
                                                                           .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio,
                                                                           .Ds_Server_Name_Principal = Ds_ServerName_Relatorio,
                                                                           .frm_Chamou_Principal = frm_Chamou,
                                                                           .Proxy_Principal = Procedures.Get_Proxy})
                    ' Passes the convenio, the nosso número, this form's name and the record code
                    ' from lbl_Cod.Text, plus fixed flag arguments.
                    Boleto.Gerar_Boleto_Bancario(Codigo_Convenio_Boleto, Nosso_Numero, 1, False, True, Me.Name, lbl_Cod.Text, CStr(0), False, True, "")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Steps run in a fixed order: validations, save if unsaved, conversion-total check, exit date
    ''' and time, messages, document issuance, optional integration, reload, then the automatic
    ''' slip.
    ''' </summary>
    Private Sub btn_NFE_Click(sender As Object, e As System.EventArgs) Handles btn_NFE.Click
        Try

            If _utilizaTalroLix Then
                ' OrElse keeps CDbl from running on non-numeric text, so a blank exchange rate
                ' shows the message instead of throwing.
                If Not IsNumeric(txt_VlCotacao.Text) OrElse CDbl(txt_VlCotacao.Text) = 0 Then
                    MsgBox("Informe a Cotação do Dolar", vbInformation, "Atenção")
                    Exit Sub
                End If
            End If

            ' Hiding the button blocks repeat clicks while the document is processed; it is shown
            ' again at the end of the flow or in the Catch.
            Me.btn_NFE.Visible = False
            If Not Mivorio.Empresarial.Servico.Faturamento.ValidaNF _
                    .NotaFiscalVendaServico _
                    .ValidarItensNotaFiscal(lbl_Cod.Text) Then
                Exit Sub
            End If

            If Funcoes.validarVendaEntidade(txt_Cliente.Text.ToString) Then
                MsgBox($"Bloquear Faturamento NF ativado no cadastro da entidade: {txt_Cliente.Text}", 64, "Atenção")
                Exit Sub
            End If

            If Not ValidarConferenciaProduto() Then
                ' When product conferência fails, btn_Nota is made visible and the flow stops.
                btn_Nota.Visible = True
                Return
            End If

            ' A non-numeric code means the record is not saved yet, so it is saved with Gravar(0)
            ' first. If there is still no numeric code the flow stops, because every later query
            ' concatenates lbl_Cod.Text into SQL.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            End If




            ' This check applies only when conversion rows exist for the note.
            If (Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_CONVERSAO", "TBL_NOTAS_FATURAMENTO_CONVERSAO", $"CD_LANCAMENTO = {lbl_Cod.Text}") <> "") Then
                ' The sum of VL_CONVERTIDO, rounded to two decimals, must equal the note total.
                ' For example, conversions of 60.004 and 39.99 sum to 99.994, which formats as
                ' 99.99 and passes against a total of 99.99.
                If CDec(Format(Funcoes.Sum_Campo_Tabela("VL_CONVERTIDO", "TBL_NOTAS_FATURAMENTO_CONVERSAO", $"CD_LANCAMENTO = {lbl_Cod.Text}"), "0.00")) <> CDec(ed_vlTotalNf.Text) Then
                    MsgBox("Valor de Recebimento Diversas Moeda é diferentes do total da nota...", vbExclamation +
                        vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If


            ' An empty txt_Codigo passes 0; otherwise the text is converted implicitly to Integer.
            ' This uses txt_Codigo, not lbl_Cod.
            AtualizarDataHoraSaida(If(String.IsNullOrEmpty(txt_Codigo.Text), 0, txt_Codigo.Text))

            Gera_Mensagens()


            Documento_NFE()


            ' The null-conditional keeps a missing dadosIntegracao from throwing. Sending happens
            ' only when the document ended Autorizada and automatic integration is flagged.
            If _statusNfe = EStatusNfe.Autorizada AndAlso dadosIntegracao?.integrarAutomaticamente = True Then
                EnviarEDoc()
            End If


            ' The record is reloaded after issuance so the slip step that follows runs on the
            ' refreshed form state.
            Call Localizar()


            dadosBoletoAutomaticoNuemeroNfse()


            Me.btn_NFE.Visible = True

        Catch ex As Exception
            ' Restores the button hidden earlier so a failure does not leave the form without the
            ' issue action.
            Me.btn_NFE.Visible = True
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates the update to the service with this company and branch, then reloads and reformats
    ''' the form. As a result, btn_NFE_Click reloads the record twice.
    ''' </summary>
    Private Sub AtualizarDataHoraSaida(ByVal codigoLancamento As Integer)
        _notaFiscalVendaServico.AtualizarDataHoraSaida(codigoLancamento, Codigo_Empresa, Codigo_Filial)

        Localizar()
        Formata_Campos()
    End Sub

    Private Sub btn_ConsultaNFE_Click(sender As Object, e As System.EventArgs) Handles btn_ConsultaNFE.Click
        Try
            ' An empty or whitespace key does nothing. Otherwise the key is copied to the
            ' clipboard and the query form is opened centered, with frm_Nome recording this form
            ' as the caller.
            If Trim(ed_NFE.Text) <> "" Then
                frm_Nome = Me.Name
                Clipboard.SetText(ed_NFE.Text)
                Procedures.Centra_Pesquisa(frm_Nfe_Consulta)

            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the financial generation for the current record completes and False after
    ''' reporting any exception. CInt on a non-numeric lbl_Cod throws and is caught here.
    ''' </summary>
    Private Function GerarFinanceiro(ByVal movimentaLimiteCredito As Boolean) As Boolean
        Try
            Call New Mivorio.Empresarial.Negocios.Financeiro.FinanceiroNotaFiscalServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, CInt(lbl_Cod.Text)).GerarFinanceiro(movimentaLimiteCredito)
            Return True
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates the daily cash entries for one conversion of the current note and returns True on
    ''' success. If an entry already exists for the note and conversion, it returns True without
    ''' changes, so repeated calls do not duplicate entries. It returns False when branch
    ''' configuration is missing or an exception occurs.
    ''' </summary>
    Private Function GeraCaixaConversao(ByVal codigoConversao As Integer) As Boolean
        Try
            Dim Rst_Tabela As New ADODB.Recordset
            Dim Codigo_Caixa, Codigo_Desdobramento_Retencao As Long
            Dim Sql As String = ""

            ' Codigo_Caixa stays 0 unless an insert happens below, and that value gates the
            ' PIS/COFINS discount.
            Codigo_Caixa = 0
            Codigo_Desdobramento_Retencao = 0


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lançamento no Caixa."
            Application.DoEvents()

            Rst_Tabela.ActiveConnection = CnBanco
            ' A client-side cursor is required so RecordCount returns the real row count instead
            ' of -1.
            Rst_Tabela.CursorLocation = CursorLocationEnum.adUseClient

            Sql = $"SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_NOTA_FATURAMENTO  = {lbl_Cod.Text} AND CD_CONVERSAO = {codigoConversao}"
            Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela, Sql)
            Sql = ""

            If Rst_Tabela.RecordCount > 0 Then 'Ja possui lancamento diario...
                Rst_Tabela.Close()
                Rst_Tabela = Nothing
                Return True
            End If


            If Rst_Tabela.RecordCount = 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Gerando Lançamento no Caixa."
                Application.DoEvents()


                ' An open ADO recordset cannot be reopened, so it is closed before running the
                ' next query on the same object.
                If Rst_Tabela.State = 1 Then : Rst_Tabela.Close() : End If

                ' This query supplies the CD_HISTORICO, CD_CONTA_CORRENTE and
                ' CD_CONTA_CTB_CREDITO_ITEN fields checked below.
                Sql = ObterSQLConversaoLancamentoDiario(lbl_Cod.Text, codigoConversao)
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela, Sql)
                Sql = ""

                If Rst_Tabela.RecordCount > 0 Then

                    ' A null history or cash account code means the branch setup is incomplete.
                    ' The user is warned and nothing is inserted.
                    If IsDBNull(Rst_Tabela.Fields("CD_HISTORICO").Value) Then
                        MsgBox("Código do Histórico Contábil de Recebimentos não Configurado." & vbCrLf & "Verifique o Cadastro da Filial.", vbExclamation +
                            vbOKOnly, My.Application.Info.Title)
                        Rst_Tabela.Close()
                        Rst_Tabela = Nothing
                        Return False
                    ElseIf IsDBNull(Rst_Tabela.Fields("CD_CONTA_CORRENTE").Value) Then
                        MsgBox("Código da Conta Caixa de Recebimentos não Configurado." & vbCrLf & "Verifique o Cadastro da Filial.", vbExclamation +
                            vbOKOnly, My.Application.Info.Title)
                        Rst_Tabela.Close()
                        Rst_Tabela = Nothing
                        Return False
                    Else
                        If IsNumeric(Rst_Tabela.Fields("CD_CONTA_CTB_CREDITO_ITEN").Value) Then
                            ' This is an INSERT ... SELECT, so the column list must stay in the
                            ' same order as the SELECT built by
                            ' ObterQueryDinamicaInsercaoLancamentoDiario. The item's accounting
                            ' account lands in CD_CONTA_ENTRADA and the literal 14 lands in
                            ' CD_ORIGEM_DADOS.
                            CnBanco.Execute($"INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE, CD_CONTA_ENTRADA," &
                                             $"          CD_ORIGEM_DADOS, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE," &
                                             $"                                  DS_OBS, NR_DOCUMENTO, VL_ENTRADA, CD_NOTA_FATURAMENTO, CD_MOEDA) {ObterQueryDinamicaInsercaoLancamentoDiario(lbl_Cod.Text, codigoConversao)}")
                        Else
                            CnBanco.Execute(
                                 $"INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE, CD_CONTA_ENTRADA, " &
                                 $"CD_ORIGEM_DADOS, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE," &
                                 $"                                  DS_OBS, NR_DOCUMENTO, VL_ENTRADA, CD_NOTA_FATURAMENTO, CD_MOEDA) {ObterQueryDinamicaInsercaoLancamentoDiario(lbl_Cod.Text, codigoConversao)}")
                        End If

                        ' The new identity becomes Codigo_Caixa and makes it greater than 0, which
                        ' enables the retention discount below.
                        Codigo_Caixa = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

                    End If

                End If


                Dim X_Desconta_Retencao, X_Desconta_Parcelas, X_Desconta_Retencao_Pis_Cofins As Boolean

                X_Desconta_Retencao = False
                X_Desconta_Parcelas = False
                X_Desconta_Retencao_Pis_Cofins = False

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações da Entidade."
                Application.DoEvents()

                ' The entity-level flag is read for the customer in txt_Cliente.
                X_Desconta_Retencao = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_DESCONTA_RETENCAO_TOTAL_NF", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(txt_Cliente.Text))


                Dim Rst_Tabela_Fp As New ADODB.Recordset
                Rst_Tabela_Fp.ActiveConnection = CnBanco
                Rst_Tabela_Fp.CursorLocation = CursorLocationEnum.adUseClient

                ' The payment form comes from txt_FrPagto. A non-numeric value becomes 0, finds no
                ' row, and leaves both flags False.
                Sql = "SELECT X_DESCONTA_RETENCAO_PIS_COFINS_PARCELAS, X_DESCONTA_RETENCAO_PARCELAS " & _
                      "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE (CD_FORMA_PAGAMENTO = " & Val(txt_FrPagto.Text) & ")"
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela_Fp, Sql)
                Sql = ""

                If Rst_Tabela_Fp.RecordCount > 0 Then

                    X_Desconta_Parcelas = CBool(Rst_Tabela_Fp.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value)
                    X_Desconta_Retencao_Pis_Cofins = CBool(Rst_Tabela_Fp.Fields("X_DESCONTA_RETENCAO_PIS_COFINS_PARCELAS").Value)

                End If

                Rst_Tabela_Fp.Close()
                Rst_Tabela_Fp = Nothing


                'Desconta os impostos de Pis/Cofins
                If Codigo_Caixa > 0 Then

                    ' Booleans compared with 0 test for False. The discount applies only when
                    ' neither the entity total-discount flag nor the installment flag is set, and
                    ' the PIS/COFINS flag is set.
                    If X_Desconta_Retencao = 0 And X_Desconta_Parcelas = 0 Then

                        If X_Desconta_Retencao_Pis_Cofins Then

                            'Desconto de Pis
                            If CDbl(_valorRetencoesProdutos) > 0 Then

                                frm_Principal.st_Status.Text = "Aguarde... Calculando Desconto Retenção Imposto - PIS/COFINS."
                                Application.DoEvents()

                                ' Replace turns the decimal comma into a dot so SQL parses the
                                ' number. For example, 12.5 becomes the text "12,5" and then
                                ' "12.5", and VL_ENTRADA drops by 12.5.
                                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS SET" &
                                             " VL_ENTRADA = VL_ENTRADA - " & Replace(CDbl(_valorRetencoesProdutos), ",", ".") &
                                             " WHERE CD_LANCAMENTO = " & Codigo_Caixa)

                            Else

                                ' Without a product retention value, the note's own PIS and COFINS
                                ' totals are used instead.
                                Dim Valor_Pis_Retido, Valor_Cofins_Retido As String

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Pis Retido."
                                Application.DoEvents()
                                Valor_Pis_Retido = Funcoes.Sum_Campo_Tabela("VL_PIS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text)
                                ' A non-numeric sum falls back to "0", so CDbl below does not
                                ' throw.
                                If Not IsNumeric(Valor_Pis_Retido) Then : Valor_Pis_Retido = "0" : End If


                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Cofins Retido."
                                Application.DoEvents()
                                Valor_Cofins_Retido = Funcoes.Sum_Campo_Tabela("VL_COFINS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text)
                                If Not IsNumeric(Valor_Cofins_Retido) Then : Valor_Cofins_Retido = "0" : End If

                                frm_Principal.st_Status.Text = "Aguarde... Calculando Desconto Retenção Imposto - PIS/COFINS."
                                Application.DoEvents()

                                ' For example, PIS 6.50 plus COFINS 30.00 reduces VL_ENTRADA by
                                ' 36.5.
                                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS SET" &
                                             " VL_ENTRADA = VL_ENTRADA - " & Replace(CDbl(Valor_Pis_Retido) + CDbl(Valor_Cofins_Retido), ",", ".") &
                                             " WHERE CD_LANCAMENTO = " & Codigo_Caixa)
                            End If

                        End If


                    End If

                End If

                ' Accounting is posted for every daily entry linked to the note, not only the one
                ' inserted here. The branch passed to the procedure comes from ed_Filial.
                If X_Contabilizar Then

                    Dim RstTabela_Contabilizar As New Recordset
                    With RstTabela_Contabilizar
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Sql = $"SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_NOTA_FATURAMENTO = {lbl_Cod.Text}"
                        Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RstTabela_Contabilizar, Sql)
                        Sql = ""

                        If RstTabela_Contabilizar.RecordCount > 0 Then

                            Dim lancamentoDiario As Long = 0

                            Do While Not (.EOF)

                                lancamentoDiario = CLng(.Fields("CD_LANCAMENTO").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilizacao."
                                Application.DoEvents()

                                ' The procedure runs once per entry as the loop advances with
                                ' MoveNext until EOF.
                                CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & lancamentoDiario & ", 3, " & Val(ed_Filial.Text) & ", 1, 1")

                                lancamentoDiario = 0

                                .MoveNext()
                            Loop

                        End If

                        .Close()
                        RstTabela_Contabilizar = Nothing
                    End With

                End If

            End If

            ' Closes the recordset on the insert path; the early-return path closed it already.
            Rst_Tabela.Close()
            Rst_Tabela = Nothing

            ' Codigo_Caixa is still 0 here when no cash entry was inserted.
            Gera_Desdobramento_Automatico(Me, Codigo_Caixa)
            Gera_Desdobramento_Automatico(Me, Codigo_Desdobramento_Retencao)


            frm_Principal.st_Status.Text = "Pronto."

            Return True
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the SELECT part of the INSERT ... SELECT used by GeraCaixaConversao, returning
    ''' columns in the same order as that INSERT's column list. Because of the inner join with the
    ''' item table, it yields one row per item. For example, a note with 3 items inserts 3 cash
    ''' entries for the conversion.
    ''' </summary>
    Private Function ObterQueryDinamicaInsercaoLancamentoDiario(ByVal codigoLancamento As String, ByVal codigoConversao As Integer) As String
        Dim SqlQuery As StringBuilder = New StringBuilder

        SqlQuery.AppendLine("SELECT" & vbTab)
        SqlQuery.AppendLine("CD_CLIENTE, TBL_NOTAS_FATURAMENTO_ITENS.CD_CONTA_CTB AS CD_CONTA_CTB_CREDITO_ITEN, 14, ")
        SqlQuery.AppendLine("TBL_EMPRESAS_FILIAIS.CD_EMPRESA, TBL_EMPRESAS_FILIAIS.CD_FILIAL, ")
        SqlQuery.AppendLine("TBL_EMPRESAS_FILIAIS.CD_CONTA_CORRENTE_CAIXA AS CD_CONTA_CORRENTE, ")
        SqlQuery.AppendLine("TBL_NOTAS_FATURAMENTO.CD_USUARIO, TBL_NOTAS_FATURAMENTO.CD_USUARIOAT, TBL_EMPRESAS_FILIAIS.CD_HISTORICO_RECEITAS AS CD_HISTORICO, ")
        SqlQuery.AppendLine("TBL_NOTAS_FATURAMENTO.DT_EMISSAO, TBL_NOTAS_FATURAMENTO.DT_EMISSAO, TBL_NOTAS_FATURAMENTO.DT_CADASTRO, ")
        SqlQuery.AppendLine(" TBL_NOTAS_FATURAMENTO.DT_ATUALIZACAO, 'Lancamento Automático Nota de Venda a Vista', ")
        ' VL_CONVERTIDO, paired with CD_MOEDA below, fills VL_ENTRADA, so the cash entry carries
        ' the converted amount rather than the note total.
        SqlQuery.AppendLine("DS_OBS, NR_DOCUMENTO, TBL_NOTAS_FATURAMENTO_CONVERSAO.VL_CONVERTIDO AS VL_TOTAL, ")
        SqlQuery.AppendLine("TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO,")
        SqlQuery.AppendLine("TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_MOEDA")
        SqlQuery.AppendLine("FROM TBL_NOTAS_FATURAMENTO")
        ' NOLOCK reads without shared locks and may see uncommitted rows.
        SqlQuery.AppendLine("WITH (NOLOCK)")
        SqlQuery.AppendLine("INNER JOIN TBL_EMPRESAS_FILIAIS")
        SqlQuery.AppendLine("WITH (NOLOCK)")
        SqlQuery.AppendLine("    ON TBL_NOTAS_FATURAMENTO.CD_FILIAL = TBL_EMPRESAS_FILIAIS.CD_FILIAL")
        SqlQuery.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS")
        SqlQuery.AppendLine("WITH (NOLOCK)")
        SqlQuery.AppendLine("    ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")
        SqlQuery.AppendLine("INNER JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO")
        SqlQuery.AppendLine("WITH (NOLOCK)")
        SqlQuery.AppendLine("    ON TBL_NOTAS_FATURAMENTO.CD_FORMA_PAGAMENTO = TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO")
        ' With the WHERE filter on CD_CONVERSAO, only rows that have a matching conversion are
        ' kept.
        SqlQuery.AppendLine("LEFT JOIN TBL_NOTAS_FATURAMENTO_CONVERSAO")
        SqlQuery.AppendLine("WITH (NOLOCK)")
        SqlQuery.AppendLine(vbTab & "ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_LANCAMENTO ")
        ' Both values are interpolated directly into the SQL, so the record code must be numeric
        ' text, as lbl_Cod.Text is after the earlier checks.
        SqlQuery.AppendLine($"WHERE TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = {codigoLancamento}")
        SqlQuery.AppendLine($"AND TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_CONVERSAO = {codigoConversao}")

        Return SqlQuery.ToString()
    End Function

End Class
