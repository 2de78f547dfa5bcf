' Turns an imported purchase entry's retained taxes and cash payment into financial records.
' Gera_Contas_APagar_Retidos reads the entry's retained-tax rows and the company's tax-to-payable
' settings, and writes one payable header plus a single parcel for each positive tax value.
' Gera_Caixa writes cash-account movements for the entry. It writes either one movement for the
' whole note or one per item, optionally reduces the single movement by the retained taxes, and
' can call the accounting procedure. Both methods share the form's ADO connection, the company and
' user codes, and the main form's status bar, and rely on Funcoes.Busca_Identity to read back each
' new row's key right after its insert.
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas

Imports Publics = Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For every retained-tax row of the entry and every configured tax type of the company,
    ''' creates a payable title and its first parcel when that tax's value is positive. Errors are
    ''' reported through Trata_Erros rather than raised to the caller.
    ''' </summary>
    Private Sub Gera_Contas_APagar_Retidos(Cod_Entrada As String, Documento As String, DTEntrada As String, Cd_Filial As String)

        Try

            Dim Apaga_Retidos As Boolean = False
            Dim Existe_Cadastro_Imposto_Retido As Long = 0

            ' Counts the company's retained-tax payable settings; with zero rows there is nothing
            ' to map taxes to, so the method leaves before touching the entry's data.
            Existe_Cadastro_Imposto_Retido = Funcoes.Busca_Count("TBL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP", "CD_EMPRESA = " & Codigo_Empresa)

            If Existe_Cadastro_Imposto_Retido > 0 Then
                Apaga_Retidos = True
            End If

            If Apaga_Retidos = False Then Exit Sub

            Dim Comando As String = ""

            If True Then

                Dim Cd_Lancamento As Long = 0
                Dim Vl_Titulo As String = "0"
                Dim Dt_Vencimento As String = ""

                ' A client-side cursor is used so RecordCount holds the real row count after
                ' opening, which the checks below depend on.
                Dim Rst As New ADODB.Recordset

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Comando = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE CD_ENTRADA  = " & Cod_Entrada

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Comando)

                Comando = String.Empty

                If Rst.RecordCount > 0 Then

                    Dim Rst1 As New ADODB.Recordset

                    With Rst1
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' Outer loop over the entry's retained-tax rows. The settings recordset is
                    ' fully walked for each of these rows, so two retained rows and three
                    ' configured taxes give up to six titles.
                    While Not Rst.EOF

                        ' Rst1 is reused across outer iterations, so it must be closed before
                        ' Abrir_RecordSet opens it again; State 1 means open.
                        If Rst1.State = 1 Then Rst1.Close()

                        Comando = "SELECT * FROM DBO.SEL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP WHERE CD_EMPRESA = " & Codigo_Empresa

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst1, Comando)

                        Comando = String.Empty


                        If Rst1.RecordCount > 0 Then

                            While Not Rst1.EOF

                                ' Picks the column matching the configured tax type. A type not
                                ' listed here leaves Vl_Titulo at the 0 set at the end of the
                                ' previous pass, so no title is created for it.
                                Select Case (Rst1.Fields("DS_TIPO_IMPOSTO_RETIDO").Value)

                                    Case "INSS"

                                        Vl_Titulo = CDbl(Rst.Fields("VL_INSS").Value)

                                    Case "ISSQN"

                                        Vl_Titulo = CDbl(Rst.Fields("VL_ISSQN").Value)

                                    Case "IRRF"

                                        Vl_Titulo = CDbl(Rst.Fields("VL_IRRF").Value)

                                    Case "PIS"

                                        Vl_Titulo = CDbl(Rst.Fields("VL_PIS").Value)

                                    Case "COFINS"

                                        Vl_Titulo = CDbl(Rst.Fields("VL_COFINS").Value)

                                    Case "CSLL"

                                        Vl_Titulo = CDbl(Rst.Fields("VL_CSLL").Value)

                                End Select

                                ' Only positive amounts produce a title; zero or negative values
                                ' are skipped without writing anything.
                                If CDbl(Vl_Titulo) > 0 Then

                                    Dt_Vencimento = DTEntrada

                                    ' A positive NR_DIA_VENCIMENTO moves the due day within the
                                    ' entry's own month. The day is clamped to that month's
                                    ' length, so day 31 in a 28-day February becomes 28. A value
                                    ' of 0 keeps the entry date unchanged.
                                    If CDbl(Rst1.Fields("NR_DIA_VENCIMENTO").Value) > 0 Then

                                        ' Rebuilds the date as a day/month/year string. Both day
                                        ' and month are zero-padded to two digits, and this string
                                        ' is later read back with CDate.
                                        Dt_Vencimento = Format(Math.Min(CDbl(Rst1.Fields("NR_DIA_VENCIMENTO").Value), DateTime.DaysInMonth(Year(CDate(Dt_Vencimento)), Month(CDate(Dt_Vencimento)))), "00") & "/" & Format(CDbl(Month(CDate(Dt_Vencimento))), "00") & "/" & Year(CDate(Dt_Vencimento))

                                    End If

                                    ' DoEvents lets the status bar repaint while the inserts run
                                    ' on the UI thread.
                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Pagar."
                                    System.Windows.Forms.Application.DoEvents()

                                    Dim Cmd_Titulo As New ADODB.Command

                                    With Cmd_Titulo
                                        .ActiveConnection = ConexaoBd.CnBanco
                                        .CommandType = CommandTypeEnum.adCmdText
                                    End With

                                    ' The header insert mixes literal values with three ADO
                                    ' placeholders. The first ? stands for CD_FILIAL and the next
                                    ' two for CD_ENTRADA_COMPRA and NR_DOCUMENTO, in that order.
                                    ' Text taken from the records has single quotes doubled so it
                                    ' stays inside its SQL string literal. The amount is converted
                                    ' to text and any comma is turned into a period so SQL reads
                                    ' it as a decimal, e.g. 12,5 becomes 12.5.
                                    Cmd_Titulo.CommandText = ("INSERT INTO dbo.TBL_FINANCEIRO_TITULOS_APAGAR(" &
                                                "    CD_EMPRESA, " &
                                                "            CD_FILIAL, " &
                                                "                 CD_FORNECEDOR, " &
                                                "                                            CD_CARTEIRA, " &
                                                "                                              CD_FORMA_PAGAMENTO, " &
                                                "                                          CD_ORIGEM_DADOS, " &
                                                "    CD_USUARIO, " &
                                                "            CD_USUARIOAT, " &
                                                "      DT_EMISSAO, " &
                                                "                                                                        DT_LANCAMENTO, " &
                                                "                                                                        DS_OBS, " &
                                                "                                                                                                                    CD_ENTRADA_COMPRA, " &
                                                "      NR_DOCUMENTO, " &
                                                "                 VL_TITULO, " &
                                                "                                DS_ESPECIE) VALUES " &
                                                vbTab & "    " & vbTab & vbTab & "       " & vbTab & vbTab & "          (" & Codigo_Empresa & ", ?, " &
                                                Rst1.Fields("CD_ENTIDADE").Value & ", " &
                                                Rst1.Fields("CD_CARTEIRA").Value & ", " &
                                                Rst1.Fields("CD_FORMA_PAGAMENTO").Value & ", " &
                                                "36, " &
                                                "             " & Codigo_Usuario & ", " &
                                                Codigo_Usuario & ", " &
                                                "CONVERT(DATETIME, '" & Format(CDate(DTEntrada), "yyyy-MM-dd") & "', 102), " &
                                                "CONVERT(DATETIME, '" & Format(CDate(DTEntrada), "yyyy-MM-dd") & "', 102), " &
                                                "'Imposto Retido NF Compra " & Replace(Rst1.Fields("DS_TIPO_IMPOSTO_RETIDO").Value & "", "'", "''") & "', " &
                                                "?, " &
                                                "?, " &
                                                Replace(CDbl(Vl_Titulo), ",", ".") & ", " &
                                                "'" & Replace(Rst.Fields("DS_ESPECIE").Value & "", "'", "''") & "')")

                                    ' Parameters are positional in ADO text commands, so the
                                    ' append order must match the order of the ? marks. Math.Max
                                    ' keeps each declared size at least 1, so an empty string
                                    ' still yields a valid variable-length parameter.
                                    With Cmd_Titulo
                                        .Parameters.Append(.CreateParameter("CD_FILIAL", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Cd_Filial)), Cd_Filial))
                                        .Parameters.Append(.CreateParameter("CD_ENTRADA_COMPRA", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Cod_Entrada)), Cod_Entrada))
                                        .Parameters.Append(.CreateParameter("NR_DOCUMENTO", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Documento)), Documento))
                                        .Execute()
                                    End With

                                    Cmd_Titulo = Nothing


                                    ' The key read back here becomes the parcel's CD_LANCAMENTO,
                                    ' so this call must come directly after the header insert.
                                    Cd_Lancamento = Funcoes.Busca_Identity("TBL_FINANCEIRO_TITULOS_APAGAR")

                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas do Titulos a Pagar."
                                    System.Windows.Forms.Application.DoEvents()

                                    ' Always writes one parcel, number 1, for the full title
                                    ' amount. Its due date is one month after the date computed
                                    ' above, so a computed 28th of February gives the 28th of
                                    ' March.
                                    CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(" &
                                                                        "    CD_LANCAMENTO, " &
                                                                        "      NR_PARCELA, " &
                                                                        "CD_USUARIO, " &
                                                                        "            CD_USUARIOAT, " &
                                                                        "                            DT_VENCIMENTO, " &
                                                                        "                                                        VL_PARCELA) VALUES " &
                                                                        "                                               (" & Cd_Lancamento & " , 1,  " &
                                                                        "    " & Codigo_Usuario & ", " &
                                                                        "" & Codigo_Usuario & ", " &
                                                                        "CONVERT(DATETIME, '" & Format(CDate(Dt_Vencimento).AddMonths(1), "yyyy-MM-dd") & "', 102), " &
                                                                        "" & Replace(CDbl(Vl_Titulo), ",", ".") & ")")

                                End If

                                ' Reset so the next settings row starts from zero; see the Select
                                ' Case above.
                                Vl_Titulo = 0

                                Rst1.MoveNext()

                            End While

                        End If

                        Rst.MoveNext()

                    End While

                    ' Rst1 only exists when the entry had retained rows, which is why it is closed
                    ' inside this block.
                    If Rst1.State = 1 Then Rst1.Close()
                    Rst1 = Nothing

                End If

                If Rst.State = 1 Then Rst.Close()
                Rst = Nothing
                Cd_Lancamento = 0

                ' This status is also shown when no retained rows existed and nothing was written.
                frm_Principal.st_Status.Text = "Pronto. Titulos Gerados com Sucesso."

            End If

        Catch ex As Exception
            ' Any failure is reported with the method name appended. Titles already inserted by
            ' earlier iterations are not removed here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the cash-account movement for a cash purchase entry. Returns True when the movement
    ''' exists or was created, or when no cash settings row was found. Returns False when a required
    ''' setting is missing or an exception occurs.
    ''' </summary>
    Private Function Gera_Caixa(Cod_Entrada As String, Cd_Forma_Pagamento As String, Cd_Filial As String) As Boolean

        Try

            ' The retention-discount switch is read for the company and Variaveis.Codigo_Filial,
            ' not for the Cd_Filial argument.
            Dim X_Descontar_Retidos_Compativel As Boolean = CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DESCONTAR_RETIDOS_CONFORME_CONFIGURACAO_FORMA_PAGAMENTO", "TBL_CONFIGURACOES_COMPRAS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", ""))
            Dim Comando As String = ""

            Dim Cd_Conta_Caixa As String = ""
            Dim Cd_Conta_Pagamento_Avista As String = ""
            Dim Cd_Historico As String = ""
            Dim Cd_Conta_Item As String = ""
            Dim Cd_Historico_Item As String = ""
            Dim Cd_Caixa As String = ""

            'TRUE - MESMO LANCAMENTO ITENS
            Dim X_Gera_Lancamento_Unico As Boolean = True

            ' The default is one movement for the whole note. If any item of the entry carries an
            ' accounting account, the method switches to one movement per item.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Gera Lançamento Único no Caixa."
            System.Windows.Forms.Application.DoEvents()

            'verificando se gera lançamento único ou agrupado por itens
            If Funcoes.Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "CD_ENTRADA = " & Cod_Entrada & " AND CD_CONTA_CONTABIL IS NOT NULL") > 0 Then

                X_Gera_Lancamento_Unico = False

            End If


            Dim Rst As New ADODB.Recordset

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'Verificando se ja foi gerado o lançamento no financeiro.
            Comando = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_ENTRADA_COMPRA  = " & Cod_Entrada
            ' Checks for an existing movement tied to this entry so repeated calls do not
            ' duplicate it. If one exists, the method returns True at once without checking
            ' settings.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Comando)
            Comando = String.Empty

            If Rst.RecordCount > 0 Then

                If True Then

                    Rst.Close()
                    Rst = Nothing

                    Return True

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Lançamento no Caixa."
            System.Windows.Forms.Application.DoEvents()

            ' The same recordset object is reused for the settings query, so it must be closed
            ' first.
            If Rst.State = 1 Then Rst.Close()

            Comando = "SELECT * FROM DBO.SEL_GERA_CAIXA_COMPRA_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = " & Cod_Entrada
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Comando)
            Comando = String.Empty

            ' With no settings row nothing is inserted, yet execution falls through to the final
            ' Return True.
            If Rst.RecordCount > 0 Then

                ' The cash account, history code and cash-payment account are all required. The
                ' first missing one shows a message, closes the recordset and returns False before
                ' anything is written.
                If IsDBNull(Rst.Fields("CD_CONTA_CORRENTE").Value) Then
                    MsgBox("Código da Conta Caixa não Configurado." & vbNewLine &
                           "Verifique o Cadastro da Filial.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Rst.Close()
                    Rst = Nothing
                    Return False
                End If

                Cd_Conta_Caixa = Rst.Fields("CD_CONTA_CORRENTE").Value

                If IsDBNull(Rst.Fields("CD_HISTORICO").Value) Then
                    MsgBox("Código do Histórico Contábil de Pagamentos não Configurado." & vbNewLine &
                           "Verifique o Cadastro da Filial.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Rst.Close()
                    Rst = Nothing
                    Return False
                End If

                Cd_Historico = Rst.Fields("CD_HISTORICO").Value

                If IsDBNull(Rst.Fields("CD_CONTA_ENTRADA").Value) Then
                    MsgBox("Código da Conta Contábil de Pagamento à Vista não Configurado." & vbNewLine &
                           "Verifique o Cadastro da Filial.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Rst.Close()
                    Rst = Nothing
                    Return False
                End If

                Cd_Conta_Pagamento_Avista = Rst.Fields("CD_CONTA_ENTRADA").Value

                ' Single-movement path: an INSERT ... SELECT copies supplier, company, branch,
                ' dates, notes, document number and VL_TOTAL from the settings view. The account,
                ' history and user codes looked up above are inlined as literals.
                If X_Gera_Lancamento_Unico = True Then
                    'GERANDO O LANCAMENTO "ÚNICO"

                    CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(" &
                                    "CD_ENTIDADE,       " &
                                    "CD_CONTA_SAIDA,               " &
                                    "CD_ORIGEM_DADOS, " &
                                    "CD_EMPRESA, " &
                                    "CD_FILIAL,     " &
                                    "CD_CONTA_CORRENTE,          " &
                                    "CD_USUARIO,             " &
                                    "CD_USUARIOAT,           " &
                                    "CD_HISTORICO,             " &
                                    "DT_LANCAMENTO, " &
                                    "DT_CONTABIL, " &
                                    "DT_CADASTRO, " &
                                    "DT_ATUALIZACAO, " &
                                    "DS_REFERENTE,                                   " &
                                    "DS_OBS, " &
                                    "NR_DOCUMENTO, " &
                                    "VL_SAIDA, " &
                                    "CD_ENTRADA_COMPRA) SELECT " &
                                    vbTab & "    " & vbTab & vbTab & "                                           CD_FORNECEDOR, " & Cd_Conta_Pagamento_Avista & ", " &
                                    "16, " &
                                    "             CD_EMPRESA, " &
                                    "CD_FILIAL, " & Cd_Conta_Caixa & ", " &
                                    Codigo_Usuario & ", " &
                                    Codigo_Usuario & ", " &
                                    Cd_Historico & ", " &
                                    "DT_ENTRADA, " &
                                    "   DT_ENTRADA, " &
                                    " GETDATE(), " &
                                    "  GETDATE(), " &
                                    "    'Lancamento Automático Nota de Entrada a Vista', " &
                                    "DS_OBS, " &
                                    "NR_DOCUMENTO, " &
                                    "VL_TOTAL, " &
                                    "CD_ENTRADA FROM DBO.SEL_GERA_CAIXA_COMPRA_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = " & Cod_Entrada)

                    ' Key of the movement just inserted; the retention update and the accounting
                    ' call below target it.
                    Cd_Caixa = Funcoes.Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

                    Dim Vl_Retido As String = ""
                    Dim X_Desconta_Retencao_Parcela As Boolean = False

                    Dim Rst8 As New ADODB.Recordset
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Pagamento."
                    System.Windows.Forms.Application.DoEvents()

                    With Rst8
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' Reads the payment method's flag for discounting retentions. If the method is
                    ' not found, the flag stays False.
                    Comando = "SELECT X_ENTRADA_PERCENTUAL, " &
                                         "X_DESCONTA_RETENCAO_PARCELAS " &
                                         "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE (CD_FORMA_PAGAMENTO = " & Cd_Forma_Pagamento & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst8, Comando)

                    Comando = String.Empty

                    If Rst8.RecordCount > 0 Then

                        X_Desconta_Retencao_Parcela = Rst8.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value

                    End If

                    Rst8.Close()
                    Rst8 = Nothing
                    Rst8 = Nothing

                    ' The movement is reduced only when both the purchase configuration and the
                    ' payment method allow it. The per-item path never applies this discount.
                    If X_Descontar_Retidos_Compativel Then
                        If X_Desconta_Retencao_Parcela Then

                            Dim Rst7 As New ADODB.Recordset
                            frm_Principal.st_Status.Text = "Aguarde... Verificando Impostos Retidos."
                            System.Windows.Forms.Application.DoEvents()


                            With Rst7
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                            End With

                            ' The aggregate with ISNULL always returns one row, with 0 when the
                            ' entry has no retained rows or only null values.
                            Comando = "SELECT " &
                                                "ISNULL(SUM(" &
                                                    "ISNULL(VL_INSS,0) + " &
                                                    "ISNULL(VL_ISSQN,0) + " &
                                                    "ISNULL(VL_IRRF,0) + " &
                                                    "ISNULL(VL_PIS,0) + " &
                                                    "ISNULL(VL_COFINS,0) + " &
                                                    "ISNULL(VL_CSLL,0)),0) AS VL_RETIDO " &
                                         "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO " &
                                         "WHERE (CD_ENTRADA = " & Cod_Entrada & ")"

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst7, Comando)

                            Comando = String.Empty

                            If Rst7.RecordCount > 0 Then

                                Vl_Retido = CDbl(Rst7.Fields("VL_RETIDO").Value)

                            End If

                            Rst7.Close()
                            Rst7 = Nothing
                            Rst7 = Nothing

                            ' Guards the case where no row was read and Vl_Retido is still empty,
                            ' so the CDbl below does not fail.
                            If Not IsNumeric(Vl_Retido) Then
                                Vl_Retido = "0"
                            End If

                            If CDbl(Vl_Retido) > 0 Then

                                frm_Principal.st_Status.Text = "Aguarde... Calculando Desconto Retenção Imposto."
                                System.Windows.Forms.Application.DoEvents()

                                ' Subtracts the retained total from the movement just created. A
                                ' total of 150 with VL_SAIDA 1000 leaves 850; the value's decimal
                                ' comma is swapped for a period as in the payable insert.
                                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS SET " &
                                                "VL_SAIDA = VL_SAIDA - " & Replace(CDbl(Vl_Retido), ",", ".") & " WHERE CD_LANCAMENTO = " & Cd_Caixa)

                            End If

                        End If
                    End If

                    ' Accounting runs only when the global X_Contabilizar switch is on. In this
                    ' path the third argument passed is the entry code.
                    If Variaveis.X_Contabilizar Then

                        frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento [Caixa]."
                        System.Windows.Forms.Application.DoEvents()

                        CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & Cd_Caixa & ", 2, " & Cod_Entrada & ", 1, 1")

                    End If

                Else

                    ' Per-item path: each item becomes its own movement with its own accounting
                    ' call.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens Lançamento no Caixa."
                    System.Windows.Forms.Application.DoEvents()

                    If Rst.State = 1 Then Rst.Close()

                    Comando = "SELECT CD_ITEM, CD_CONTA_CONTABIL, CD_HISTORICO FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & Cod_Entrada
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Comando)
                    Comando = String.Empty

                    If Rst.RecordCount > 0 Then

                        While Not Rst.EOF

                            ' An item without its own history falls back to the branch's payment
                            ' history code.
                            If IsDBNull(Rst.Fields("CD_HISTORICO").Value) Then
                                Cd_Historico_Item = Cd_Historico
                            Else
                                Cd_Historico_Item = Rst.Fields("CD_HISTORICO").Value
                            End If

                            ' An item without its own account falls back to the cash-payment
                            ' account. Items listed by the earlier count always have an account,
                            ' but others on the same note may not.
                            If IsDBNull(Rst.Fields("CD_CONTA_CONTABIL").Value) Then
                                Cd_Conta_Item = Cd_Conta_Pagamento_Avista
                            Else
                                Cd_Conta_Item = Rst.Fields("CD_CONTA_CONTABIL").Value
                            End If

                            ' String.Format fills placeholders 0 to 6 with item account, cash
                            ' account, user twice, item history, entry code and item code. Each
                            ' insert copies only the one item's VL_TOTAL_ITEM and DS_OBS_NF.
                            frm_Principal.st_Status.Text = "Aguarde... Geando Lançamento no Caixa - Itens."
                            System.Windows.Forms.Application.DoEvents()

                            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(" &
                                                        "CD_ENTIDADE, " &
                                                        "            CD_CONTA_SAIDA, " &
                                                        "CD_ORIGEM_DADOS, " &
                                                        "CD_EMPRESA, " &
                                                        "CD_FILIAL, " &
                                                        "   CD_CONTA_CORRENTE, " &
                                                        "      CD_USUARIO, " &
                                                        "    CD_USUARIOAT, " &
                                                        "        CD_HISTORICO, " &
                                                        "DT_LANCAMENTO, " &
                                                        "DT_CONTABIL, " &
                                                        "DT_CADASTRO, " &
                                                        "DT_ATUALIZACAO, " &
                                                        "                                   DS_REFERENTE, " &
                                                        "   DS_OBS, " &
                                                        "NR_DOCUMENTO,      " &
                                                        "VL_SAIDA, " &
                                                        "CD_ENTRADA_COMPRA) " &
                                                        String.Format("SELECT " &
                                                        vbTab & "    " & vbTab & vbTab & "                                           CD_FORNECEDOR, {0}, " &
                                                        "             16, " &
                                                        "CD_EMPRESA, " &
                                                        "CD_FILIAL, " &
                                                        "{1}, " &
                                                        "{2}, " &
                                                        "{3}, " &
                                                        "{4}, " &
                                                        "   DT_ENTRADA, " &
                                                        " DT_ENTRADA, " &
                                                        "  GETDATE(), " &
                                                        "     GETDATE(), " &
                                                        "'Lancamento Automático Nota de Entrada a Vista', " &
                                                        "DS_OBS_NF, " &
                                                        "NR_DOCUMENTO, " &
                                                        "VL_TOTAL_ITEM, " &
                                                        "       CD_ENTRADA " &
                                                        "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                                                        "WHERE CD_ENTRADA = {5} AND CD_ITEM = {6}",
                                                        Cd_Conta_Item,
                                                        Cd_Conta_Caixa,
                                                        Codigo_Usuario,
                                                        Codigo_Usuario,
                                                        Cd_Historico_Item,
                                                        Cod_Entrada,
                                                        Rst.Fields("CD_ITEM").Value))

                            ' Each item's key is read right after its own insert, because the next
                            ' iteration overwrites Cd_Caixa.
                            Cd_Caixa = Funcoes.Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

                            If Variaveis.X_Contabilizar Then

                                frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento [Caixa - Item]."
                                System.Windows.Forms.Application.DoEvents()

                                ' In the per-item path the third argument passed to the accounting
                                ' procedure is Cd_Filial, not the entry code.
                                CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & Cd_Caixa & ", 2, " & Cd_Filial & ", 1, 1")

                            End If

                            Rst.MoveNext()

                        End While

                    End If

                End If

                Rst.Close()
                Rst = Nothing

            End If

            ' Covers the path where the settings query returned no rows: Rst is still open there,
            ' while the other path already set it to Nothing.
            If Rst IsNot Nothing AndAlso Rst.State = 1 Then Rst.Close()
            Rst = Nothing

            Cd_Conta_Pagamento_Avista = String.Empty
            Cd_Historico = String.Empty
            Cd_Conta_Item = String.Empty
            Cd_Historico_Item = String.Empty

            ' True is returned both after writing movements and when no settings row was found.
            frm_Principal.st_Status.Text = "Pronto."
            Return True

        Catch ex As Exception
            ' Any exception is reported with the method name and turns into False for the caller.
            ' Rows inserted before the failure are not undone here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return False
        End Try

    End Function

End Class
