' Records the money side of a returned purchase invoice and finds the supplier's ledger account
' for this entry form. Gera_Adiantamento_Devolucao checks its inputs and, for advances, resolves a
' history code and the supplier's advance current account. It then writes one row to the
' current-account transfer table through an ADODB recordset, may run the accounting stored
' procedure on that row, and for advances also inserts a matching entity-advance row.
' Busca_Conta_Contabil picks the ledger account either by the supplier's CNPJ/CPF or from an
' entity-account view, depending on company settings. Both use the shared CnBanco connection, show
' progress in frm_Principal's status bar and pass exceptions to Trata_Erros.
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports dalroLor.Funcoes

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    'Geração da Transferência de Devolução e/ou Adiantamento nas Contas Correntes
    Private Sub Gera_Adiantamento_Devolucao(ByVal Cod_Lancamento As String, ByVal Valor_Adiantamento As String, ByVal Cod_Historico As String, ByVal Cod_Conta_Corrente_Saida As String, ByVal Cod_Conta_Corrente_Entrada As String, ByVal X_Adiantamento As Boolean)
        Try
            ' A non-numeric amount or outgoing account ends the routine silently, before any
            ' message or database write.
            If Not IsNumeric(Valor_Adiantamento) Then
                Exit Sub
            End If

            If Not IsNumeric(Cod_Conta_Corrente_Saida) Then
                Exit Sub
            End If

            Dim Conta_Corrente_Adiantamento As String = ""
            Dim Cmd_Delete As String
            Dim Configuracoes As DataSet

            ' Only the advance path gets a history code from configuration and needs the
            ' supplier's advance account; otherwise the caller's Cod_Historico is used unchanged.
            If X_Adiantamento Then
                Configuracoes = New DataSet

                Configuracoes = Get_Configuracoes_Filial()

                'Histórico de Adiantamento Configurado
                If Configuracoes.Tables.Count > 0 AndAlso Configuracoes.Tables(0).Rows.Count > 0 Then
                    ' A numeric configured history overrides whatever Cod_Historico the caller
                    ' passed in.
                    If IsNumeric(Configuracoes.Tables(0).Rows(0)("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString()) Then
                        Cod_Historico = Configuracoes.Tables(0).Rows(0)("CD_HISTORICO_ADIANTAMENTO_CLIENTE").ToString()
                    End If
                End If

                ' When neither the caller nor the branch configuration gives a numeric history,
                ' the user is warned and a CD_HISTORICO greater than zero is looked up from
                ' TBL_CONTABIL_HISTORICO instead.
                If Not IsNumeric(Cod_Historico) Then
                    MsgBox("Histórico de Adiantamentos não Configurado!" & vbNewLine & "Verifique o Cadastro de Filiais." & vbNewLine & "[Menu / Gerenciador Empresa / Cadastro de Filiais].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Aguarde ... Buscando Código do Histórico."
                    Application.DoEvents()
                    'Busca Histórico Padrão
                    Cod_Historico = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_HISTORICO", "TBL_CONTABIL_HISTORICO", "CD_HISTORICO > 0", "", "")
                End If

                'Busca Conta Corrente de Adiantamento Vinculado Entidade
                frm_Principal.st_Status.Text = "Aguarde ... Buscando Conta Corrente Adiantamento Entidade."
                Application.DoEvents()
                ' Codigo_Numerico throws if the supplier box does not hold an integer, which the
                ' outer Catch reports through Trata_Erros.
                Conta_Corrente_Adiantamento = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_CONTA_CORRENTE", "TBL_FINANCEIRO_CONTA_CORRENTE", "(CD_ENTIDADE = " & Codigo_Numerico(txt_Fornecedor.Text) & ") AND (X_CONTA_ADIANTAMENTO_CLIENTE = 1)", "", "")

                ' Without an advance account flagged for this entity the routine stops here, so no
                ' transfer or advance row is written.
                If Not IsNumeric(Conta_Corrente_Adiantamento) Then
                    MsgBox("Conta Corrente de Adiantamento não Cadastrada para Entidade Atual!" & vbNewLine & "Lançamento de Adiantamento em Transferência entre Contas Correntes não pode ser Gerado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Outside the advance path Conta_Corrente_Adiantamento is still an empty string, so a
            ' blank incoming account stays blank.
            If Trim(Cod_Conta_Corrente_Entrada) = "" Then
                Cod_Conta_Corrente_Entrada = Conta_Corrente_Adiantamento
            End If

            frm_Principal.st_Status.Text = "Aguarde ... Gerando Transferência Devolução."
            Application.DoEvents()

            Dim Tabela As New ADODB.RecordsetClass

            Cmd_Delete = ""

            Try
            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()
                ' The filter CD_TRANSFERENCIA = 0 opens the transfer table with its columns so
                ' AddNew can fill a new row.
                Cmd_Delete = "SELECT *  FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE (CD_TRANSFERENCIA = 0)"
                .Open(Cmd_Delete, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Cmd_Delete = String.Empty

                frm_Principal.st_Status.Text = "Aguarde ... Gravando Transferência Devolução."
                Application.DoEvents()
                .AddNew()
                .Fields("CD_USUARIO").Value = Codigo_Usuario
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_ENTIDADE").Value = txt_Fornecedor.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text

                ' The parameters are written crosswise: the outgoing-account column receives
                ' Cod_Conta_Corrente_Entrada and the incoming-account column receives
                ' Cod_Conta_Corrente_Saida.
                .Fields("CD_CONTA_CORRENTE_SAIDA").Value = Cod_Conta_Corrente_Entrada
                .Fields("CD_CONTA_CORRENTE_ENTRADA").Value = Cod_Conta_Corrente_Saida
                .Fields("CD_HISTORICO").Value = Cod_Historico
                .Fields("CD_ENTRADA_COMPRA").Value = lbl_Cod.Text

                .Fields("CD_ORIGEM_DADOS").Value = 40
                ' CD_OPERACAO is 3 for an advance and 1 for a plain return, and the same flag
                ' chooses the reference text below.
                If X_Adiantamento = True Then
                    .Fields("CD_OPERACAO").Value = 3
                Else
                    .Fields("CD_OPERACAO").Value = 1
                End If
                ' The transfer is dated with the issue date, while the advance row inserted below
                ' uses the entry date.
                .Fields("DT_TRANSFERENCIA").Value = txt_DtEmissao.Text
                .Fields("NR_DOCUMENTO").Value = txt_Documento.Text

                If X_Adiantamento = True Then
                    .Fields("DS_REFERENTE").Value = "Adiantamento Referente NF Devolução Nr. " & txt_Documento.Text & " - Lancamento: " & lbl_Cod.Text
                    .Fields("DS_OBS").Value = "Adiantamento Referente NF Devolução Nr. " & txt_Documento.Text & " - Lancamento: " & lbl_Cod.Text
                Else
                    .Fields("DS_REFERENTE").Value = "Devolução de Caixa Lancamento: " & Cod_Lancamento
                    .Fields("DS_OBS").Value = "Devolução de Caixa Lancamento: " & Cod_Lancamento
                End If
                .Fields("VL_TRANSFERENCIA").Value = CDbl(Valor_Adiantamento)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' CD_TRANSFERENCIA is read from the recordset only after Update, for both the
                ' accounting call and the advance insert.
                .Update()

                If X_Contabilizar = True Then
                    frm_Principal.st_Status.Text = "Aguarde ... Gerando Contabilização Transferência Devolução."
                    Application.DoEvents()
                    ' The transfer code and the normalised branch code are concatenated into the
                    ' stored-procedure call together with fixed numeric arguments.
                    CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & .Fields("CD_TRANSFERENCIA").Value & ", 4, " & Codigo_Numerico(txt_Filial.Text) & ", 1, 1")
                End If

                If X_Adiantamento = True Then
                    frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente Informado."
                    Application.DoEvents()
                    ' The advance row mirrors the transfer: its incoming account is
                    ' Cod_Conta_Corrente_Saida and its outgoing account is the entity's advance
                    ' account. The branch comes from Codigo_Filial rather than the form's branch
                    ' box.
                    CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(" &
                                    "    CD_ENTIDADE, " &
                                    "    CD_CONTA_CORRENTE_ENTRADA,    " &
                                    "    CD_CONTA_CORRENTE_SAIDA, " &
                                    "    CD_EMPRESA, " &
                                    "    CD_FILIAL, " &
                                    "    VL_ENTRADA, " &
                                    "    DT_LANCAMENTO, " &
                                    "    CD_LCTO_TRANSFERENCIA, " &
                                    "    DS_REFERENTE, " &
                                    "    X_ADTO_CLIENTE)" &
                                    "VALUES " &
                                    "                                    (" & Codigo_Numerico(txt_Fornecedor.Text) & ", " &
                                    Cod_Conta_Corrente_Saida & ", " &
                                    Conta_Corrente_Adiantamento & ", " &
                                    Codigo_Empresa & ", " &
                                    Codigo_Filial & ", " &
                                    Replace(CDbl(Valor_Adiantamento), ",", ".") & ", " &
                                    "CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrada.Text), "yyyy/MM/dd") & "',102), " &
                                    .Fields("CD_TRANSFERENCIA").Value & ", '" &
                                    "Adiantamento Referente NF Devolução Nr. " & Replace(txt_Documento.Text, "'", "''") & " - Lancamento: " & Replace(lbl_Cod.Text, "'", "''") & "', " &
                                    "1)")
                    ' The message shows the new transfer code so the user can find the generated
                    ' transfer.
                    MsgBox("Foi Gerando um Lançamento de Adiantamento em Transferência entre Contas Correntes," & vbNewLine & "referente a Nota Fiscal de Devolução Atual.!" & vbNewLine & "Código Transferência: " & .Fields("CD_TRANSFERENCIA").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            End With
            Finally
                ' The recordset is closed whether the writes succeed or throw; the exception
                ' itself still reaches the outer Catch.
                If Tabela.State = 1 Then Tabela.Close()
            End Try

        Catch ex As Exception
            'Erro
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    'Busca Conta Contabil
    Private Function Busca_Conta_Contabil() As String
        ' Returns the account code, or an empty string when nothing is found or an error occurs.
        Dim Codigo_Conta_Contabil, X_CNPJ As String

        Codigo_Conta_Contabil = ""
        X_CNPJ = ""

        Try
            'Busca CNPJ/CPF do Fornecedor
            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ/CPF do Fornecedor."
            Application.DoEvents()

            X_CNPJ = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & Codigo_Numerico(txt_Fornecedor.Text), "", "")

            Dim Tabela As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Cmd_Delete As String = ""

            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then
                    'Pesquisa se Empresa utiliza um mesmo CNPJ, para Matriz e suas Filiais
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Empresa."
                    Application.DoEvents()

                    ' The setting is read as text and converted implicitly to Boolean, so a value
                    ' that cannot convert throws and the Catch returns an empty string.
                    Dim Empresa_Utiliza_Conta_Ctb_Matriz_Filial As Boolean = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_USA_CONTA_CTB_MATRIZ_FILIAL", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil do Fornecedor."
                    Application.DoEvents()

                    If .State = 1 Then .Close()
                    If Empresa_Utiliza_Conta_Ctb_Matriz_Filial Then
                        ' Shared-account mode matches any plan account whose NR_CPFCNPJ contains
                        ' the first ten characters of the supplier's document. For example,
                        ' "12345678000199" gives the pattern '%1234567800%'.
                        Cmd_Delete = "SELECT CD_CONTA, " &
                                     "       DS_CONTA " &
                                     "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " &
                                     "WHERE (NR_CPFCNPJ Like '%" & Replace(Mid(X_CNPJ, 1, 10), "'", "''") & "%') AND " &
                                     "      (X_ATRIBUTO = 2) AND " &
                                     "      (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Else
                        Cmd_Delete = "SELECT CD_CONTA, " &
                                     "       DS_CONTA " &
                                     "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " &
                                     "WHERE (NR_CPFCNPJ = '" & Replace(X_CNPJ, "'", "''") & "') AND " &
                                     "      (X_ATRIBUTO = 2) AND " &
                                     "      (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Cmd_Delete)
                    Cmd_Delete = String.Empty

                    ' A blank CNPJ/CPF would make the pattern '%%' and match every account, so it
                    ' is rejected even when rows come back. Otherwise the first returned row is
                    ' used.
                    If .RecordCount > 0 AndAlso Trim(X_CNPJ) <> "" Then
                        Codigo_Conta_Contabil = .Fields("CD_CONTA").Value
                    End If

                    .Close()
                Else
                    'Se a Base Utliza Contas Contábeis Vinculada diretamente ao Fornecedor[Cadastro de Fornecedores]
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil Vinculado do Fornecedor."
                    Application.DoEvents()

                    If .State = 1 Then .Close()
                    ' Without automatic account generation, the account linked to the entity for
                    ' this company is read from SEL_ENTIDADES_CONTA_CONTABEIS.
                    Cmd_Delete = "SELECT CD_CONTA_CTB_FOR " &
                                 "FROM DBO.SEL_ENTIDADES_CONTA_CONTABEIS " &
                                 "WHERE (CD_ENTIDADE = " & Codigo_Numerico(txt_Fornecedor.Text) & ") AND " &
                                 "      (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Cmd_Delete)
                    Cmd_Delete = String.Empty

                    If .RecordCount > 0 Then
                        ' A non-numeric linked account leaves the result empty.
                        If IsNumeric(.Fields("CD_CONTA_CTB_FOR").Value) Then
                            Codigo_Conta_Contabil = .Fields("CD_CONTA_CTB_FOR").Value
                        End If
                    End If

                    .Close()
                End If

                Busca_Conta_Contabil = Codigo_Conta_Contabil

                'Finaliza Variaveis
                Tabela = Nothing
            End With

        Catch ex As Exception
            'Erro
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            ' After an error the method returns whatever code had been found before the failure,
            ' usually the empty string.
            Busca_Conta_Contabil = Codigo_Conta_Contabil
        End Try
    End Function

    'Código Numérico para Composição de Comandos SQL
    Private Function Codigo_Numerico(ByVal Valor As String) As String
        ' Parses with invariant culture and integer style, which allows surrounding spaces and a
        ' leading sign, and returns the plain digits. For example, " 0042 " becomes "42". Text
        ' that is not an integer throws FormatException, and a value beyond the Long range throws
        ' OverflowException. Because of this, only a number is concatenated into SQL.
        Return Long.Parse(Valor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
