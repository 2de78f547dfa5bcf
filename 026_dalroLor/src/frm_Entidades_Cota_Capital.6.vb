' Creates or updates the accounts-payable title for a capital-quota entry, splits its value into
' monthly installments and optionally posts accounting entries. Gera_Contas_APagar writes the
' header through ConexaoBd.CnBanco, reads back its CD_LANCAMENTO by CD_ID_COTA_CAPITAL, and passes
' that code first to the payable installment generator and then to GerarContabilizacao. The
' payable and receivable installment generators use the same rounding and cent-distribution rule
' and report success through the two form-level flags. Two lookup helpers find the title linked to
' a quota and check whether it already has settlements. Errors are sent to Trata_Erros instead of
' being raised to the caller.
Imports ADODB
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.BD
Imports jalneMex
Partial Public Class frm_Entidades_Cota_Capital
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each flag is set to False when its generator starts and to True only after every installment
    ''' row has been inserted, so it reflects the most recent run only.
    ''' </summary>
    Private Parcelas_APagar_Geradas As Boolean
    Private Parcelas_AReceber_Geradas As Boolean

    ''' <summary>
    ''' Saves the payable header from the form fields, then finds its CD_LANCAMENTO and uses it to
    ''' generate installments and accounting. A non-numeric lbl_ID means a new record. Otherwise the
    ''' title identified by Codigo_Lancamento_CP is edited.
    ''' </summary>
    Private Function Gera_Contas_APagar() As Boolean
        Try
            st_Status.Text = "Aguarde... Buscando Títulos."
            Application.DoEvents()

            Dim cd_lancamento As Long = 0

            'Procedimento Rotina de Validação de Data e Hora Servidor
            Call Funcoes.Busca_DataHora_Servidor(1)
            Dim Sql As String = String.Empty
            Dim Rst_Return As New ADODB.Recordset
            With Rst_Return
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' For a new record, the CD_LANCAMENTO = 0 query opens the table with its columns
                ' so that AddNew can append a row. For an existing record, the title is opened by
                ' Codigo_Lancamento_CP and the current row is overwritten in place.
                If Not IsNumeric(lbl_ID.Text) Then
                    If .State = 1 Then .Close()
                    Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_LANCAMENTO = 0)"
                    'Abertura da tabela
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                Else
                    Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_LANCAMENTO = " & Codigo_Lancamento_CP & ")"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If
                ' CD_USUARIO and CD_ORIGEM_DADOS are written only on insert, so an edit keeps the
                ' creating user, while CD_USUARIOAT always receives the current user.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FORNECEDOR").Value = Cod_Entidade
                .Fields("CD_FILIAL").Value = Codigo_Filial
                ' CD_ID_Cota is stored both as the document number and in CD_ID_COTA_CAPITAL. The
                ' second field is the key used below to read back the generated code.
                .Fields("NR_DOCUMENTO").Value = CD_ID_Cota
                .Fields("DS_ESPECIE").Value = "1" 'Indica Cota Capital
                .Fields("DT_LANCAMENTO").Value = txt_DataOperacao.Text
                .Fields("DT_EMISSAO").Value = Funcoes.Busca_DataHora_Servidor(1)
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("DS_REFERENTE").Value = "Cota Capital - Integralização"
                ' The title value is unit value times quantity, for example 10,50 × 4 = 42,00. The
                ' installment generators recompute the same product from the text boxes instead of
                ' reading this field.
                .Fields("VL_TITULO").Value = CDbl(txt_Valor_Cota.Text) * CDbl(txt_Quantidade_Cota.Text)
                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                .Fields("CD_ID_COTA_CAPITAL").Value = CD_ID_Cota

                ' A blank accounting table is saved as NULL rather than as empty text.
                If Not String.IsNullOrWhiteSpace(txtTabelaContabil.Text) Then
                    .Fields("CD_TABELA_CONTABIL").Value = txtTabelaContabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                End If

                'Atualizar Informações na Tabela
                .Update()
                .Close()

            End With

            'Criando o Relacionamento do Cabeçalho com os Itens
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Gerado pelo Cabeçalho."
            Application.DoEvents()

            Dim Rst_Lancamento As New ADODB.Recordset

            With Rst_Lancamento
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' After Update, the header is looked up again by CD_ID_COTA_CAPITAL to get the
                ' CD_LANCAMENTO assigned in the database. If no row matches, 0 is passed on to the
                ' installment and accounting steps.
                Sql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_ID_COTA_CAPITAL  = " & CD_ID_Cota
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Lancamento, Sql)
                Sql = String.Empty

                If .RecordCount = 0 Then
                    cd_lancamento = 0
                Else
                    cd_lancamento = .Fields("CD_LANCAMENTO").Value
                End If
                .Close()
            End With
            Rst_Lancamento = Nothing
            'Geração das Parcelas do Contas Pagar
            Call Documento_Gera_Parcelas_APagar(cd_lancamento, qtdParcelasForma)

            ' Accounting runs after installment generation and does not check
            ' Parcelas_APagar_Geradas, so it also runs when the generator exited early or failed.
            Call GerarContabilizacao(cd_lancamento, Contabilizacao.OrigemContabilizacao.ContasPagar)

            ' The success message appears only when the generator completed its loop. Early exits
            ' show their own message or none at all.
            If Parcelas_APagar_Geradas Then MsgBox("Parcelas Geradas com Sucesso.", MsgBoxStyle.OkOnly, My.Application.Info.Title)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Does nothing unless X_Contabilizar is True. Otherwise it builds a Contabilizacao for the
    ''' given origin and launch code on the shared connection and processes it at once.
    ''' </summary>
    Private Sub GerarContabilizacao(ByVal CodigoLancamento As Integer, ByVal Origem As Contabilizacao.OrigemContabilizacao)
        If X_Contabilizar = True Then
            frm_Principal.st_Status.Text = "Gerando Lançamentos Contabeis."
            Application.DoEvents()
            Dim Contabil As New Contabilizacao.Contabilizacao(ConexaoBd.CnBanco, Origem, CodigoLancamento, False, Codigo_Usuario)
            Contabil.ProcessarLancamento()
        End If
    End Sub

    ''' <summary>
    ''' Splits unit value × quantity into Nr_Parcelas receivable installments due 30, 60, 90… days
    ''' after the server date, and inserts one row per installment. The installment amounts always
    ''' add up to the exact total. It exits silently when Cod_Entidade or the payment form is not
    ''' numeric, and shows a message when the total is zero.
    ''' </summary>
    Private Sub Documento_Gera_Parcelas_AReceber(ByVal Cod_Lancamento As Integer, ByVal Nr_Parcelas As String)
        ' The flag is cleared before any check, so every early exit or exception leaves it False.
        Parcelas_AReceber_Geradas = False
        Try
            Dim var_dias As Integer
            Dim Data_Vencimento As Date
            Dim Data_Base As Date
            Dim Nr_Primeira_Parcela As Integer
            Dim Vl_Total_Geral, Vl_Xt_Regra, Total_Apoio, Total_Regra As Double
            Dim qtdParcelasFormaPagto As String

            'Verificar se o Campo Codigo da Entidade em Branco
            If Not IsNumeric(Cod_Entidade) Then Exit Sub
            'Verificar se o Campo Forma de Pagamento em Branco
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub

            'Validar este Percentual Parametros Contas a Receber
            var_dias = 30

            'Capturando a Data DE HOJE
            Data_Base = Busca_DataHora_Servidor(1)

            Nr_Primeira_Parcela = 0
            Vl_Total_Geral = 0
            Vl_Total_Geral = CDbl(txt_Valor_Cota.Text) * CDbl(txt_Quantidade_Cota.Text)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Método Títulos Vencidos Fim Semana."
            Application.DoEvents()
            ' Reads the payment form's weekend-due-date method, which is later passed to
            ' Calcula_Vencimento_Titulo_Fim_Semana. A missing or non-numeric value becomes "0".
            qtdParcelasFormaPagto = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")
            If Not IsNumeric(qtdParcelasFormaPagto) Then qtdParcelasFormaPagto = "0"

            If Vl_Total_Geral = 0 Then
                MsgBox("Valor Total Igual a Zero.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()
            'Verificando quantidade de parcelas
            If Not IsNumeric(Nr_Parcelas) Then Nr_Parcelas = 1
            ' A non-numeric installment count, zero or a negative count is treated as a single
            ' installment.
            If CDbl(Nr_Parcelas) <= 0 Then Nr_Parcelas = 1

            'Define o Valor Parcelado
            If Vl_Total_Geral > 0 Then
                ' The per-installment amount is rounded to two decimals through Format and then
                ' cut after the comma plus two characters. The cut relies on a comma decimal
                ' separator. For example, 100 / 3 gives "33,33", which becomes 33.33.
                Total_Apoio = Format((Vl_Total_Geral / CDbl(Nr_Parcelas)), "0.00")
                Total_Apoio = Strings.Left(Total_Apoio, InStr(1, Format(Total_Apoio, "Standard"), ",") + 2)

                ' Total_Regra becomes the leftover in whole cents. With 100 over 3 installments it
                ' is 100 − 99,99 = 0,01, which gives 1. With 200 over 3 installments it is 200 −
                ' 200,01 = −0,01, which gives −1.
                Total_Regra = Format(Vl_Total_Geral - (Total_Apoio * CDbl(Nr_Parcelas)), "0.00")
                Total_Regra = Int(Total_Regra * 100)
            End If

            'Gerar as Parcelas 
            If Total_Apoio > 0 Then

                If CDbl(Nr_Parcelas) > 0 Then
                    For Nr_Primeira_Parcela = 1 To CDbl(Nr_Parcelas)

                        st_Status.Text = "Aguarde... Calculando Data Vencimento Parcelas."
                        Application.DoEvents()
                        ' var_dias starts at 30 and grows by 30 each pass, so installment n falls
                        ' due 30·n days after Data_Base before the weekend adjustment.
                        Data_Vencimento = Data_Base.AddDays(var_dias)
                        'Verificar se a Data do Vencimento Caiu em Dia Util
                        'Se Sabado ou Domingo, coloca para o proximo dia util.

                        Calcula_Vencimento_Titulo_Fim_Semana(Me, qtdParcelasFormaPagto, txt_FrPagto.Text, Data_Vencimento)

                        ' The leftover cents go to the first |Total_Regra| installments, one cent
                        ' each. For 100 over 3 installments, installment 1 gets 33,34 and
                        ' installments 2 and 3 get 33,33. For 200 over 3 installments, installment
                        ' 1 gets 66,66 and the others get 66,67. In both cases the sum equals the
                        ' total.
                        If Total_Regra > 0 Then
                            If CDbl(Total_Regra) >= Nr_Primeira_Parcela Then
                                Vl_Xt_Regra = 0.01
                            Else
                                Vl_Xt_Regra = 0
                            End If
                        ElseIf Total_Regra < 0 Then
                            If CDbl(Total_Regra * -1) >= Nr_Primeira_Parcela Then
                                Vl_Xt_Regra = -0.01
                            Else
                                Vl_Xt_Regra = 0
                            End If
                        End If

                        ' The insert sends the due date as yyyy/MM/dd through CONVERT style 102.
                        ' The amount is converted to text with its comma replaced by a dot so that
                        ' SQL Server reads it as a decimal literal. CD_CARTEIRA must parse as Long
                        ' or the insert throws.
                        st_Status.Text = "Aguarde... Gerando Parcelas."
                        Application.DoEvents()
                        '=================================================================================
                        'Atualizando as Parcelas na Tabelas
                        '=================================================================================

                        ConexaoBd.CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & _
                        "(" & _
                        "    CD_LANCAMENTO,          " & _
                        "CD_CARTEIRA,                  " & _
                        "CD_USUARIO,             " & _
                        "CD_USUARIOAT,           " & _
                        "NR_PARCELA,   " & _
                        "DT_VENCIMENTO,                                                                   " & _
                        "VL_PARCELA" & _
                        ") " & _
                        "VALUES                                               " & _
                        "(" & Cod_Lancamento & ", " & _
                        CLng(txt_Carteira.Text) & ", " & _
                        Codigo_Usuario & ", " & _
                        Codigo_Usuario & ", " & _
                        Nr_Primeira_Parcela & ", " & _
                        "CONVERT(DATETIME, '" & Format(Data_Vencimento, "yyyy/MM/dd") & "',102), " & _
                        Replace(Total_Apoio + Vl_Xt_Regra, ",", ".") & _
                        ")")
                        ' The insert runs directly on the connection, with no transaction shown
                        ' here. If one insert fails, the rows already written stay in place and
                        ' the flag stays False.
                        var_dias = var_dias + 30
                    Next
                    ' The flag is set only after all installments have been inserted.
                    Parcelas_AReceber_Geradas = True
                End If
            Else
                ' This branch is reached when the total is negative, because Total_Apoio then
                ' stays 0, or when the per-installment value rounds to 0,00, for example 0,01
                ' spread over 3 installments.
                MsgBox("Documento sem Valor Financeiro.", MsgBoxStyle.Critical, My.Application.Info.Title)
            End If

            Total_Apoio = 0
            Total_Regra = 0
            Vl_Xt_Regra = 0

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same validation, rounding, cent distribution and 30-day due-date steps as the
    ''' receivable generator. It writes to the payable installments table without CD_CARTEIRA and
    ''' sets Parcelas_APagar_Geradas, which Gera_Contas_APagar reads to decide whether to show its
    ''' success message.
    ''' </summary>
    Private Sub Documento_Gera_Parcelas_APagar(ByVal Cod_Lancamento As Integer, ByVal Nr_Parcelas As String)
        Parcelas_APagar_Geradas = False
        Try
            Dim var_dias As Integer
            Dim Data_Vencimento As Date
            Dim Data_Base As Date
            Dim Nr_Primeira_Parcela As Integer
            Dim Vl_Total_Geral, Vl_Xt_Regra, Total_Apoio, Total_Regra As Double
            Dim qtdParcelasFormaPagto As String

            'Verificar se o Campo Codigo da Entidade em Branco
            If Not IsNumeric(Cod_Entidade) Then Exit Sub
            'Verificar se o Campo Forma de Pagamento em Branco
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub

            'Validar este Percentual Parametros Contas a Receber
            var_dias = 30

            'Capturando a Data DE HOJE
            Data_Base = Busca_DataHora_Servidor(1)

            Nr_Primeira_Parcela = 0
            Vl_Total_Geral = 0
            Vl_Total_Geral = CDbl(txt_Valor_Cota.Text) * CDbl(txt_Quantidade_Cota.Text)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Método Títulos Vencidos Fim Semana."
            Application.DoEvents()
            qtdParcelasFormaPagto = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")
            If Not IsNumeric(qtdParcelasFormaPagto) Then qtdParcelasFormaPagto = "0"

            If Vl_Total_Geral = 0 Then
                MsgBox("Valor Total Igual a Zero.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()
            'Verificando quantidade de parcelas
            If Not IsNumeric(Nr_Parcelas) Then Nr_Parcelas = 1
            If CDbl(Nr_Parcelas) <= 0 Then Nr_Parcelas = 1

            'Define o Valor Parcelado
            If Vl_Total_Geral > 0 Then
                Total_Apoio = Format((Vl_Total_Geral / CDbl(Nr_Parcelas)), "0.00")
                Total_Apoio = Strings.Left(Total_Apoio, InStr(1, Format(Total_Apoio, "Standard"), ",") + 2)

                Total_Regra = Format(Vl_Total_Geral - (Total_Apoio * CDbl(Nr_Parcelas)), "0.00")
                Total_Regra = Int(Total_Regra * 100)
            End If

            'Gerar as Parcelas 
            If Total_Apoio > 0 Then

                If CDbl(Nr_Parcelas) > 0 Then
                    For Nr_Primeira_Parcela = 1 To CDbl(Nr_Parcelas)

                        st_Status.Text = "Aguarde... Calculando Data Vencimento Parcelas."
                        Application.DoEvents()
                        Data_Vencimento = Data_Base.AddDays(var_dias)
                        'Verificar se a Data do Vencimento Caiu em Dia Util
                        'Se Sabado ou Domingo, coloca para o proximo dia util.

                        Calcula_Vencimento_Titulo_Fim_Semana(Me, qtdParcelasFormaPagto, txt_FrPagto.Text, Data_Vencimento)

                        If Total_Regra > 0 Then
                            If CDbl(Total_Regra) >= Nr_Primeira_Parcela Then
                                Vl_Xt_Regra = 0.01
                            Else
                                Vl_Xt_Regra = 0
                            End If
                        ElseIf Total_Regra < 0 Then
                            If CDbl(Total_Regra * -1) >= Nr_Primeira_Parcela Then
                                Vl_Xt_Regra = -0.01
                            Else
                                Vl_Xt_Regra = 0
                            End If
                        End If

                        st_Status.Text = "Aguarde... Gerando Parcelas."
                        Application.DoEvents()
                        '=================================================================================
                        'Atualizando as Parcelas na Tabelas
                        '=================================================================================

                        ConexaoBd.CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " & _
                        "(" & _
                        "    CD_LANCAMENTO,          " & _
                        "CD_USUARIO,             " & _
                        "CD_USUARIOAT,           " & _
                        "NR_PARCELA,   " & _
                        "DT_VENCIMENTO,                                                                   " & _
                        "VL_PARCELA" & _
                        ") " & _
                        "VALUES                                             " & _
                        "(" & Cod_Lancamento & ", " & _
                        Codigo_Usuario & ", " & _
                        Codigo_Usuario & ", " & _
                        Nr_Primeira_Parcela & ", " & _
                        "CONVERT(DATETIME, '" & Format(Data_Vencimento, "yyyy/MM/dd") & "',102), " & _
                        Replace(Total_Apoio + Vl_Xt_Regra, ",", ".") & _
                        ")")
                        var_dias = var_dias + 30
                    Next
                    Parcelas_APagar_Geradas = True
                End If
            Else
                MsgBox("Documento sem Valor Financeiro.", MsgBoxStyle.Critical, My.Application.Info.Title)
            End If

            Total_Apoio = 0
            Total_Regra = 0
            Vl_Xt_Regra = 0

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the CD_LANCAMENTO of the title linked to quota Cod_Cota: Nr_Tipo 0 searches
    ''' receivables and 1 searches payables. It returns the first matching row's code, or 0 when
    ''' nothing matches. An exception is reported and the function also returns 0, because the
    ''' result is never assigned on that path.
    ''' </summary>
    Private Function Get_Titulo_APagar_AReceber(ByVal Cod_Cota As Integer, ByVal Nr_Tipo As Integer) As Long
        Try
            Dim cd_lancamento As Long = 0
            Dim Rst_Lancamento As New ADODB.Recordset
            Dim sSql As String = String.Empty

            With Rst_Lancamento
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If Nr_Tipo = 0 Then
                    sSql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_ID_COTA_CAPITAL  = " & Cod_Cota
                ElseIf Nr_Tipo = 1 Then
                    sSql = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_ID_COTA_CAPITAL  = " & Cod_Cota
                End If
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Lancamento, sSql)
                sSql = String.Empty

                If .RecordCount = 0 Then
                    cd_lancamento = 0
                Else
                    cd_lancamento = .Fields("CD_LANCAMENTO").Value
                End If
                .Close()
            End With
            Rst_Lancamento = Nothing

            Get_Titulo_APagar_AReceber = cd_lancamento

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Tells whether the title Cod_Lancamento already has settlement rows, using Nr_Tipo 0 for
    ''' receivables and 1 for payables. The function returns False for an unsaved form, when no
    ''' settlements exist, or after a reported error.
    ''' </summary>
    Private Function Get_Baixa_Titulos_APagar_AReceber(ByVal Cod_Lancamento As Integer, Nr_Tipo As Integer) As Boolean
        Try
            ' Only a saved record, one with a numeric lbl_ID, can have settlements, so a new
            ' record skips the query and returns False.
            If IsNumeric(lbl_ID.Text) Then
                Dim Rst_Verificar As New ADODB.Recordset
                Dim Sql As String = String.Empty
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Existe Baixa do Lançamento."
                Application.DoEvents()
                With Rst_Verificar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    If Nr_Tipo = 0 Then
                        Sql = "SELECT COUNT(*) AS TOTAL FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")"
                    ElseIf Nr_Tipo = 1 Then
                        Sql = "SELECT COUNT(*) AS TOTAL FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WHERE (CD_LANCAMENTO = " & Cod_Lancamento & ")"
                    End If
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Verificar, Sql)
                    Sql = String.Empty
                    ' COUNT(*) always returns one row even when no settlements exist, so TOTAL can
                    ' be read without checking RecordCount.
                    If .Fields("TOTAL").Value > 0 Then
                        Get_Baixa_Titulos_APagar_AReceber = True
                        .Close()
                        Exit Function
                    End If
                    .Close()
                End With

                Return False
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

End Class
