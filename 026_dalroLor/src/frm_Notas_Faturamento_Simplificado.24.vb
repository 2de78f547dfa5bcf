' Supporting routines of the simplified billing-note form: a SQL builder for a launch's
' converted-currency posting, accounting runs for the note and for its receivable settlements,
' payment-type and branch/company setting loads, and button handlers for boletos, DANFE/RPS, NF
' reports, NF-e protocol queries, prescriptions, document import and costs. Most routines read the
' current launch code from lbl_Cod and do nothing when it is not numeric. _statusLancamento and
' _statusNfe decide whether billing-dependent actions may go ahead. Database work uses the shared
' CnBanco connection with client-side ADODB recordsets opened through Abrir_RecordSet. Failures
' are passed to Trata_Erros with the method name instead of being rethrown.
Imports System.Data.OleDb
Imports System.Globalization.CultureInfo
Imports System.Text
Imports Mivorio.Empresarial.TalsaRo
Imports jalneMex.Contabilizacao
Imports Mivorio.Empresarial.Design.ViewModels.Requisicoes
Imports System.Linq
Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds, without running it, a query that yields one row per item of the given launch, joined
    ''' to its branch, payment form and one conversion row. Each row carries the customer, the
    ''' branch cash and revenue accounts, the item ledger account and the converted amount. The
    ''' WHERE clause tests CD_CONVERSAO, so a launch with no matching conversion row returns no rows
    ''' even though that table is left-joined.
    ''' </summary>
    Private Function ObterSQLConversaoLancamentoDiario(ByVal codigoLancamento As String, ByVal codigoConversao As Integer) As String
        Dim sql As New StringBuilder
        sql.AppendLine("SELECT TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO,")
        sql.AppendLine("CASE")
        ' Customer choice: if the payment form is flagged X_TEF_POS = 1 and has CD_ENTIDADE_TEF >
        ' 0, that entity replaces the note's customer. For example, X_TEF_POS = 1 with
        ' CD_ENTIDADE_TEF = 0 falls back to CD_CLIENTE, and X_TEF_POS = 0 always uses CD_CLIENTE.
        sql.AppendLine("WHEN TBL_FINANCEIRO_FORMAS_PAGAMENTO.X_TEF_POS = 1 THEN")
        sql.AppendLine("CASE")
        sql.AppendLine("	WHEN TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_ENTIDADE_TEF > 0 THEN")
        sql.AppendLine("	TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_ENTIDADE_TEF")
        sql.AppendLine("	ELSE TBL_NOTAS_FATURAMENTO.CD_CLIENTE END")
        sql.AppendLine("	ELSE TBL_NOTAS_FATURAMENTO.CD_CLIENTE")
        sql.AppendLine("END AS CD_CLIENTE, ")

        'Contas Contábeis
        sql.AppendLine("TBL_EMPRESAS_FILIAIS.CD_CONTA_CORRENTE_CAIXA AS CD_CONTA_CORRENTE, ")  '1.1
        ' The entry account and history come from branch settings, not from the note, so every
        ' note of a branch posts against the same cash-sale revenue account.
        sql.AppendLine("TBL_EMPRESAS_FILIAIS.CD_CONTA_CTB_RECEITA_AVISTA AS CD_CONTA_ENTRADA, ")  '1.2
        sql.AppendLine("TBL_EMPRESAS_FILIAIS.CD_HISTORICO_RECEITAS AS CD_HISTORICO, ")
        sql.AppendLine("TBL_NOTAS_FATURAMENTO.CD_EMPRESA, ")  '1.5
        sql.AppendLine("TBL_NOTAS_FATURAMENTO.CD_FILIAL, ")  '1.6
        sql.AppendLine("TBL_NOTAS_FATURAMENTO.CD_USUARIO, ")  '1.7
        sql.AppendLine("TBL_NOTAS_FATURAMENTO.CD_USUARIOAT, ")  '1.8
        sql.AppendLine("TBL_NOTAS_FATURAMENTO.DT_EMISSAO, ")  '1.9
        sql.AppendLine("TBL_NOTAS_FATURAMENTO.DT_CADASTRO,")  '1.10
        sql.AppendLine(" TBL_NOTAS_FATURAMENTO.DT_ATUALIZACAO, ")
        sql.AppendLine(" TBL_NOTAS_FATURAMENTO.NR_DOCUMENTO, ")
        sql.AppendLine(" TBL_NOTAS_FATURAMENTO.DS_OBS, ")
        ' The item join repeats the note columns once per item, and each row carries that item's
        ' own credit account.
        sql.AppendLine(" TBL_NOTAS_FATURAMENTO_ITENS.CD_CONTA_CTB AS CD_CONTA_CTB_CREDITO_ITEN, ")  '2.3
        ' VL_TOTAL here is the converted amount from the conversion row, not the note's own total.
        sql.AppendLine(" TBL_NOTAS_FATURAMENTO_CONVERSAO.VL_CONVERTIDO AS VL_TOTAL,")

        sql.AppendLine("  TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_CONVERSAO, ")
        sql.AppendLine("    TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_MOEDA")
        sql.AppendLine("FROM TBL_NOTAS_FATURAMENTO")

        ' NOLOCK hints let SQL Server read rows without taking shared locks, so uncommitted
        ' changes by other sessions may appear in the result.
        sql.AppendLine("WITH (NOLOCK)")
        sql.AppendLine("INNER JOIN TBL_EMPRESAS_FILIAIS")

        sql.AppendLine("WITH (NOLOCK)")
        sql.AppendLine("    ON TBL_NOTAS_FATURAMENTO.CD_FILIAL = TBL_EMPRESAS_FILIAIS.CD_FILIAL")

        sql.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS")

        sql.AppendLine("WITH (NOLOCK)")
        sql.AppendLine("    ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")

        sql.AppendLine("INNER JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO")

        sql.AppendLine("WITH (NOLOCK)")
        sql.AppendLine("    ON TBL_NOTAS_FATURAMENTO.CD_FORMA_PAGAMENTO = TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO")

        sql.AppendLine("LEFT JOIN TBL_NOTAS_FATURAMENTO_CONVERSAO")
        sql.AppendLine("WITH (NOLOCK)")
        sql.AppendLine("	ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_CONVERSAO.CD_LANCAMENTO")

        ' Val turns the launch text into a number, so "12x" becomes 12 and non-numeric text
        ' becomes 0, which matches no launch.
        sql.AppendLine(String.Format("WHERE TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO  = {0} AND CD_CONVERSAO = {1}", Val(codigoLancamento), codigoConversao))
        Return sql.ToString
    End Function

    ''' <summary>
    ''' Shows a wait message and repaints the UI. If updating the status bar fails, the error is
    ''' logged and False is returned.
    ''' </summary>
    Private Function Gera_Caixa() As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lançamento no Caixa."
            Application.DoEvents()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the payment form's CD_TIPO_PAGAMENTO is 0 and False otherwise. Bx_Caixa
    ''' starts as False so the error path also answers False.
    ''' </summary>
    Public Function Verifica_Forma_Pagamento(ByVal Cd_Forma_Pagamento As Long) As Boolean
        Dim Bx_Caixa As Boolean
        Dim RegFormas As ADODB.Recordset = Nothing
        Dim SQl As String
        Bx_Caixa = False
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Parcelas."
            Application.DoEvents()
            RegFormas = New ADODB.Recordset
            With RegFormas
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With
            ' The lookup uses the payment code passed in by the caller.
            SQl = "SELECT CD_TIPO_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RegFormas, SQl)
            SQl = ""
            ' If no row matches, reading the field raises an error, which the Catch handles by
            ' returning False.
            If RegFormas.Fields("CD_TIPO_PAGAMENTO").Value = 0 Then
                Bx_Caixa = True
            Else
                Bx_Caixa = False
            End If
            RegFormas.Close()
            RegFormas = Nothing
            frm_Principal.st_Status.Text = "Pronto."
            Return Bx_Caixa
        Catch ex As Exception
            ' The recordset is closed only if it was created and is still open (State not 0), so a
            ' failure before or during opening does not raise a second error here.
            If RegFormas IsNot Nothing AndAlso RegFormas.State <> 0 Then RegFormas.Close()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
            Return Bx_Caixa
        End Try
    End Function

    Private Sub btn_Duplicata_Click(sender As Object, e As EventArgs)
        Try
            ' Or evaluates both conditions. Any status other than 2, or a document field that is
            ' not numeric, blocks the duplicate report.
            If Not IsNumeric(ed_Documento.Text) Or _statusLancamento <> 2 Then
                MsgBox("Lançamento Atual ainda não foi Faturado. Processo não pode ser Realizado.", vbOKOnly + vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            Call Relatorio_Duplicata()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Queries the NF-e protocol for the key in ed_NFE, then reloads the launch so the form shows
    ''' the status that came back.
    ''' </summary>
    Private Sub btn_Consulta_ReciboNFE_Click(sender As Object, e As EventArgs) Handles btn_Consulta_ReciboNFE.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' Stops when Exibe_Lancamentos_Chave_Duplicada reports that the key belongs to other
            ' launches.
            If Exibe_Lancamentos_Chave_Duplicada(ed_NFE.Text, lbl_Cod.Text) Then Exit Sub
            ' When the status description contains "DUPLICIDADE", the query is allowed only if
            ' this key appears exactly once among billing notes (the current one) and nowhere in
            ' TBL_NOTAS_EMITIDAS.
            If Mivorio.Empresarial.Utilitarios.UtilitarioEnumerador.BuscarDescricaoEnumerador(_statusNfe).ToUpper().Contains("DUPLICIDADE") Then
                ' Single quotes in the key are doubled so the text stays one SQL literal.
                If Busca_Count("TBL_NOTAS_FATURAMENTO", "NR_CHAVE_NFE = '" & Replace(ed_NFE.Text, "'", "''") & "'") > 1 Then
                    MsgBox("ATENÇÃO... NF-e com Status de DUPLICIDADE!" & vbCrLf & "Existem mais de uma Nota Fiscal Lançada com o Número Informado!" & vbCrLf & "Consulta não é Permitida.", vbOKOnly + vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                If Busca_Count("TBL_NOTAS_EMITIDAS", "NR_CHAVE_NFE = '" & Replace(ed_NFE.Text, "'", "''") & "'") > 0 Then
                    MsgBox("ATENÇÃO... NF-e com Status de DUPLICIDADE!" & vbCrLf & "Nota Fiscal já Lançada em Outras Notas Fiscais!" & vbCrLf & "Consulta não é Permitida.", vbOKOnly + vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            Dim clsNFe As New nfe
            ' Without the central certificate service, a certificate name must be chosen once; it
            ' stays in Ds_Nome_Certificado for later calls. An empty choice cancels the query.
            If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() = False AndAlso Trim(Ds_Nome_Certificado) = "" Then
                Ds_Nome_Certificado = clsNFe.Busca_Nome_X509()
                If Trim(Ds_Nome_Certificado) = "" Then Exit Sub
            End If

            frm_Chamou = Me.Name
            ' Types "1" and "5" use the regular consult address. Any other type asks for the SCAN
            ' address built from the type code.
            If txt_Tipo_NFe.Text = "1" Or txt_Tipo_NFe.Text = "5" Then
                ' Only versions whose last four characters are "3.10" or "4.00" send a query.
                ' Other versions skip the call but still reload the launch below.
                Select Case Microsoft.VisualBasic.Right(frm_Principal.st_Versao_NFE.Text, 4)
                    Case "3.10", "4.00"
                        clsNFe.WS_Consulta_NFE_3_10(Ds_Nome_Certificado, clsNFe.WS_Endereco("NfeConsultaProtocolo", Nothing, 0), ed_NFE.Text, 16, X_Recepcao_NFE_Eventos)
                End Select
            Else
                Select Case Microsoft.VisualBasic.Right(frm_Principal.st_Versao_NFE.Text, 4)
                    Case "3.10", "4.00"
                        clsNFe.WS_Consulta_NFE_3_10(Ds_Nome_Certificado, clsNFe.WS_Endereco_SCAN(txt_Tipo_NFe.Text, "NfeConsultaProtocolo"), ed_NFE.Text, 16, X_Recepcao_NFE_Eventos)
                End Select
            End If
            ' Codigo_Pesquisado must be set before Localizar so the reload targets this launch.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the accounting engine for the current note. Company, branch and payment-form fields
    ''' must be numeric and the global X_Contabilizar switch must be on.
    ''' </summary>
    Private Sub Gera_Contabilizacao()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(ed_Filial.Text) Then Exit Sub
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub
            If Variaveis.X_Contabilizar = False Then Exit Sub

            ' ToInteger falls back to 0 if the code text cannot be converted, though the guard
            ' above already requires a numeric code.
            Dim processoContabil As jalneMex.Contabilizacao.Contabilizacao = New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.NotasFaturamento, Funcoes.ToInteger(lbl_Cod.Text, 0))
            processoContabil.ProcessarLancamento()

            frm_Principal.st_Status.Text = "Contabilização Efetuada Com Sucesso."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Posts accounting for every settlement of the receivable titles created from this note, one
    ''' stored-procedure call per settlement row.
    ''' </summary>
    Private Sub Gera_Contabilizacao_Baixas()
        Try
            Dim SQl As String
            Dim Rst_Itens As ADODB.Recordset
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Variaveis.X_Contabilizar = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Verificando Contabilização Baixas Contas a Receber."
            Application.DoEvents()
            Rst_Itens = New ADODB.Recordset
            With Rst_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With
            SQl = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_ITEM, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " & _
                     "ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO " & _
                     "WHERE dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO = " & lbl_Cod.Text
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Itens, SQl)
            SQl = ""
            With Rst_Itens
                frm_Principal.st_Status.Text = "Gerando Contabilização Baixa do Contas a Receber."
                Application.DoEvents()
                ' A note with no settlements leaves the loop unrun and only updates the status
                ' text.
                While Not .EOF
                    ' Arguments are note, the fixed value 6, branch, installment and settlement
                    ' item. Each call runs on its own, so an error mid-loop leaves earlier
                    ' postings in place and jumps to the Catch.
                    CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & Rst_Itens.Fields("CD_NOTA_FATURAMENTO").Value & ", 6, " & Rst_Itens.Fields("CD_FILIAL").Value & ", " & Rst_Itens.Fields("NR_PARCELA").Value & ", " & Rst_Itens.Fields("CD_ITEM").Value)
                    Rst_Itens.MoveNext()
                End While
            End With
            frm_Principal.st_Status.Text = "Pronto.."
            Rst_Itens.Close()
            Rst_Itens = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Refaz_Contabilizacao_Click(sender As Object, e As EventArgs)
        ' The note itself is posted before its receivable settlements.
        Gera_Contabilizacao()
        Gera_Contabilizacao_Baixas()
    End Sub

    Private Sub btn_Boleto_Click(sender As Object, e As EventArgs) Handles btn_Boleto.Click
        ImprimirBoleto()
    End Sub

    ''' <summary>
    ''' Opens the boleto screen only for a billed launch whose wallet allows boleto printing.
    ''' </summary>
    Private Sub ImprimirBoleto()
        If _statusLancamento <> Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.LancamentoFaturado Then
            MsgBox("Lançamento Atual ainda não está Faturado.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Exit Sub
        End If
        ' Val makes an empty or non-numeric wallet code 0, and the query's fallback is False, so a
        ' missing wallet row also blocks printing.
        If retornarValorConsulta(Of Boolean)(String.Format("SELECT X_IMPRIME_BOLETO FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {0}", Val(txt_Carteira.Text)), False, False) = False Then
            MsgBox("A Carteira Atual não Permite Impressão de Boletos.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Exit Sub
        End If
        ' frm_Chamou is set to this form's name before the boleto screen opens.
        frm_Chamou = Me.Name
        Call Centra_Pesquisa_Sem_Maximizar(frm_Financeiro_Boletos)
    End Sub

    ''' <summary>
    ''' Copies branch settings for the logged-in company and branch into shared variables. When no
    ''' row matches, the variables keep their previous values.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            Dim SQl As String
            Dim Tb_Configuracao As ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Filial."
            Application.DoEvents()
            Tb_Configuracao = New ADODB.Recordset
            With Tb_Configuracao
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With
            SQl = "SELECT DS_URL_ARMAZENAMENTO_XML, X_DANFE_PAI_RET, X_USA_CONTROLE_ENTREGA, DS_SOFTWARE_NFSE, X_DATA_HORA_SAIDA_NF FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Configuracao, SQl)
            SQl = ""
            If Tb_Configuracao.RecordCount > 0 Then
                If Tb_Configuracao.Fields("X_USA_CONTROLE_ENTREGA").Value = False Then
                    X_Gera_Creditos = False
                Else
                    X_Gera_Creditos = True
                End If
                If Tb_Configuracao.Fields("X_DANFE_PAI_RET").Value = False Then
                    ' The boolean DANFE-orientation flag is stored as 0 or 1 rather than
                    ' True/False.
                    X_Gera_Danfe_Paisagem_Retrato = 0
                Else
                    X_Gera_Danfe_Paisagem_Retrato = 1
                End If
                If Not IsDBNull(Tb_Configuracao.Fields("DS_SOFTWARE_NFSE").Value) Then
                    Ds_Software_NFSE = Tb_Configuracao.Fields("DS_SOFTWARE_NFSE").Value
                Else
                    Ds_Software_NFSE = ""
                End If
                If Tb_Configuracao.Fields("X_DATA_HORA_SAIDA_NF").Value = False Then
                    X_Data_Hora_Saida_NF = False
                Else
                    X_Data_Hora_Saida_NF = True
                End If
                If Not IsDBNull(Tb_Configuracao.Fields("DS_URL_ARMAZENAMENTO_XML").Value) Then
                    Ds_URL_Armazena_XML = Tb_Configuracao.Fields("DS_URL_ARMAZENAMENTO_XML").Value
                Else
                    ' A null storage URL falls back to a fixed default address.
                    Ds_URL_Armazena_XML = "http://armazenamento.example/nArmazenaXML"
                End If
            End If
            Tb_Configuracao.Close()
            Tb_Configuracao = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads company type and lot-control settings. NR_TIPO_EMPRESA feeds both Cod_Tipo_Empresa and
    ''' TipoEmpresa. With no matching row, the field read raises an error and the variables stay
    ''' unchanged.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            Dim SQl As String
            Dim Tb_Configuracao As ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Empresa."
            Application.DoEvents()
            Tb_Configuracao = New ADODB.Recordset
            With Tb_Configuracao
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With
            SQl = "SELECT CD_MODELO, X_USA_CONTROLE_LOTES, NR_TIPO_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Configuracao, SQl)
            SQl = ""
            Cod_Tipo_Empresa = Tb_Configuracao.Fields("NR_TIPO_EMPRESA").Value
            UsaControleLotes = Tb_Configuracao.Fields("X_USA_CONTROLE_LOTES").Value
            TipoEmpresa = Tb_Configuracao.Fields("NR_TIPO_EMPRESA").Value
            Tb_Configuracao.Close()
            Tb_Configuracao = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the prescription screen only when the branch has CREA prescriptions. An unsaved launch
    ''' is saved first, and the screen stays closed if saving yields no code.
    ''' </summary>
    Private Sub btn_Receituario_Click(sender As Object, e As EventArgs)
        Try

            If Not VerificarExistenciaReceitasCrea(Codigo_Filial) Then
                Exit Sub
            End If

            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0, False)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' For a saved launch, the save prompt appears only when the user has change
                ' permission and btn_Editar is disabled.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0, False)
                        End If
                    End If
                End If
            End If

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_Receituarios, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs)
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        frm_Chamou = Me.Name
        Call Centra_Detalhamento(frm_Importar_Arquivos, 0)
    End Sub

    ''' <summary>
    ''' NFS-e series print the RPS report. Every other case prints the DANFE.
    ''' </summary>
    Private Sub btn_VisualizarDanfe_Click(sender As Object, e As EventArgs) Handles btn_VisualizarDanfe.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If X_Serie_NFSE = True Then
                Call Relatorio_RPS()
            Else
                Call Relatorio_Danfe(False, False)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_VisualizarNF_Click(sender As Object, e As EventArgs) Handles btn_VisualizarNF.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Call Relatorio(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Both frm_Chamou and frm_Nome are set to this form before opening the cost-breakdown detail.
    ''' </summary>
    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        frm_Chamou = Me.Name
        frm_Nome = Me.Name
        Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
    End Sub

    ''' <summary>
    ''' Calls ComFocus with a hint text for the NF-e type field and the flag 1.
    ''' </summary>
    Private Sub txt_Tipo_NFe_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_NFe.GotFocus
        Call ComFocus(Me, txt_Tipo_NFe, "Código do Tipo de NF-e.", 1)
    End Sub

    ''' <summary>
    ''' Calls SemFocus with the same flag 1 that the GotFocus handler passes.
    ''' </summary>
    Private Sub txt_Tipo_NFe_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_NFe.LostFocus
        Call SemFocus(Me, txt_Tipo_NFe, 1)
    End Sub

End Class
