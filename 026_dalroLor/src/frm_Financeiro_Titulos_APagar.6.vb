' Supports the accounts-payable title form with helpers that copy the loaded title, normalise its
' money fields, look for duplicates, check for payments, fill supplier defaults and fetch a
' currency quote. Every database step goes through the shared ADODB connection ConexaoBd.CnBanco,
' with SQL text built from the form's controls. Each step also updates the status bar on
' frm_Principal and calls Application.DoEvents so the message repaints before the query blocks. A
' helper that finds or creates a title puts its key in Codigo_Pesquisado and then calls Localizar.
' Exceptions are passed to Trata_Erros with the method name, so none of these helpers throws to
' its caller.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.BD.Conexao
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Generico
Imports Mivorio.Empresarial.Entities.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Utilitarios
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Negocios.GeradorCodigoBarrasHelper
Imports Mivorio.Facilitador.DominioFinanceiro
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Financeiro_Titulos_APagar
    Inherits System.Windows.Forms.Form

#Region "Variáveis"

#End Region

#Region "Controles"

#End Region


#Region "Métodos Auxiliares"

    ''' <summary>
    ''' Copies the loaded title into a new one. After the access and confirmation checks, it inserts
    ''' the header, reads the new key and, if the flag is set, copies the header cost splits. It
    ''' then copies each installment row by row and, under the same flag, the installment splits.
    ''' The copy gets the current user in both user columns, CD_ORIGEM_DADOS 1 and the computed date
    ''' as issue and launch date. Every other header column is carried over unchanged.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            'VERIFICA SE USUÁRIO TEM ACESSO PARA ESTA OPÇÃO...
            If Not Verificar_Alterar(lbl_DtCadastro.Text) Then
                Exit Sub
            End If

            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then            'TRATAMENTO PARA USUÁRIOS OPERACIONAIS...
                Exit Sub
            End If

            ' lbl_Cod holds the key of the loaded title and is pasted straight into the later SQL,
            ' so a blank or non-numeric value must stop the copy here.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The date is worked out from the source entry. It becomes both DT_EMISSAO and
            ' DT_LANCAMENTO of the copy. The literal is built as yyyyMMdd, which the CAST reads
            ' the same whatever date format the server session uses.
            Dim Dt_Lancamento = New LancamentoServico(Of Mivorio.Empresarial.BD.Tabelas.Finaceiro.TituloPagar)(RepositorioBaseEmpresarial.ObterInstancia, lbl_Cod.Text).RetornarDataEmissaoConformePeriodoContabil()

            ' Dt_Lancamento is computed before the status message appears, so a failure in that
            ' lookup goes to Trata_Erros before anything is written.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()

            'RECUPERO O CODIGO NOVO...
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR " &
                                      "(CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_PORTADOR, CD_CONTA_CREDITO, CD_CONTA_DEBITO,     CD_USUARIO,             CD_USUARIOAT,        " &
                                      "DT_EMISSAO,                                           DT_LANCAMENTO,                                        DS_OBS, DS_REFERENTE, DS_ESPECIE, NR_DOCUMENTO, VL_TITULO, CD_HISTORICO, CD_MOEDA, VL_COTACAO, VL_TITULO_MOEDA, CD_ORIGEM_DADOS, CD_TABELA_CONTABIL)" &
                                      "SELECT                                         CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_PORTADOR, CD_CONTA_CREDITO, CD_CONTA_DEBITO, " & Codigo_Usuario & ", " & Codigo_Usuario &
                                      ", CAST('" & Dt_Lancamento.ToString("yyyyMMdd") & "' AS DATE), CAST('" & Dt_Lancamento.ToString("yyyyMMdd") & "' AS DATE), DS_OBS, DS_REFERENTE, DS_ESPECIE, NR_DOCUMENTO, VL_TITULO, CD_HISTORICO, CD_MOEDA, VL_COTACAO, VL_TITULO_MOEDA, 1              , CD_TABELA_CONTABIL" &
                                      " FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
            ' This key is used as CD_LANCAMENTO for every split and installment copied below and
            ' is the title Localizar opens at the end. It must be read right after the header
            ' INSERT, before any other insert runs.
            Codigo_Pesquisado = Busca_Identity("TBL_FINANCEIRO_TITULOS_APAGAR")

            'PERGUNTA SE COPIA DESDOBRO DE CUSTOS...
            If X_Copiar_Desdobro_Copiar_Registro Then
                frm_Principal.st_Status.Text = "Aguarde... Copiando Desdobramento de Custos do Cabeçalho."
                Application.DoEvents()


                Dim X_Where = "CD_ENTRADA_COMPRA"
                ' Reads the purchase entry (CD_ENTRADA_COMPRA) that the source title was generated
                ' from. If the title has none, the value is not numeric and the next block is
                ' skipped.
                Dim X_Entrada = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, X_Where, "TBL_FINANCEIRO_TITULOS_APAGAR", "CD_LANCAMENTO = " & lbl_Cod.Text, "",
                                                                    "")


                ' Splits stored under origin 1 for the purchase entry are re-stored under origin 3
                ' for the new title. For example, source title 500 with entry 120 copies the
                ' origin-1 rows of entry 120 to CD_LANCAMENTO = new key, CD_ORIGEM = 3. Both audit
                ' dates are set to GETDATE().
                If IsNumeric(X_Entrada) Then
                    ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_CUSTOS_DESDOBRADOS ( CD_LANCAMENTO, CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO, CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA) " &
                                 String.Format("Select								 {0}, 3, CD_ITEM, DS_NOME_FORMULARIO, {1}, {2}, CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, GETDATE(), GETDATE(), DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA " &
                                 "FROM SEL_CUSTOS_DESDOBRADOS WHERE CD_ORIGEM = 1 And CD_LANCAMENTO = {3}", Codigo_Pesquisado, Codigo_Usuario, Codigo_Usuario, X_Entrada))
                End If

                ' X_Entrada now holds the source title's own key, so splits already stored under
                ' origin 3 for the source are copied too. When both sets exist, the new title
                ' receives both.
                X_Entrada = lbl_Cod.Text
                ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_CUSTOS_DESDOBRADOS ( CD_LANCAMENTO, CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO, CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA) " &
                                  String.Format("Select								 {0}, 3, CD_ITEM, DS_NOME_FORMULARIO, {1}, {2}, CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, GETDATE(), GETDATE(), DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA " &
                                  "FROM SEL_CUSTOS_DESDOBRADOS WHERE CD_ORIGEM = 3 And CD_LANCAMENTO = {3}", Codigo_Pesquisado, Codigo_Usuario, Codigo_Usuario, X_Entrada))


            End If


            Dim X_Rst As Recordset
            Dim X_Sql As String

            X_Rst = New Recordset
            X_Rst.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor makes RecordCount return the real row count, which the
            ' installment check below relies on.
            X_Rst.CursorLocation = CursorLocationEnum.adUseClient

            'VERIFICANDO PARCELAS...
            frm_Principal.st_Status.Text = "Aguarde... Vericando Parcelas."
            Application.DoEvents()

            With X_Rst
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                ' Only CD_ID is read. Each installment is then copied on the server by an
                ' INSERT…SELECT filtered on that CD_ID.
                X_Sql = "Select CD_ID FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Rst, X_Sql)
                X_Sql = String.Empty
                If .RecordCount > 0 Then
                    While Not .EOF
                        frm_Principal.st_Status.Text = "Aguarde... Copiando Parcelas."
                        Application.DoEvents()

                        ' Each installment keeps its number, due and extension dates, value,
                        ' balance (VL_SALDO), delay count and PIX key as they are in the source.
                        ' Only the parent key and user columns change. A title with 3 installments
                        ' runs 3 inserts.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (CD_LANCAMENTO, " &
                                        "        NR_PARCELA,     CD_USUARIO,             CD_USUARIOAT,       DT_VENCIMENTO, DT_PROROGACAO, VL_PARCELA, VL_SALDO, NR_ATRASO, VL_PARCELA_MOEDA, DS_PARCELA_EXTENSO, DS_INTERVALOS_VENCIMENTOS, DS_CHAVE_PIX)" &
                                        "Select                                              " & Codigo_Pesquisado & ", NR_PARCELA, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DT_VENCIMENTO, DT_PROROGACAO, VL_PARCELA, VL_SALDO, NR_ATRASO, VL_PARCELA_MOEDA, DS_PARCELA_EXTENSO, DS_INTERVALOS_VENCIMENTOS, DS_CHAVE_PIX FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " &
                                        "WHERE (CD_ID = " & .Fields("CD_ID").Value & ")")
                        .MoveNext()
                    End While
                    'PERGUNTA SE COPIA DESDOBRO DE CUSTOS das parcelas...
                    If X_Copiar_Desdobro_Copiar_Registro Then
                        frm_Principal.st_Status.Text = "Aguarde... Copiando Desdobramento de Custos das Parcelas."
                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_CUSTOS_DESDOBRADOS ( CD_LANCAMENTO, " &
                                                  "           CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO,     CD_USUARIO,           CD_USUARIOAT,        CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA) " &
                                                  "Select								 " & Codigo_Pesquisado & ", CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO, " & Codigo_Usuario & "," & Codigo_Usuario & ", CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, GETDATE(),      GETDATE(),   DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA " &
                                                  "FROM SEL_CUSTOS_DESDOBRADOS WHERE CD_ORIGEM = 14 And CD_LANCAMENTO = " & lbl_Cod.Text)
                    End If

                End If
            End With

            Fechar_Recordset(X_Rst)
            X_Rst = Nothing

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Localizar runs after Codigo_Pesquisado was set to the new key. Verif_Duplicidade
            ' uses the same pairing to show a found title.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza Do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Non-numeric amounts become 0. The two title amounts then get the "Standard" format:
    ''' thousands separators, two decimals, following the current culture. The quote gets four
    ''' decimals, so 12345.6 shows as "12,345.6000" under an en-US culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            'VALOR...
            If Not IsNumeric(txt_VlTitulo.Text) Then txt_VlTitulo.Text = 0
            If Not IsNumeric(txt_VlTitulo_Moeda.Text) Then txt_VlTitulo_Moeda.Text = 0
            If Not IsNumeric(txt_VlCotacao.Text) Then txt_VlCotacao.Text = 0
            txt_VlTitulo.Text = Format(txt_VlTitulo.Text, "Standard")
            txt_VlTitulo_Moeda.Text = Format(txt_VlTitulo_Moeda.Text, "Standard")
            ' CDbl is needed because a custom numeric pattern is not applied to a string. It is
            ' reached only after the quote was forced numeric above.
            txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "#,####0.0000")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the user whether to open an existing title with the same supplier, document number and
    ''' species. Both supplier and document must be numeric for the check to run. The species is
    ''' matched exactly, blank included. Single quotes are doubled so the typed text stays inside
    ''' the SQL literals.
    ''' </summary>
    Private Sub Verif_Duplicidade()
        Try
            If Not IsNumeric(txt_Fornecedor.Text) Or Not IsNumeric(txt_Documento.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Duplicidade."
            Application.DoEvents()

            Dim X_Rst As New Recordset
            Dim X_Sql As String

            With X_Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                'FORNECEDOR....
                X_Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_FORNECEDOR = " & txt_Fornecedor.Text & ") AND (NR_DOCUMENTO = '" & Replace(txt_Documento.Text, "'", "''") & "') AND (DS_ESPECIE = '" & Replace(txt_Especie.Text, "'", "''") & "')"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Rst, X_Sql)
                X_Sql = String.Empty

                If .RecordCount > 0 Then
                    ' DefaultButton2 makes No the default, so pressing Enter keeps the user on the
                    ' entry being typed.
                    If MsgBox("REGISTRO DUPLICADO!" & vbCr & "Deseja Visualizar o Lançamento?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                        .Close()
                        Exit Sub
                    Else
                        If txt_Codigo.Enabled Then txt_Codigo.Focus()
                        ' When several titles match, the first row returned is the one opened.
                        Codigo_Pesquisado = .Fields("CD_LANCAMENTO").Value
                        Localizar()
                    End If
                Else
                    'NÃO EXISTE REGISTRO...
                    .Close()
                    X_Rst = Nothing
                    Exit Sub
                End If

                .Close()
                X_Rst = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when at least one payment (baixa) row exists for the loaded title. When lbl_Cod
    ''' is not numeric, the function exits with its default False. After a handled error it also
    ''' returns False.
    ''' </summary>
    Private Function Get_Baixa() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function

            Dim X_Rst As New Recordset
            Dim X_Sql As String


            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Existe Baixa do Lançamento."
            Application.DoEvents()

            With X_Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' COUNT(*) always yields exactly one row, so TOTAL can be read without checking
                ' RecordCount or EOF.
                X_Sql = "SELECT COUNT(*) AS TOTAL FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Rst, X_Sql)
                X_Sql = String.Empty

                If .Fields("TOTAL").Value > 0 Then
                    .Close()
                    Return True
                Else
                    .Close()
                    Return False
                End If

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Fills wallet and payment method from the supplier's registered defaults and shows the
    ''' supplier's note, if any. Each code is used only when it is numeric and its validator returns
    ''' more than zero. Otherwise both the code box and its label are cleared. If the supplier is
    ''' not found, the fields are left as they were.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Fornecedor()
        Try
            If Not IsNumeric(txt_Fornecedor.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            Application.DoEvents()

            Dim X_Rst As New Recordset
            Dim X_Sql As String = ""

            With X_Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                X_Sql = "SELECT CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_OBS FROM DBO.SEL_FORNECEDORES WHERE CD_ENTIDADE  = " & txt_Fornecedor.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Rst, X_Sql)
                X_Sql = String.Empty

                If .RecordCount > 0 Then
                    'CARTEIRA...
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                        If ValidarCarteira(.Fields("CD_CARTEIRA").Value) > 0 Then
                            txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                            lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                            ' Passing an empty message clears any error icon left on the wallet
                            ' box by earlier validation.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_Carteira.Text = ""
                            lbl_Carteira.Text = ""
                        End If
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                    End If

                    'FORMA DE PAGAMENTO...
                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                        If ValidarFormaDePagamento(.Fields("CD_FORMA_PAGAMENTO").Value) > 0 Then
                            txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                            lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                            ' Same as for the wallet: an empty message removes the error icon from
                            ' the payment-method box.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Else
                            txt_FrPagto.Text = ""
                            lbl_FrPagto.Text = ""
                        End If
                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If

                    'OBS...
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        MsgBox(.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                    End If

                End If
                .Close()
                X_Rst = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the foreign-currency amount only when a numeric currency code is set. It then fills
    ''' txt_VlCotacao from the currency's quote table, or 1 when none exists. The issue date must be
    ''' a valid date, or the lookup is skipped and the amount field stays enabled.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()
        Try
            ' Disabling comes before the early exits, so clearing the currency always locks the
            ' currency amount. Re-enabling happens only after both guards pass.
            If Not IsNumeric(txt_Moeda.Text) Then
                txt_VlTitulo_Moeda.Enabled = False
                lab_VlTitulo_Moeda.Enabled = False
            End If

            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub
            If Not IsDate(txt_DtEmissao.Text) Then Exit Sub

            txt_VlTitulo_Moeda.Enabled = True
            lab_VlTitulo_Moeda.Enabled = True

            'RECALCULA O VALOR DO TÍTULO EM MOEDA...
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            Application.DoEvents()

            ' The issue date only gates the lookup. The quote used is the latest non-zero one by
            ' DT_COTACAO, whatever the issue date. A currency with no positive quote gets 1.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & "  ") > 0 Then 'TEM COTAÇÃO...
                'FAZ A BUSCA DA COTAÇÃO DA MOEDA MAIS PRÓXIMA...
                txt_VlCotacao.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text, "TOP 1 VL_COTACAO",
                                                        " ORDER BY DT_COTACAO DESC ")
            Else
                txt_VlCotacao.Text = 1
            End If

            'RECALCULA O VALOR DO TÍTULO EM MOEDA...
            Call Formata_Campos()


            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
