' Checks and side actions for a budget (orçamento) form. It flags purchase-order numbers already
' used by other budgets of the same customer, adds an agenda entry tied to the budget, and checks
' each item's material against the chosen wallet and payment form. It also gates and opens
' contract generation, loads a default currency quote and shows the customer's advance balance.
' The database checks build SQL from text box contents, read ADODB recordsets on the shared
' ConexaoBd.CnBanco connection, collect the offending rows into one MsgBox and mark the field
' through frm_Principal.ErrorProvider. Failures go to Trata_Erros instead of being rethrown, so
' Boolean checks hand back False when a query fails.
Imports System.ComponentModel
Imports System.Text
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Orcamentos

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Skips the check when the field holds Variaveis.txt_DescCampo or no customer is set. A blank
    ''' field or no match clears the error icon. A match sets the icon only when
    ''' X_Permite_OC_Repetida is false. e.Cancel is never set, so focus can still leave the field
    ''' while the icon shows.
    ''' </summary>
    Private Sub txt_NrOrdemCompra_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrOrdemCompra.Validating
        If txt_NrOrdemCompra.Text = Variaveis.txt_DescCampo Then Exit Sub
        If Trim(txt_Cliente.Text) = "" Then Exit Sub
        If Trim(txt_NrOrdemCompra.Text) <> "" Then
            If Verifica_Ordem_Compra() Then
                If Not X_Permite_OC_Repetida Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "Existem Ordens de Compra já vinculadas .", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Splits the field on ";" and runs one query for each non-blank, trimmed piece. Returns True
    ''' when any piece matches at least one stored budget of the customer. For example, "A; B;;C"
    ''' queries "A", "B" and "C", and the empty piece is skipped.
    ''' </summary>
    Private Function Verifica_Ordem_Compra() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Verificando Títulos Agrupados!"

        Try

            Dim Lista_Oc() As String
            Dim Oc_Atual As String = ""
            Dim SQL As String = ""
            Dim Criar As Boolean = False
            Dim Lista_Oc_Inseridas As String = "Ordens de compra já vinculas a orçamentos." & vbNewLine

            If txt_NrOrdemCompra.Text = "" Then Exit Function

            ' A non-numeric customer code makes Long.Parse throw, which lands in the Catch below
            ' and leaves the result False.
            Dim Cd_Entidade As Long = Long.Parse(Trim(txt_Cliente.Text))

            Lista_Oc = Split(txt_NrOrdemCompra.Text, ";")

            For I As Long = 0 To Lista_Oc.Length - 1
                Oc_Atual = Trim(Lista_Oc(I))

                If Trim(Oc_Atual) <> "" Then
                    ' Single quotes are doubled so the order number can sit inside the SQL string
                    ' literals below.
                    Dim Oc_Sql As String = Replace(Oc_Atual, "'", "''")
                    Dim RsDataSet As New ADODB.Recordset

                    With RsDataSet
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' AND binds tighter than OR, so each of the four branches keeps its own
                        ' CD_ENTIDADE filter. A stored value matches when it equals the order
                        ' number, starts with it followed by ";", ends with ";" followed by it,
                        ' or holds it between two ";".
                        ' For example, searching "B" matches stored "B", "B;C" and "A;B".
                        SQL = "SELECT CD_ORCAMENTO, NR_ORDEM_COMPRA " &
                                 " FROM DBO.TBL_ORCAMENTOS " &
                                 "WHERE NR_ORDEM_COMPRA = '" & Oc_Sql & "' AND (CD_ENTIDADE = " & Cd_Entidade & ") OR " &
                                 " NR_ORDEM_COMPRA LIKE '" & Oc_Sql & ";%' AND (CD_ENTIDADE = " & Cd_Entidade & ") OR " &
                                 " NR_ORDEM_COMPRA LIKE '%;" & Oc_Sql & "' AND (CD_ENTIDADE = " & Cd_Entidade & ") OR " &
                                 " NR_ORDEM_COMPRA LIKE '%;" & Oc_Sql & ";%' AND (CD_ENTIDADE = " & Cd_Entidade & ")"

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, MyClass.Name, 0, RsDataSet, SQL)

                        SQL = "" 'esvazia o SQL
                        ' The client-side cursor set above makes RecordCount a real row count, so
                        ' zero here means no stored budget matched.
                        If .RecordCount > 0 Then
                            Cursor.Current = Cursors.WaitCursor
                            While Not .EOF
                                ' Each matching row adds one line. A stored "A;B" found while
                                ' searching both "A" and "B" is therefore listed twice, once under
                                ' each order number.
                                Lista_Oc_Inseridas += "Orçamento: " & .Fields("CD_ORCAMENTO").Value & " Numero Ordem de Compra : " & Oc_Atual & vbNewLine
                                Criar = True
                                .MoveNext()
                            End While
                        End If
                        .Close()
                        RsDataSet = Nothing
                    End With
                End If
            Next

            If Criar Then
                ' A single message is shown after all pieces are searched, not one per piece.
                MsgBox(Lista_Oc_Inseridas, vbInformation, My.Application.Info.Title)
            End If

            Verifica_Ordem_Compra = Criar

        Catch Ex As Exception
            ' After an error the function returns False, so the Validating handler takes its
            ' no-match path and clears the error icon.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' With no return date, the agenda item form opens for manual entry. With a date, a compromise
    ''' row is written directly and its new code is reported.
    ''' </summary>
    Private Sub btn_Nova_Anotacao_Agenda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Nova_Anotacao_Agenda.Click
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        Dim X_Departamento, X_SQL, Valor_Campo As String

        If Trim(txt_DtRetorno.Text) = "" Then
            Variaveis.frm_Nome = Me.Name
            Centra_Detalhamento(frm_Agenda_Compromissos_Itens, 8)
            Exit Sub
        End If

        X_Departamento = ""
        ' The department comes from the logged-in user's row and is stored on the new agenda entry
        ' below.
        X_Departamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_DEPARTAMENTO", "DBO.TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")

        Valor_Campo = ""
        Dim RsDataSet As New ADODB.Recordset
        Dim Inclusao_Pendente As Boolean = False
        Try
        With RsDataSet
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' Only the column set is needed: the new row is added with AddNew and no matching rows
            ' are read.
            X_SQL = "SELECT * FROM DBO.TBL_AGENDA_COMPROMISSOS WHERE (CD_COMPROMISSO = 0)"
            .Open(X_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            X_SQL = "" 'esvazia o SQL
            .AddNew()
            ' Marks that AddNew ran without Update, so the Catch knows it must call CancelUpdate
            ' before closing.
            Inclusao_Pendente = True
            .Fields("CD_USUARIO").Value = Codigo_Usuario
            'Novos Campos 21/12
            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
            .Fields("DS_ASSUNTO").Value = "Referente ao Orçamento Nr.: " & lbl_Cod.Text
            .Fields("DS_LOCAL").Value = "NAO MENCIONADO"
            .Fields("DT_COMPROMISSO").Value = txt_DtRetorno.Text
            .Fields("HR_INICIAL").Value = "00:00:00"
            .Fields("HR_FINAL").Value = "00:00:00"
            .Fields("X_CONFIDENCIAL").Value = 0
            .Fields("CD_USUARIO_COMPROMISSO").Value = Codigo_Usuario
            .Fields("CD_ENTIDADE").Value = txt_Cliente.Text
            ' A department value that is not numeric stores DBNull in CD_DEPARTAMENTO instead of
            ' failing the insert.
            If Not IsDBNull(X_Departamento) Then
                If IsNumeric(X_Departamento) Then
                    .Fields("CD_DEPARTAMENTO").Value = X_Departamento
                Else
                    .Fields("CD_DEPARTAMENTO").Value = System.DBNull.Value
                End If
            End If


            .Fields("DS_OBS").Value = "Referente ao Orçamento Nr.: " & lbl_Cod.Text & vbNewLine & "Emissão : " & txt_DtEmissao.Text
            .Fields("CD_ORCAMENTO").Value = lbl_Cod.Text
            .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            .Update()
            Inclusao_Pendente = False
            ' Read after Update so the code of the newly inserted row can be reported to the user.
            Valor_Campo = .Fields("CD_COMPROMISSO").Value
            .Close()
            RsDataSet = Nothing
        End With
        Catch Ex As Exception
            ' On failure, a pending AddNew is cancelled and the recordset closed, so no
            ' half-filled row is left on the shared connection.
            If RsDataSet IsNot Nothing AndAlso RsDataSet.State = ADODB.ObjectStateEnum.adStateOpen Then
                If Inclusao_Pendente Then RsDataSet.CancelUpdate()
                RsDataSet.Close()
            End If
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        ' Valor_Campo stays "" when anything failed, so the success message appears only after a
        ' numeric code was read back.
        If IsNumeric(Valor_Campo) Then
            MsgBox("Anotação na Agenda de Compromissos Código " & Valor_Campo & ", Gerada com Sucesso!", vbInformation, My.Application.Info.Title)
        End If
    End Sub

    ''' <summary>
    ''' Asks X_Carteira_Autorizada_Material about each item of the current budget, using that item's
    ''' material and the wallet in txt_Carteira. Returns True when at least one material is not
    ''' authorized, so True means a problem. It also returns False when the budget code is not
    ''' numeric or when an error occurs.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Carteira() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function

            Dim Criar As Boolean = False
            Dim Carteira_Autorizada As Boolean
            Dim today As Date = Busca_DataHora_Servidor(1)
            Dim Lista_Materiais_Inseridas As String = "Forma de Pagamento não autorizada para materiais na lista." & vbNewLine
            Dim Recordset As ADODB.Recordset = New ADODB.Recordset
            Dim sql As String = ""

            'Forma de Pagamento não autorizada para materiais na lista
            Call Application.DoEvents()

            With Recordset
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' lbl_Cod.Text was checked as numeric above, so it can be concatenated straight
                ' into the WHERE clause.
                sql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL " &
                        " FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & lbl_Cod.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, MyClass.Name, 0, Recordset, sql)

                sql = "" 'esvazia o SQL
                If .RecordCount > 0 Then
                    Cursor.Current = Cursors.WaitCursor
                    While Not .EOF
                        Carteira_Autorizada = X_Carteira_Autorizada_Material(Me, .Fields("CD_MATERIAL").Value, txt_Carteira.Text)

                        If Not Carteira_Autorizada Then
                            Lista_Materiais_Inseridas += " Item: " & .Fields("CD_ITEM").Value & " Cód Material: " & .Fields("CD_MATERIAL").Value & " Material: " & .Fields("DS_MATERIAL").Value & vbNewLine
                            Criar = True
                        End If


                        .MoveNext()
                    End While
                End If
                .Close()
                Recordset = Nothing
            End With

            ' The message lists every rejected item. The error icon is set only here, and nothing
            ' in this method clears it when all items pass.
            If Criar Then
                MsgBox(Lista_Materiais_Inseridas, vbInformation, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Carteira não autorizada para materiais na lista.",
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            Verificar_Itens_Autorizados_Carteira = Criar

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        Exit Function

    End Function

    ''' <summary>
    ''' Same pattern as the wallet check, but each material is tested with
    ''' X_Forma_Pagamento_Autorizada_Material against txt_FrPagto. True again means at least one
    ''' item is not authorized.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Fr_Pgto() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function

            Dim Criar As Boolean = False
            Dim Carteira_Autorizada As Boolean
            Dim today As Date = Busca_DataHora_Servidor(1)
            Dim Lista_Materiais_Inseridas As String = "Forma de Pagamento não autorizada para materiais na lista." & vbNewLine
            Dim Recordset As ADODB.Recordset = New ADODB.Recordset
            Dim sql As String = ""

            'Forma de Pagamento não autorizada para materiais na lista
            Call Application.DoEvents()

            With Recordset
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL " &
                        " FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & lbl_Cod.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, MyClass.Name, 0, Recordset, sql)

                sql = "" 'esvazia o SQL
                If .RecordCount > 0 Then
                    Cursor.Current = Cursors.WaitCursor
                    While Not .EOF
                        Carteira_Autorizada = X_Forma_Pagamento_Autorizada_Material(Me, .Fields("CD_MATERIAL").Value, txt_FrPagto.Text)

                        If Not Carteira_Autorizada Then
                            Lista_Materiais_Inseridas += " Item: " & .Fields("CD_ITEM").Value & " Cód Material: " & .Fields("CD_MATERIAL").Value & " Material: " & .Fields("DS_MATERIAL").Value & vbNewLine
                            Criar = True
                        End If


                        .MoveNext()
                    End While
                End If
                .Close()
                Recordset = Nothing
            End With

            If Criar Then
                MsgBox(Lista_Materiais_Inseridas, vbInformation, My.Application.Info.Title)
                ' Only the payment-form field is flagged. The wallet field keeps whatever icon it
                ' had.
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Forma de Pagamento não autorizada para materiais na lista.",
                              System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            Verificar_Itens_Autorizados_Fr_Pgto = Criar

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        Exit Function

    End Function

    ''' <summary>
    ''' Disposes any live agenda form first, so the default form instance is rebuilt and opens
    ''' fresh.
    ''' </summary>
    Private Sub AbrirAgendaDeCompromissosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAgendaCompromisso.Click
        Variaveis.frm_Nome = Me.Name
        If frm_Agenda_Compromissos.IsDisposed = False Then frm_Agenda_Compromissos.Dispose()
        CentraMDIFilho(frm_Principal, frm_Agenda_Compromissos, 8)
    End Sub

    Private Sub btnGerarContrato_Click(sender As Object, e As EventArgs) Handles btnGerarContrato.Click
        GerarContrato()
    End Sub

    ''' <summary>
    ''' A user with change rights whose edit button is disabled is offered a save first. The
    ''' permission checks then run, and only if they all pass is the contract form opened.
    ''' </summary>
    Private Sub GerarContrato()
        If Not IsNumeric(lbl_Cod.Text) Then
            Exit Sub
        End If
        If TbPermissoes.Fields("X_ALTERAR").Value AndAlso
                    Not btn_Editar.Enabled Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
        End If

        If VerificarPermissaoGerarContrato() Then
            ' Removing before adding keeps exactly one subscription even after repeated clicks,
            ' since RemoveHandler on an absent handler does nothing.
            RemoveHandler frmOrcamentosGerarContratos.GerarContratoFinalizado, AddressOf AtualizarLancamento
            AddHandler frmOrcamentosGerarContratos.GerarContratoFinalizado, AddressOf AtualizarLancamento
            ' The budget code goes into the shared Variaveis.Codigo_Pesquisado before the contract
            ' form is shown.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Centra_Detalhamento_Sem_Maximizar(frmOrcamentosGerarContratos, 0)
        End If
    End Sub

    ''' <summary>
    ''' Runs when the contract form raises GerarContratoFinalizado. It reloads the current budget
    ''' through Localizar, using the same shared code variable.
    ''' </summary>
    Private Sub AtualizarLancamento()
        Variaveis.Codigo_Pesquisado = lbl_Cod.Text
        Call Localizar()
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows its own message. Status 2 is
    ''' refused as a finalized budget. Merged budgets, budgets without services and budgets whose
    ''' status forbids contracts are refused as well.
    ''' </summary>
    Private Function VerificarPermissaoGerarContrato() As Boolean
        If ed_Status.Text = 2 Then
            MsgBox("Orçamento Atual Encontra-se Finalizado! Impossível Gerar Contrato.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If

        If IsLancamentoMesclado() Then
            MsgBox("Orçamento Mesclado. Impossível Gerar Contrato.", MsgBoxStyle.Information, My.Application.Info.Title)
            Return False
        End If

        If Not VerificarExistemServicosOrcamento() Then
            MsgBox("Orçamento não Possui Serviços. Impossível Gerar Contrato.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If

        If Not VerificarSituacaoOrcamentoPermiteGerarContrato() Then
            MsgBox("Situação Atual do Orçamento não Permite Gerar Contrato.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The query yields one row holding 1 per service linked to the budget. retornarValorConsulta
    ''' turns that into the Boolean result.
    ''' </summary>
    Public Function VerificarExistemServicosOrcamento() As Boolean
        Dim Sql As New StringBuilder

        Sql.Append("SELECT 1 ")
        Sql.Append("  FROM dbo.TBL_ORCAMENTOS_SERVICOS ")
        Sql.Append(String.Format("WHERE CD_ORCAMENTO = {0}", lbl_Cod.Text))

        Return retornarValorConsulta(Of Boolean)(Sql.ToString, False, False)
    End Function

    ''' <summary>
    ''' Reads the X_PERMITIR_GERAR_CONTRATO flag of the status the budget currently has, found by
    ''' joining on CD_STATUS.
    ''' </summary>
    Public Function VerificarSituacaoOrcamentoPermiteGerarContrato() As Boolean
        Dim Sql As New StringBuilder

        Sql.Append("SELECT STATUS_ORDEM_SERVICO.X_PERMITIR_GERAR_CONTRATO ")
        Sql.Append("  FROM dbo.TBL_ORCAMENTOS ORCAMENTOS ")
        Sql.Append("  JOIN dbo.TBL_STATUS_ORDEM_SERVICO STATUS_ORDEM_SERVICO ")
        Sql.Append("    ON ORCAMENTOS.CD_STATUS = STATUS_ORDEM_SERVICO.CD_STATUS ")
        Sql.Append(String.Format("WHERE ORCAMENTOS.CD_ORCAMENTO = {0}", lbl_Cod.Text))

        Return retornarValorConsulta(Of Boolean)(Sql.ToString, False, False)
    End Function

    ''' <summary>
    ''' If a currency code is already numeric, only its validation is rerun. Otherwise the newest
    ''' quote of the currency set up for the company and branch fills the code, description and
    ''' rate.
    ''' </summary>
    Private Sub CarregarMoedaTalroLix()
        If IsNumeric(txt_Moeda.Text) Then
            txt_Moeda.Text = txt_Moeda.Text
            ' txt_Moeda_Validating is called directly with Nothing as its event args.
            txt_Moeda_Validating(txt_Moeda, Nothing)
            Exit Sub
        End If

        Dim ultimaMoeda As Object = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(RetornarSqlPesquisaCotacaoMoeda)
        If Not ultimaMoeda Is Nothing Then
            ' The result is an Object, so these members are read late-bound and must match the
            ' column names the query selects.
            txt_Moeda.Text = ultimaMoeda.CD_MOEDA
            lbl_Moeda.Text = ultimaMoeda.DS_MOEDA
            ' The "standard" format gives two decimals with group separators, for example 1234.5
            ' becomes "1,234.50" in a culture using "," for groups.
            txt_VlCotacao.Text = Format(ultimaMoeda.VL_COTACAO, "standard")
            txt_Moeda_Validating(txt_Moeda, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' TOP 1 with ORDER BY DT_CADASTRO DESC keeps only the most recent quote. The joins limit it to
    ''' the currency set in the billing configuration of Codigo_Empresa and Codigo_Filial.
    ''' </summary>
    Private Function RetornarSqlPesquisaCotacaoMoeda()
        Dim strSQL As New StringBuilder

        strSQL.AppendLine("SELECT TOP 1 ")
        strSQL.AppendLine("       VL_COTACAO,")
        strSQL.AppendLine("       TBL_FINANCEIRO_MOEDAS_COTACAO.CD_MOEDA ,")
        strSQL.AppendLine("	   TBL_FINANCEIRO_MOEDAS.DS_MOEDA")
        strSQL.AppendLine("FROM TBL_FINANCEIRO_MOEDAS_COTACAO ")
        strSQL.AppendLine(String.Format("INNER JOIN TBL_NOTAS_FATURAMENTO_CONFIGURACOES ON TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_EMPRESA = {0} AND", Codigo_Empresa))
        strSQL.AppendLine(String.Format("                                                  TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_FILIAL = {0}", Codigo_Filial))
        strSQL.AppendLine("INNER JOIN TBL_FINANCEIRO_MOEDAS ON TBL_FINANCEIRO_MOEDAS.CD_MOEDA = TBL_FINANCEIRO_MOEDAS_COTACAO.CD_MOEDA AND")
        strSQL.AppendLine("                                    TBL_FINANCEIRO_MOEDAS.CD_MOEDA = TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_MOEDA")
        strSQL.AppendLine("ORDER BY TBL_FINANCEIRO_MOEDAS_COTACAO.DT_CADASTRO DESC")
        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' Sums entries minus exits over the customer's advance records for the current company and
    ''' branch. The label is filled only when the total is positive. For example, entries 500 and
    ''' 200 with an exit of 150 give 550, shown as "Saldo de Adiantamento: R$ 550.00" with the
    ''' culture's separators.
    ''' </summary>
    Private Sub VerificaSaldoAdiantamento()
        Try
            If txt_Cliente.Text = "" Then Exit Sub

            ' The text is cleared first, so a zero or negative balance leaves the label empty.
            ' Visible is not set back to False here.
            lblSaldoAdiantamento.Text = ""
            Dim adiantamentoClientes = _financeiroRepositorio.ObterEntidadeAdiantamento(_entidadeRepositorio.ObterEntidade(txt_Cliente.Text),
                                                                                        Codigo_Empresa,
                                                                                        Codigo_Filial)
            Dim adiantamento = adiantamentoClientes.Sum(Function(x) x.ValorEntrada - x.ValorSaida)
            If adiantamento > 0 Then
                lblSaldoAdiantamento.Visible = True
                lblSaldoAdiantamento.Text = $"Saldo de Adiantamento: {adiantamento.ToString("R$ #,##0.00")}"
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
