' Handles cumulative tax retention on the service invoice whose code is in lbl_Cod, bulk pre-sale
' status updates and the lookup of the client's ledger account. CalcularImpostosCumulativos runs
' the retention step, which reloads the form through Localizar, and then writes a tax observation
' only when retentions are positive. Busca_Conta_Contabil picks one of two lookups depending on
' whether the company generates ledger accounts automatically. Exceptions are not rethrown: they
' are passed to Procedures.Trata_Erros, so callers continue normally.
Imports ADODB
Imports Mivorio.Empresarial.Negocios.DadosFiscais
Imports Mivorio.Empresarial.Negocios.Cadastros

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    Private Sub CalcularImpostosCumulativos()

        Dim _Status As String = "Aguarde... Gerando informações de impostos retidos."
        Call Funcoes.Atualizar_Menu_Status(_Status)

        ' Retention and the Localizar reload that follows it both happen before ed_VlRetencoes is
        ' tested below.
        Call ReterImpostosCumulativosSobreServicos()

        ' The text is converted implicitly to a number. Zero or a negative value generates no
        ' observation.
        If ed_VlRetencoes.Text > 0 Then
            ' A setting of 1 produces one observation for the whole note total and also receives
            ' the current txt_OBS text. Any other value produces one observation per item.
            If Variaveis.Nr_Metodo_Gerar_Observacao_Imposto_Servico = 1 Then
                Funcoes.GerarObservacaoImpostosCumulativosTotalNota(X_Serie_NFSE, X_Serie_NFS, lbl_Cod.Text, txt_OBS.Text)
            Else
                Funcoes.GerarObservacaoImpostosCumulativosItemAItem(X_Serie_NFSE, X_Serie_NFS, lbl_Cod.Text)
            End If
        End If

    End Sub
    Private Sub ReterImpostosCumulativosSobreServicos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores dos Impostos Retidos."
            Application.DoEvents()

            Dim retencaoImpostosServico As New Mivorio.Empresarial.Negocios.Contabilidade.RetencaoImpostosAcumulativosServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Empresa)

            ' Executar método de validação de retenção de impostos cumulativos apenas quando a regra ativada 
            Dim regraPisCofinsCsllCumulativa = _faturamentoRepositorio.BuscarImposto(Variaveis.Codigo_Empresa).RegraPisCofinsCsllCumulativa

            ' When the company's cumulative PIS/COFINS/CSLL rule is off, nothing is retained, but
            ' the invoice is still reloaded below.
            If regraPisCofinsCsllCumulativa Then

                retencaoImpostosServico.ReterImpostosCumulativosSobreServicos(lbl_Cod.Text)

            End If

            ' The shared search code is set to this invoice just before Localizar is called.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' codigos is a semicolon-separated list of pre-sale codes. For example, "12;abc;15" updates
    ''' pre-sales 12 and 15 to the given status and skips "abc". Each update is a separate
    ''' statement, so an error stops the loop and leaves the earlier codes already updated.
    ''' </summary>
    Private Sub Atualizar_Status_Pre_Venda(ByVal codigos As String, ByVal status As Integer)
        Try

            ' Null or blank input returns before the status bar is changed.
            If IsDBNull(codigos) Then Return
            If Trim(codigos) = "" Then Return

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Pré-Venda."
            Application.DoEvents()

            Dim _Codigos As String()
            _Codigos = Split(codigos, ";")

            For i As Long = 0 To _Codigos.Length - 1

                If IsNumeric(_Codigos(i)) Then

                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_PRE_VENDA SET CD_STATUS = " & status & " WHERE CD_PRE_VENDA = " & _Codigos(i))

                End If

            Next

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the client's ledger account code, or an empty string when no account is found or an
    ''' error occurs.
    ''' </summary>
    Private Function Busca_Conta_Contabil() As String

        Dim _Retorno As String = "" : Dim _CPF_CNPJ As String = ""

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ/CPF do Cliente."
            Application.DoEvents()

            ' Text that is not a plain integer throws here. The catch below then returns the
            ' still-empty result.
            Dim _CodigoCliente As Long = Long.Parse(Trim(txt_Cliente.Text), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture)

            _CPF_CNPJ = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & _CodigoCliente.ToString(Globalization.CultureInfo.InvariantCulture), "", "")

            Dim RsDados As New ADODB.Recordset
            Dim _SQL As String = ""

            With RsDados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            ' With automatic accounts, the chart of accounts is matched by the client's CPF/CNPJ.
            ' Otherwise, the account linked to the entity is read from a view.
            If Funcoes.Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Empresa."
                Application.DoEvents()

                Dim _ConfigEmpresa As Boolean = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_USA_CONTA_CTB_MATRIZ_FILIAL", "TBL_EMPRESAS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
                ' With the matrix/branch flag set, a blank document would give the pattern '%%'
                ' and match every account, so the method returns empty instead.
                If _ConfigEmpresa AndAlso Trim(_CPF_CNPJ) = "" Then Return _Retorno

                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil do Cliente."
                Application.DoEvents()

                With RsDados
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    If _ConfigEmpresa Then
                        ' Only the first 10 characters are matched, anywhere in NR_CPFCNPJ. For
                        ' example, "12345678000199" gives the pattern '%1234567800%'.
                        _SQL = "SELECT CD_CONTA, DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE (NR_CPFCNPJ Like '%" & Replace(Mid(_CPF_CNPJ, 1, 10), "'", "''") & "%') AND (X_ATRIBUTO = 1) AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    Else
                        _SQL = "SELECT CD_CONTA, DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE (NR_CPFCNPJ = '" & Replace(_CPF_CNPJ, "'", "''") & "') AND (X_ATRIBUTO = 1) AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
                    End If

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsDados, _SQL)

                    _SQL = String.Empty
                    ' Only the first returned row is used when several accounts match.
                    If .RecordCount > 0 Then _Retorno = .Fields("CD_CONTA").Value

                    .Close()
                    RsDados = Nothing

                End With

            Else

                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil Vinculado do Cliente."
                Application.DoEvents()

                With RsDados
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                    _SQL = "SELECT * FROM DBO.SEL_ENTIDADES_CONTA_CONTABEIS WHERE (CD_ENTIDADE = " & _CodigoCliente.ToString(Globalization.CultureInfo.InvariantCulture) & ")"

                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsDados, _SQL)

                    _SQL = String.Empty

                    If .RecordCount > 0 Then
                        ' A linked account that is not numeric, including a null one, is ignored,
                        ' and the result stays empty.
                        If IsNumeric(.Fields("CD_CONTA_CTB_CLI").Value) Then _Retorno = .Fields("CD_CONTA_CTB_CLI").Value
                    End If

                    .Close()
                    RsDados = Nothing

                End With

            End If

            Return _Retorno

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return _Retorno
        End Try

    End Function

End Class
