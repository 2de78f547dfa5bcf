' Runs the steps of invoicing one billing record, always identified by lbl_Cod.Text, and writes
' through the shared ADODB connection CnBanco. It covers marking the status, getting the fiscal
' document number and access key, and updating stock per item and per service. It also checks the
' payment method and cheques before generating the financial side, then updates the installment
' count, credit limit and the customer's last sale. Last come the printed invoice and the
' automatic boleto. Each routine here that updates TBL_NOTAS_FATURAMENTO then calls GravarMD5 with
' the same CD_LANCAMENTO filter. Form-level flags such as X_Digitacao_Retroativa and
' X_Ajustar_Data_Hora_Saida decide which columns are written.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios.Extensions
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.UI.CostomizedControls.Windows.Classes
Imports System.Text

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets CD_STATUS to 2. Only when not reprocessing and not in retroactive entry does it also
    ''' stamp DT_EMISSAO with the server date, plus DT_SAIDA and HR_SAIDA if
    ''' X_Ajustar_Data_Hora_Saida is set. With reprocessing True, only the status changes and the
    ''' existing dates stay.
    ''' </summary>
    Private Sub Faturar_Lancamento_Pendente(ByRef X_Reprocessar_Faturamento As Boolean)

        Dim Campos_SQL, Comando_SQL As String

        Campos_SQL = String.Format("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS = {0}", 2)

        If Not X_Reprocessar_Faturamento Then
            If Not X_Digitacao_Retroativa Then
                ' Style 112 turns GETDATE() into an eight-character yyyymmdd string, which fits
                ' the CHAR(8) conversion.
                Campos_SQL += ", DT_EMISSAO = CONVERT(CHAR(8), GETDATE(), 112)"

                If X_Ajustar_Data_Hora_Saida Then
                    Campos_SQL += ", DT_SAIDA = CONVERT(CHAR(8), GETDATE(), 112), HR_SAIDA = GETDATE()"
                End If
            End If
        End If

        ' The WHERE clause is appended only after every optional SET part, so all columns change
        ' in one statement. lbl_Cod.Text is inserted as is and must hold a numeric code.
        Comando_SQL = String.Format("{0} WHERE CD_LANCAMENTO = {1}", Campos_SQL, lbl_Cod.Text)

        CnBanco.Execute(Comando_SQL)

        GravarMD5(String.Format("CD_LANCAMENTO = {0}", lbl_Cod.Text), "TBL_NOTAS_FATURAMENTO", "")

    End Sub

    ''' <summary>
    ''' Like Faturar_Lancamento_Pendente, but it never touches DT_EMISSAO, so the original emission
    ''' date of the record is kept. Only exit date and time are optional.
    ''' </summary>
    Private Sub Faturar_Lancamento_Cancelado()

        Dim Campos_SQL, Comando_SQL As String

        Atualizar_Menu_Status("Aguarde... Faturando Documento.")

        Campos_SQL = String.Format("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS = {0}", 2)

        If X_Ajustar_Data_Hora_Saida Then
            Campos_SQL += ", DT_SAIDA = CONVERT(CHAR(8), GETDATE(), 112), HR_SAIDA = GETDATE()"
        End If

        Comando_SQL = String.Format("{0} WHERE CD_LANCAMENTO = {1}", Campos_SQL, lbl_Cod.Text)

        CnBanco.Execute(Comando_SQL)

        GravarMD5(String.Format("CD_LANCAMENTO = {0}", lbl_Cod.Text), "TBL_NOTAS_FATURAMENTO", "")

    End Sub

    ''' <summary>
    ''' Picks the numbering routine. When X_NotaFiscal is 1 and the run is a reprocess it uses the
    ''' reprocess variant; in every other case it uses the normal one. A zero from either means no
    ''' number was obtained: it returns False and skips the access key. For example, X_NotaFiscal =
    ''' 0 with reprocessing still goes to Documento_NotaFiscal_Numero.
    ''' </summary>
    Private Function Obter_Documento_NotaFiscal(ByRef X_NotaFiscal As Integer, ByRef X_Reprocessar_Faturamento As Boolean, ByRef X_NFe As Boolean) As Boolean

        Atualizar_Menu_Status("Aguarde... Pesquisando Número da Última Nota da Filial.")

        If X_NotaFiscal = 1 And X_Reprocessar_Faturamento Then
            If Documento_NotaFiscal_Numero_Reprocessar(X_NFe) = 0 Then
                Return False
            End If
        Else
            If Documento_NotaFiscal_Numero(X_NFe) = 0 Then
                Return False
            End If
        End If

        ' The NF-e access key is fetched only after a nonzero document number exists.
        If X_NFe Then
            Obter_ChaveAcesso_NFE()
        End If

        Obter_Documento_NotaFiscal = True

    End Function

    ''' <summary>
    ''' Loads one row per item of the record by joining items to the header. For each row it calls
    ''' PROCEDURE_CALCULA_ESTOQUE with company, the literal 41, record code, item id, emission date,
    ''' branch and material. A record with no items makes no calls and returns True. Any exception
    ''' is written to the error history and returns False without a message to the user.
    ''' </summary>
    Private Function Atualizar_Estoque() As Boolean

        Atualizar_Menu_Status("Aguarde... Atualizando Estoque.")

        Try

            Dim rec_Entidades As New ADODB.Recordset
            Dim Rst As ADODB.Recordset

            Rst = rec_Entidades
            Rst.ActiveConnection = CnBanco
            ' A client-side cursor makes RecordCount report the real row count, which the check
            ' below relies on.
            Rst.CursorLocation = CursorLocationEnum.adUseClient

            Dim SqlEstoque = "SELECT DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO, DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_ID, DBO.TBL_NOTAS_FATURAMENTO.DT_EMISSAO, DBO.TBL_NOTAS_FATURAMENTO.CD_FILIAL, DBO.TBL_NOTAS_FATURAMENTO.CD_EMPRESA, " +
                             "DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL " +
                             "FROM DBO.TBL_NOTAS_FATURAMENTO INNER JOIN DBO.TBL_NOTAS_FATURAMENTO_ITENS ON DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO " +
                             "WHERE(DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = " & lbl_Cod.Text & ")"

            ' Rst and rec_Entidades refer to the same Recordset object, so the rows opened here
            ' are read through Rst.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rec_Entidades, SqlEstoque)

            SqlEstoque = ""

            If Rst.RecordCount > 0 Then

                While Not Rst.EOF

                    ' The emission date goes in quoted as yyMMdd, a six-digit year-month-day
                    ' string.
                    CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & Rst.Fields("CD_EMPRESA").Value & ", 41," & Rst.Fields("CD_LANCAMENTO").Value & ", " & Rst.Fields("CD_ID").Value &
                                    ", '" & Format(Rst.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & Rst.Fields("CD_FILIAL").Value & ", " & Rst.Fields("CD_MATERIAL").Value)

                    Rst.MoveNext()

                End While

            End If

            Rst.Close()
            rec_Entidades = Nothing
            Rst = Nothing

        Catch Ex As Exception

            Gravar_Historico_Erros(Ex.Message, Me.Name)

            Return False

        End Try

        Atualizar_Estoque = True

    End Function

    ''' <summary>
    ''' Same flow as Atualizar_Estoque, but over the services table, passing 49 instead of 41 and
    ''' CD_SERVICO in place of the material. It has no Try, so an exception reaches the caller
    ''' instead of returning False, and when it completes it always returns True.
    ''' </summary>
    Private Function Atualizar_Estoque_Servico() As Boolean

        Dim rec_Entidades As ADODB.Recordset
        Dim Rst As ADODB.Recordset

        Atualizar_Menu_Status("Aguarde... Atualizando Estoque - Serviços.")

        rec_Entidades = New ADODB.Recordset
        Rst = rec_Entidades
        Rst.ActiveConnection = CnBanco
        Rst.CursorLocation = CursorLocationEnum.adUseClient

        Dim SqlEstoque = "SELECT DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO, DBO.TBL_NOTAS_FATURAMENTO_SERVICOS.CD_ID, DBO.TBL_NOTAS_FATURAMENTO.DT_EMISSAO, DBO.TBL_NOTAS_FATURAMENTO.CD_FILIAL, DBO.TBL_NOTAS_FATURAMENTO.CD_EMPRESA, " +
                         "DBO.TBL_NOTAS_FATURAMENTO_SERVICOS.CD_SERVICO " +
                         "FROM DBO.TBL_NOTAS_FATURAMENTO INNER JOIN DBO.TBL_NOTAS_FATURAMENTO_SERVICOS ON DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = DBO.TBL_NOTAS_FATURAMENTO_SERVICOS.CD_LANCAMENTO " +
                         "WHERE(DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = " & lbl_Cod.Text & ")"

        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rec_Entidades, SqlEstoque)

        SqlEstoque = ""

        If Rst.RecordCount > 0 Then

            While Not Rst.EOF

                CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & Rst.Fields("CD_EMPRESA").Value & ", 49," & Rst.Fields("CD_LANCAMENTO").Value & ", " & Rst.Fields("CD_ID").Value &
                                ", '" & Format(Rst.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & Rst.Fields("CD_FILIAL").Value & ", " & Rst.Fields("CD_SERVICO").Value)

                Rst.MoveNext()

            End While

        End If

        Rst.Close()
        rec_Entidades = Nothing
        Rst = Nothing

        Atualizar_Estoque_Servico = True

    End Function

    ''' <summary>
    ''' Runs the cumulative tax retention for the record's services. It then puts the record code in
    ''' Variaveis.Codigo_Pesquisado and calls Localizar so the form reloads the updated values. If
    ''' the retention throws, the reload is skipped and the error goes to Trata_Erros.
    ''' </summary>
    Private Sub ReterImpostosCumulativosSobreServicos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores dos Impostos Retidos."
            ' DoEvents lets the status bar repaint before the blocking retention call.
            Application.DoEvents()
            Call New Mivorio.Empresarial.Negocios.Contabilidade.RetencaoImpostosAcumulativosServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa).ReterImpostosCumulativosSobreServicos(lbl_Cod.Text)
            Variaveis.Codigo_Pesquisado = CType(lbl_Cod.Text, Long)
            Me.Localizar()

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns CD_TIPO_PAGAMENTO for the payment method, matching only methods marked active and
    ''' with X_SOMENTE_VENDA = 1.
    ''' </summary>
    Private Function BuscarTipoPagamento(formaPagamento As String) As Integer

        Dim comandoSql As String

        comandoSql = String.Format("SELECT CD_TIPO_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {0} And (X_SOMENTE_VENDA = 1) And (X_ATIVO = 1)", Codigo_Numerico_SQL(formaPagamento))

        Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(comandoSql)

    End Function

    ''' <summary>
    ''' Normalises a code before it is placed in SQL text. It trims, parses as Long with only a
    ''' leading sign allowed, and prints it back in invariant culture: " 0042 " gives "42" and "-7"
    ''' gives "-7". Empty text, "12.5" or letters throw FormatException, values beyond Long throw
    ''' OverflowException, and Nothing fails on Trim.
    ''' </summary>
    Private Shared Function Codigo_Numerico_SQL(valor As String) As String
        Return Long.Parse(valor.Trim(), System.Globalization.NumberStyles.AllowLeadingSign, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Either generates conversion cash entries or the regular financial entries, then checks
    ''' cheques, and logs the path taken to TBL_LOG in Finally. It returns False only when an
    ''' exception occurs. A missing or short cheque total shows a message and opens the cheque form,
    ''' but the result stays True.
    ''' </summary>
    Private Function Verificar_Forma_Pagamento() As Boolean

        Dim Forma_Pagto_OK As Boolean = True

        ' This lookup runs outside the Try, so an exception from it reaches the caller directly
        ' and no log row is written.
        Dim lstCodigosNotasConversao As List(Of Integer) = RetornarListaConversaoLancamento(txt_Codigo.Text)

        Dim log As New StringBuilder
        log.AppendLine("Verificar_Forma_Pagamento()")

        Try

            ' AndAlso means the payment type is queried only when TipoEmpresa is 13. For example,
            ' type 13 with payment type 0 but no conversion rows falls to GerarFinanceiro.
            If TipoEmpresa = 13 AndAlso Me.BuscarTipoPagamento(txt_FrPagto.Text) = 0 AndAlso lstCodigosNotasConversao.Count > 0 Then

                ' BuscarTipoPagamento is queried a second time just to put its value in the log
                ' text.
                log.AppendLine(String.Format("Primeiro if, TipoEmpresa = {0} BuscarTipoPagamento = {1} ListaConversao = {2}", TipoEmpresa, Me.BuscarTipoPagamento(txt_FrPagto.Text), lstCodigosNotasConversao.Count))

                For Each notaLancamento In lstCodigosNotasConversao
                    Me.GeraCaixaConversao(notaLancamento)
                Next
                lstCodigosNotasConversao = Nothing
            Else
                GerarFinanceiro(X_Movimenta_Limite_Credito_Documento_Fatura)
            End If

            log.AppendLine("Fim log cr")

            ' The cheque checks run after either branch above.
            If X_Cheque() Then

                If Numero_Cheques_Recebidos() <= NUMERO_ZERO Then
                    MsgBox("Para a Forma de Pagamento Atual é Necessário Cadastrar os Cheques!" & vbNewLine & "Processo não Pode Continuar.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Variaveis.frm_Nome = Me.Name
                    CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 0)
                ElseIf Valor_Cheques() <= NUMERO_ZERO OrElse Math.Round(Valor_Cheques(), 2) < Math.Round(CDbl(ed_VlTotalNF.Text), 2) Then
                    MsgBox("Valores Do Cheques não Conferem com o Total da Nota Fiscal.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Variaveis.frm_Nome = Me.Name
                    CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 0)
                End If

            End If

        Catch ex As Exception

            ' The Return inside Catch still runs the Finally block first, so the log row is
            ' attempted on failure too.
            Forma_Pagto_OK = False

            Return Forma_Pagto_OK

        Finally
            ' The empty inner Catch keeps a failed log insert from replacing the function's result
            ' or raising.
            Try

                ' The accumulated log text goes into DS_DADOS_ATUAIS between single quotes. The
                ' other columns get fixed zeros, empty strings and GETDATE(), and the tabs only
                ' lay out the SQL text.
                Dim strSQLLog = "insert into TBL_LOG(CD_USUARIO, CD_CHAVE_TABELA, " +
                                "  CD_FORMULARIO, DS_FORMULARIO, DS_NOMEFORM, DT_LOG, " +
                                "   DS_CAMPO, DS_DADOS_ATUAIS,       DS_DADOS_ANTERIORES, DS_TABELA) values " +
                                String.Format("(0," & vbTab & vbTab & "   {0}, 0," & vbTab & vbTab & vbTab & " '{1}',   '',          GETDATE(), '',       '{2}'," & vbTab & " ''," & vbTab & vbTab & vbTab & vbTab & "  '')", Me.lbl_Cod.Text, Me.Name, log.ToString)

                CnBanco.Execute(strSQLLog)
            Catch exLog As Exception

            End Try

        End Try

        Return Forma_Pagto_OK

    End Function

    ''' <summary>
    ''' Returns every CD_CONVERSAO linked to the record; an empty list sends
    ''' Verificar_Forma_Pagamento to GerarFinanceiro.
    ''' </summary>
    Private Function RetornarListaConversaoLancamento(codigoLancamento As String) As List(Of Integer)

        Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of Integer)(String.Format("Select CD_CONVERSAO FROM TBL_NOTAS_FATURAMENTO_CONVERSAO WHERE CD_LANCAMENTO = {0}", Codigo_Numerico_SQL(codigoLancamento)))

    End Function

    ''' <summary>
    ''' Reads the X_CHEQUE flag of the payment method in txt_FrPagto, converted implicitly to
    ''' Boolean.
    ''' </summary>
    Private Function X_Cheque() As Boolean
        X_Cheque = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CHEQUE", "TBL_FINANCEIRO_FORMAS_PAGAMENTO",
                  "CD_FORMA_PAGAMENTO = " & Codigo_Numerico_SQL(txt_FrPagto.Text), "", "")
    End Function

    Private Function Numero_Cheques_Recebidos() As Int32
        Numero_Cheques_Recebidos = Busca_Count("TBL_FINANCEIRO_CHEQUES_RECEBIDOS", "CD_NOTA_FATURAMENTO = " & lbl_Cod.Text)
    End Function

    Private Function Valor_Cheques() As Double
        Valor_Cheques = Sum_Campo_Tabela("VL_CHEQUE", "TBL_FINANCEIRO_CHEQUES_RECEBIDOS", "CD_NOTA_FATURAMENTO = " & lbl_Cod.Text)
    End Function

    ''' <summary>
    ''' Counts the installment rows while building the statement and writes that count to
    ''' NR_PARCELAS. For example, three rows give NR_PARCELAS = 3 and no rows give 0.
    ''' </summary>
    Private Sub Atualizar_Numero_Parcelas()

        Atualizar_Menu_Status("Aguarde... Atualizando Número de Parcelas.")

        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO Set NR_PARCELAS = " & Busca_Count("TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO = " & lbl_Cod.Text) & " WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
        GravarMD5(String.Format("CD_LANCAMENTO = {0}", lbl_Cod.Text), "TBL_NOTAS_FATURAMENTO", "")

    End Sub

    ''' <summary>
    ''' SP_GERA_LIMITE_CREDITO runs only when installments exist. It is passed the record, 1, 0, 0,
    ''' the user and the normalised customer code.
    ''' </summary>
    Private Sub Verificar_Existencia_Parcelas()

        Atualizar_Menu_Status("Aguarde... Verificando se Existem Parcelas Financeiras.")

        If Numero_Parcelas_Geradas() > 0 Then

            Atualizar_Menu_Status("Aguarde... Gerando Limite de Crédito.")

            CnBanco.Execute("SP_GERA_LIMITE_CREDITO " & lbl_Cod.Text & ", 1, 0, 0, " & Variaveis.Codigo_Usuario & ", " & Codigo_Numerico_SQL(txt_Cliente.Text))

        End If

    End Sub

    ''' <summary>
    ''' Acts only when X_Venda_Ordem_Documento_Fatura is set. A Yes stores the record code and opens
    ''' the import form with an _Venda_Ordem caller tag.
    ''' </summary>
    Private Sub Gerar_Venda_Ordem()

        If X_Venda_Ordem_Documento_Fatura Then

            If MsgBox("Atenção!!! O Lançamento Atual Possui Natureza de Estoque Configurada para Gerar Venda à Ordem!" & vbNewLine & vbNewLine &
                      "Deseja Gerar o Lançamento de Outras Notas Fiscais?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                Variaveis.Codigo_Pesquisado = CType(lbl_Cod.Text, Long)
                Variaveis.frm_Chamou = Me.Name & "_Venda_Ordem"
                Centra_Detalhamento(frm_Importar_Lancamentos, 0)

            End If

            ' This check runs whether or not the user answered Yes. It reads whatever value
            ' Variaveis.Codigo_Pesquisado holds at this point, including one set before this
            ' method.
            If Variaveis.Codigo_Pesquisado > 0 Then
                Variaveis.frm_Nome = "CHAMOU_CADASTRO"
                ' An open instance of the other-notes form is disposed before it is shown again.
                If Not frm_Outras_Notas.IsDisposed Then frm_Outras_Notas.Dispose()
                CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
            End If

        End If

    End Sub

    ''' <summary>
    ''' CDbl parses the total in the current culture, CStr prints it back and commas become dots for
    ''' SQL. With a comma decimal separator, "1.234,56" becomes 1234.56, then "1234,56", then
    ''' "1234.56". The emission date is sent as yyMMdd text.
    ''' </summary>
    Private Sub Atualizar_Valor_Ultima_Venda()

        Atualizar_Menu_Status("Aguarde... Atualizando Dados Última Venda Cliente.")

        CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES Set VL_ULTIMA_VENDA = " & Replace(CStr(CDbl(ed_vlTotalNf.Text)), ",", ".") & ", DT_ULTIMA_VENDA = '" & Format(CType(txt_DtEmissao.Text, Date), "yyMMdd") & "' WHERE CD_ENTIDADE = " & Codigo_Numerico_SQL(txt_Cliente.Text))

    End Sub

    ''' <summary>
    ''' Acts only for a paper note, not NF-e or NFS-e. The series' X_FATURA flag chooses
    ''' Relatorio_Fatura over Relatorio(0).
    ''' </summary>
    Private Sub Verificar_Serie_Imprime_Fatura(ByRef X_NotaFiscal As Boolean, ByRef X_NFe As Boolean, ByRef X_NFSe As Boolean)

        If X_NotaFiscal And Not X_NFe And Not X_NFSe Then
            If CType(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_FATURA", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "(CD_SERIE = " & Codigo_Numerico_SQL(txt_SerieNF.Text) & ")", "", ""), Boolean) Then
                Relatorio_Fatura()
            Else
                Relatorio(0)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs only for records in EStatusLancamento.Aprovar. It reads the agreement linked to the
    ''' wallet in txt_Carteira and, when that value is numeric, builds a boleto. Before building it,
    ''' it reads the agreement's starting NR_NOSSO_NUMERO_INI and loads a connection object with the
    ''' main form's session, database and UI handles.
    ''' </summary>
    Private Sub Gera_Dados_Boleto_Automatico()

        If _statusLancamento = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Aprovar Then

            Dim X_Convenio_Boleto As String

            Atualizar_Menu_Status("Aguarde... Verificando se Convênio Boleto/Carteira.")

            X_Convenio_Boleto = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONVENIO", "TBL_FINANCEIRO_CARTEIRA",
                                        "CD_CARTEIRA = " & Codigo_Numerico_SQL(txt_Carteira.Text), "", "")

            ' frm_Chamou is set before the numeric check, so it changes even when no boleto is
            ' generated.
            Variaveis.frm_Chamou = Me.Name & "_Boleto_Automatico"

            If IsNumeric(X_Convenio_Boleto) Then

                Aguarda_Tempo()

                Atualizar_Menu_Status("Aguarde... Buscando Nosso Número.")

                Dim X_Nosso_Numero As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_NOSSO_NUMERO_INI", "TBL_FINANCEIRO_BOLETOS_CONVENIOS",
                                                "CD_CONVENIO = " & X_Convenio_Boleto, "", "")

                Dim Conexao_Arquivos As New jalneMex.Conexao
                Conexao_Arquivos.X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal = X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE
                Conexao_Arquivos.Ds_Usuario = frm_Principal.st_Usuario.Text
                Conexao_Arquivos.Ds_Periodo = frm_Principal.st_Periodo.Text
                Conexao_Arquivos.Ds_UF = frm_Principal.st_UF.Text
                Conexao_Arquivos.st_Status_Principal = frm_Principal.st_Status
                Conexao_Arquivos.Tag_Exportacao = ""
                Conexao_Arquivos.frm_Pai_Principal = frm_Principal
                Conexao_Arquivos.Ds_Usuario = frm_Principal.st_Usuario.Text
                Conexao_Arquivos.Ds_Periodo = frm_Principal.st_Periodo.Text
                Conexao_Arquivos.Ds_UF = frm_Principal.st_UF.Text
                Conexao_Arquivos.st_Status_Principal = frm_Principal.st_Status
                Conexao_Arquivos.Tag_Exportacao = ""
                Conexao_Arquivos.frm_Pai_Principal = frm_Principal
                Conexao_Arquivos.CnBanco_Principal = CnBanco
                Conexao_Arquivos.CnBanco_Log_Principal = CnBanco_Log
                Conexao_Arquivos.X_Database_Log_Principal = X_Database_Log
                Conexao_Arquivos.Codigo_Empresa_Principal = Codigo_Empresa
                Conexao_Arquivos.Codigo_Filial_Principal = Codigo_Filial
                Conexao_Arquivos.Codigo_Usuario_Principal = Codigo_Usuario
                Conexao_Arquivos.ErrorProvider_Principal = frm_Principal.ErrorProvider
                Conexao_Arquivos.img_Menus_Principal = frm_Principal.img_Menus
                Conexao_Arquivos.sta_Menu_Principal = frm_Principal.sta_Menu
                Conexao_Arquivos.Loading_Principal = frm_Principal.Loading
                Conexao_Arquivos.User_DB_Principal = User_DB
                Conexao_Arquivos.Senha_DB_Principal = Senha_DB
                Conexao_Arquivos.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
                Conexao_Arquivos.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
                Conexao_Arquivos.frm_Chamou_Principal = Variaveis.frm_Chamou
                Conexao_Arquivos.Proxy_Principal = Get_Proxy()

                ' The automatic-invoicing and printer properties are filled only when
                ' X_Faturar_Automaticamente is set; otherwise they keep whatever values the object
                ' starts with.
                If X_Faturar_Automaticamente Then
                    Conexao_Arquivos.X_Faturar_Automaticamente_Principal = X_Faturar_Automaticamente
                    Conexao_Arquivos.X_Imprimir_Boleto_Faturamento_Rapido_Principal = X_Imprimir_Boleto_Faturamento_Rapido
                    Conexao_Arquivos.Ds_Impressora_Padrao_Principal = Ds_Impressora_Padrao
                End If

                Call New jalneMex.Boleto(Conexao_Arquivos).Gerar_Boleto_Bancario(X_Convenio_Boleto, X_Nosso_Numero, 1, True, False, Me.Name, lbl_Cod.Text, CStr(0), False, False, "")

                ' Runs after the boleto is generated, with the same agreement code and the current
                ' user.
                CnBanco.Execute("SP_BOLETOS_AVALISTA_CEDENTE " & X_Convenio_Boleto & "," & Variaveis.Codigo_Usuario)
            End If

        End If

    End Sub
End Class
