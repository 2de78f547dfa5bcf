' Reconciles a sales billing entry with the quotes or orders it came from, fills FCI numbers into
' the current user's import staging rows, spells whole numbers in Portuguese words, and checks
' whether a product or a person is authorized for an entity. The database routines share the
' CnBanco connection and open client-side ADODB recordsets, mostly through Abrir_RecordSet. They
' show progress in frm_Principal's status bar and report exceptions through Trata_Erros instead of
' rethrowing. Get_Inteiro_Extenso calls only itself, while the other routines read module-level
' state such as Codigo_Usuario, Codigo_Filial, Codigo_Empresa and X_Validar_Pessoas_Autorizadas.
Imports System.Reflection
Imports ADODB

Partial Public Module Funcoes

#Region "Validar_Totais_LancamentoVenda_Origem"

    ''' <summary>
    ''' Reads the billing note's freight, discount, other charges and total, then looks up the same
    ''' four values on its origin. The quote values are read first, then the order values into the
    ''' same variables. If the note has an origin code and any of the four values differ, the note's
    ''' freight, others and discount are overwritten with the origin values and the tax routines are
    ''' rerun. VL_TOTAL is compared but not written.
    ''' </summary>
    Public Sub Validar_Totais_LancamentoVenda_Origem(ByVal Formulario As Form, ByVal Cod_LancamentoVenda As String)

        ' Declara Variaveis 
        frm_Principal.st_Status.Text = "Aguarde... Validando Documento de Acordo com Lançamento Originário."
        ' DoEvents lets the status text repaint before the blocking queries start.
        Application.DoEvents()

        Dim Rst As ADODB.Recordset = Nothing
        Dim Rst_Aux As ADODB.Recordset = Nothing

        Try

            ' Turns the code into an invariant-culture number before it is concatenated into the
            ' SQL, so "0012" becomes "12". A non-numeric code throws here and goes to the Catch
            ' before any query runs.
            Cod_LancamentoVenda = CDec(Cod_LancamentoVenda).ToString(Globalization.CultureInfo.InvariantCulture)

            ' Both recordsets use client-side cursors, so the RecordCount checks below get a real
            ' count rather than -1.
            Rst = New ADODB.RecordsetClass
            Rst.ActiveConnection = CnBanco
            Rst.CursorLocation = CursorLocationEnum.adUseClient

            Rst_Aux = New ADODB.RecordsetClass
            Rst_Aux.ActiveConnection = CnBanco
            Rst_Aux.CursorLocation = CursorLocationEnum.adUseClient

            Dim Sql_Select As String = String.Empty

            Dim Cod_Pedido As String = String.Empty
            Dim Cod_Orcamento As String = String.Empty

            Dim SQl_Update As String

            ' Origin values start at "0". If no origin row is found, the comparison runs against
            ' zero. The strings are converted with CDbl only when compared.
            Dim Valor_Conta_Orcamentos As String = "0"
            Dim Valor_Frete_Orcamentos As String = "0"
            Dim Valor_Desconto_Orcamentos As String = "0"
            Dim Valor_Outras_Orcamentos As String = "0"

            Dim Valor_Conta_Documento As String = "0"
            Dim Valor_Frete_Documento As String = "0"
            Dim Valor_Desconto_Documento As String = "0"
            Dim Valor_Outras_Documento As String = "0"

            ' These counts of linked orders and quotes decide each branch below. With more than
            ' one link, the values are summed over the link table. Otherwise the single code
            ' stored on the note header is used.
            Dim Quant_Pedidos_Fatura As String = Busca_Count("TBL_PEDIDOS_NF_FATURAMENTO", "CD_LANCAMENTO_FATURAMENTO = " & Cod_LancamentoVenda)
            Dim Quant_Orcamentos_Fatura As String = Busca_Count("TBL_ORCAMENTOS_NF_FATURAMENTO", "CD_LANCAMENTO_FATURAMENTO = " & Cod_LancamentoVenda)

            With Rst

                Sql_Select = "SELECT CD_LANCAMENTO, " &
                                    "CD_PEDIDO, " &
                                    "CD_ORCAMENTO,  " &
                                    "VL_FRETE, " &
                                    "VL_OUTRAS, " &
                                    "VL_DESCONTO, " &
                                    "VL_TOTAL " &
                                    "FROM dbo.TBL_NOTAS_FATURAMENTO " &
                             "WHERE CD_LANCAMENTO = " & Cod_LancamentoVenda

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst, Sql_Select)

                ' Clearing Sql_Select after each open makes every later block build its own query
                ' from scratch.
                Sql_Select = String.Empty

                ' If no note row exists for the code, nothing is compared or updated.
                If .RecordCount > 0 Then

                    ' A NULL origin code leaves the string empty. The IsNumeric checks then fail,
                    ' and that origin is skipped.
                    If Not IsDBNull(.Fields("CD_ORCAMENTO").Value) Then Cod_Orcamento = .Fields("CD_ORCAMENTO").Value
                    If Not IsDBNull(.Fields("CD_PEDIDO").Value) Then Cod_Pedido = .Fields("CD_PEDIDO").Value

                    Valor_Conta_Documento = .Fields("VL_TOTAL").Value
                    Valor_Frete_Documento = .Fields("VL_FRETE").Value
                    Valor_Desconto_Documento = .Fields("VL_DESCONTO").Value
                    Valor_Outras_Documento = .Fields("VL_OUTRAS").Value

                    ' Pesquisar Numero Orcamentos 
                    If CDbl(Quant_Orcamentos_Fatura) > 1 Then

                        ' Sums the four values over every quote linked to this billing entry
                        ' through TBL_ORCAMENTOS_NF_FATURAMENTO.
                        With Rst_Aux

                            Sql_Select = " SELECT SUM(VL_FRETE) AS VL_FRETE, " &
                                            "SUM(VL_DESCONTO) AS VL_DESCONTO, " &
                                            "SUM(VL_TOTAL) AS VL_TOTAL, " &
                                            "SUM(VL_OUTRAS) AS VL_OUTRAS  " &
                                                         "FROM DBO.TBL_ORCAMENTOS_NF_FATURAMENTO  " &
                                                         "INNER JOIN DBO.TBL_ORCAMENTOS  ON DBO.TBL_ORCAMENTOS.CD_ORCAMENTO = TBL_ORCAMENTOS_NF_FATURAMENTO.CD_ORCAMENTO  " &
                                                    "WHERE CD_LANCAMENTO_FATURAMENTO = " & Cod_LancamentoVenda
                            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Aux, Sql_Select)
                            Sql_Select = String.Empty

                            If .RecordCount > 0 Then

                                Valor_Conta_Orcamentos = .Fields("VL_TOTAL").Value
                                Valor_Frete_Orcamentos = .Fields("VL_FRETE").Value
                                Valor_Desconto_Orcamentos = .Fields("VL_DESCONTO").Value
                                Valor_Outras_Orcamentos = .Fields("VL_OUTRAS").Value

                            End If

                        End With

                    Else

                        ' With zero or one linked quote, falls back to the note's own
                        ' CD_ORCAMENTO, but only when that code is numeric.
                        If IsNumeric(Cod_Orcamento) Then

                            With Rst_Aux

                                Sql_Select = " SELECT " _
                                            & " CD_ORCAMENTO, " _
                                            & "VL_FRETE, " _
                                            & "VL_DESCONTO, " _
                                            & "VL_TOTAL, " _
                                            & "VL_OUTRAS " _
                                            & "FROM " _
                                            & " dbo.TBL_ORCAMENTOS " _
                                            & "WHERE" _
                                            & " CD_ORCAMENTO =  " & Cod_Orcamento

                                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Aux, Sql_Select)

                                Sql_Select = String.Empty

                                If .RecordCount > 0 Then

                                    Valor_Conta_Orcamentos = .Fields("VL_TOTAL").Value
                                    Valor_Frete_Orcamentos = .Fields("VL_FRETE").Value
                                    Valor_Desconto_Orcamentos = .Fields("VL_DESCONTO").Value
                                    Valor_Outras_Orcamentos = .Fields("VL_OUTRAS").Value

                                End If

                            End With

                        End If

                    End If

                    ' Pesquisar Numero Pedidos 
                    If CDbl(Quant_Pedidos_Fatura) > 1 Then

                        ' Orders write into the same Valor_*_Orcamentos variables as quotes. When
                        ' a note has both, the order values replace the quote values. For example,
                        ' a quote total of 100 and an order total of 120 leave 120 for the
                        ' comparison.
                        With Rst_Aux

                            Sql_Select = " SELECT SUM(VL_FRETE) AS VL_FRETE, " &
                                            "SUM(VL_DESCONTO) AS VL_DESCONTO, " &
                                            "SUM(VL_TOTAL) AS VL_TOTAL, " &
                                            "SUM(VL_OUTRAS) AS VL_OUTRAS  " &
                                                         "FROM DBO.TBL_PEDIDOS_NF_FATURAMENTO  " &
                                                         "INNER JOIN DBO.TBL_PEDIDOS  ON TBL_PEDIDOS_NF_FATURAMENTO.CD_PEDIDO = TBL_PEDIDOS.CD_PEDIDO " &
                                                    "WHERE CD_LANCAMENTO_FATURAMENTO = " & Cod_LancamentoVenda
                            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Aux, Sql_Select)
                            Sql_Select = String.Empty

                            If .RecordCount > 0 Then

                                Valor_Conta_Orcamentos = .Fields("VL_TOTAL").Value
                                Valor_Frete_Orcamentos = .Fields("VL_FRETE").Value
                                Valor_Desconto_Orcamentos = .Fields("VL_DESCONTO").Value
                                Valor_Outras_Orcamentos = .Fields("VL_OUTRAS").Value

                            End If

                        End With

                    Else

                        ' Single-order path, used when one or no order is linked and the note
                        ' carries a numeric CD_PEDIDO.
                        If IsNumeric(Cod_Pedido) Then

                            With Rst_Aux

                                Sql_Select = " SELECT " _
                                            & " CD_PEDIDO, " _
                                            & "VL_FRETE, " _
                                            & "VL_DESCONTO, " _
                                            & "VL_TOTAL, " _
                                            & "VL_OUTRAS " _
                                            & "FROM " _
                                            & " dbo.TBL_PEDIDOS " _
                                            & "WHERE" _
                                            & " CD_PEDIDO =  " & Cod_Pedido

                                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Aux, Sql_Select)
                                Sql_Select = String.Empty

                                If .RecordCount > 0 Then

                                    Valor_Conta_Orcamentos = .Fields("VL_TOTAL").Value
                                    Valor_Frete_Orcamentos = .Fields("VL_FRETE").Value
                                    Valor_Desconto_Orcamentos = .Fields("VL_DESCONTO").Value
                                    Valor_Outras_Orcamentos = .Fields("VL_OUTRAS").Value

                                End If

                            End With

                        End If

                    End If

                    SQl_Update = String.Empty

                    ' The update is considered only when the note names at least one origin.
                    ' Otherwise the zero defaults would wipe its values.
                    If IsNumeric(Cod_Orcamento) Or IsNumeric(Cod_Pedido) Then

                        ' A mismatch in any one of the four values is enough. For example,
                        ' document freight 10 against origin freight 12 triggers an update that
                        ' sets VL_FRETE to 12.
                        If CDbl(Valor_Conta_Documento) <> CDbl(Valor_Conta_Orcamentos) Or
                         CDbl(Valor_Desconto_Orcamentos) <> CDbl(Valor_Desconto_Documento) Or
                         CDbl(Valor_Outras_Orcamentos) <> CDbl(Valor_Outras_Documento) Or
                         CDbl(Valor_Frete_Orcamentos) <> CDbl(Valor_Frete_Documento) Then

                            ' CDbl turns the value back into text in the current culture, which
                            ' may use a comma decimal separator. Replacing the comma with a dot
                            ' gives SQL a valid literal, so 12,5 becomes 12.5. Only freight,
                            ' others and discount are set.
                            SQl_Update = " UPDATE " _
                                & " DBO.TBL_NOTAS_FATURAMENTO " _
                                & " SET " _
                                & "    VL_FRETE =   " & Replace(CDbl(Valor_Frete_Orcamentos), ",", ".") _
                                & "   ,VL_OUTRAS = " & Replace(CDbl(Valor_Outras_Orcamentos), ",", ".") _
                                & "   ,VL_DESCONTO = " & Replace(CDbl(Valor_Desconto_Orcamentos), ",", ".") _
                                & "WHERE CD_LANCAMENTO = " & Cod_LancamentoVenda

                            ' Alterar Documento 
                            CnBanco.Execute(SQl_Update)

                            ' Validar os Produtos do Documento 
                            Verifica_Regra_Impostos(Formulario, Cod_LancamentoVenda, 1)
                            'Ocorrência: 8527---------------------------------------------------------------------------------------------
                            'Atualizar base de cálculo dos impostos de serviços, após validar os totais
                            Dim lancamentoImpostoServicoServico As New Mivorio.Empresarial.Servico.RegrasImpostoServico.LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.NotaFiscal)
                            ' Runs only inside the mismatch branch. When the totals already match,
                            ' neither the tax rules nor the service tax base are recomputed.
                            lancamentoImpostoServicoServico.GerarBaseCalculoImpostosServicos(Cod_LancamentoVenda)
                            'Fim Ocorrência: 8527-----------------------------------------------------------------------------------------

                        End If

                    End If


                End If

            End With

        Catch Ex As Exception

            ' Rotina de Erro 
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, Nothing)

        Finally

            ' The Finally closes both recordsets on every exit path, including the early skips and
            ' exceptions.
            Fechar_Recordset(Rst)
            Fechar_Recordset(Rst_Aux)

        End Try

    End Sub

#End Region

#Region "Atualizar_Numero_FCI"

    ''' <summary>
    ''' Walks every staging row of the current user in TMP_IMPORTAR_LANCAMENTOS and looks up the
    ''' material's FCI number for the current branch and company. When one is found and is not NULL,
    ''' it is written into NR_FICHA_IMPORTACAO. A material that appears on several rows is looked up
    ''' and updated once per row, with the same result.
    ''' </summary>
    Public Sub Atualizar_Numero_FCI(ByVal Formulario As Form)

        ' Declara Variaveis 

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando [FCI] Produtos do Lançamento."
        Application.DoEvents()

        Try

            Dim Rst_Original_Select As ADODB.Recordset = New ADODB.RecordsetClass

            ' One recordset is reused for every material lookup instead of creating one per row.
            Dim Rst_FCI As ADODB.Recordset = New ADODB.RecordsetClass
            Rst_FCI.ActiveConnection = CnBanco
            Rst_FCI.CursorLocation = CursorLocationEnum.adUseClient

            Dim Sql_Select As String = String.Empty

            With Rst_Original_Select

                Rst_Original_Select.ActiveConnection = CnBanco
                Rst_Original_Select.CursorLocation = CursorLocationEnum.adUseClient

                Sql_Select = "SELECT CD_MATERIAL FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Original_Select, Sql_Select)
                Sql_Select = String.Empty

                If Rst_Original_Select.RecordCount > 0 Then

                    While Not Rst_Original_Select.EOF

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Número FCI."
                        Application.DoEvents()

                        ' State 1 means the recordset is open. The previous row's result must be
                        ' closed before the same object can be opened again.
                        If Rst_FCI.State = 1 Then Rst_FCI.Close()

                        ' The material code is taken from the current staging row and concatenated
                        ' directly as a number.
                        Sql_Select = "SELECT NR_FCI " &
                          "FROM DBO.TBL_MATERIAIS_FCI " &
                          "WHERE CD_FILIAL = " & Codigo_Filial &
                          " AND CD_EMPRESA = " & Codigo_Empresa &
                          " AND CD_MATERIAL = " & Rst_Original_Select.Fields("CD_MATERIAL").Value

                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, 0, Rst_FCI, Sql_Select)
                        Sql_Select = String.Empty

                        If Rst_FCI.RecordCount > 0 Then

                            If Not IsDBNull(Rst_FCI.Fields("NR_FCI").Value) Then

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Número FCI."
                                Application.DoEvents()

                                ' Single quotes in NR_FCI are doubled so the value stays inside
                                ' its SQL string literal. The WHERE updates every staging row of
                                ' this user with the same material.
                                CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET NR_FICHA_IMPORTACAO = '" & Replace(CStr(Rst_FCI.Fields("NR_FCI").Value), "'", "''") & "' WHERE CD_MATERIAL = " & Rst_Original_Select.Fields("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario)

                            End If

                        End If

                        ' MoveNext applies to Rst_Original_Select, the With target. Without it the
                        ' loop would never reach EOF.
                        .MoveNext()

                    End While

                End If

                ' Both recordsets are closed and released only on the normal path.
                If Rst_FCI.State = 1 Then Rst_FCI.Close()
                Rst_FCI = Nothing

                If Rst_Original_Select.State = 1 Then Rst_Original_Select.Close()
                Rst_Original_Select = Nothing

            End With

        Catch Ex As Exception

            ' Rotina de Erro 
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Inteiro por Extenso"

    ''' <summary>
    ''' Spells whole numbers from 1 to 999,999 in Portuguese words. Each range spells its leading
    ''' part and calls itself on the remainder. Zero and negatives throw "Valor inválido", and
    ''' values of a million or more return an empty string. Some results end with a trailing space,
    ''' such as those from 1 to 19 and exact hundreds.
    ''' </summary>
    Public Function Get_Inteiro_Extenso(ByVal _numero As Integer) As String

        Dim unidades() As String
        Dim dezenas() As String
        Dim res As String

        Try

            _numero = Int(_numero)

            Select Case _numero

                Case < 0 : Throw New Exception("Valor inválido")

                Case 0 : Throw New Exception("Valor inválido")

                Case 1 To 19
                    unidades = {"Um", "Dois", "Três", "Quatro", "Cinco", "Seis", "Sete", "Oito", "Nove", "Dez", "Onze", "Doze", "Treze", "Quatorze", "Quinze", "Dezesseis", "Dezessete", "Dezoito", "Dezenove"}
                    ' The array is zero-based, so 7 maps to index 6, giving "Sete ".
                    res = unidades(_numero - 1) & " "

                Case 20 To 99
                    dezenas = {"Vinte", "Trinta", "Quarenta", "Cinquenta", "Sessenta", "Setenta", "Oitenta", "Noventa"}

                    If _numero Mod 10 = 0 Then

                        ' Tens start at twenty, hence the offset of 2: 40 \ 10 - 2 = 2 gives
                        ' "Quarenta".
                        res = dezenas((_numero \ 10) - 2)

                    Else

                        ' For example, 47 becomes "Quarenta" & " e " & Get_Inteiro_Extenso(7),
                        ' giving "Quarenta e Sete ".
                        res = dezenas((_numero \ 10) - 2) & " e " & Get_Inteiro_Extenso(_numero Mod 10)

                    End If

                ' Exactly 100 is "Cem". "Cento" in the table is only used when a remainder
                ' follows.
                Case 100 : res = "Cem"

                Case 101 To 999
                    dezenas = {"Cento", "Duzentos", "Trezentos", "Quatrocentos", "Quinhentos", "Seiscentos", "Setecentos", "Oitocentos", "Novecentos"}

                    If _numero Mod 100 = 0 Then

                        ' 300 maps to index 300 \ 100 - 1 = 2, giving "Trezentos ".
                        res = dezenas((_numero \ 100) - 1) & " "

                    Else

                        ' For example, 215 becomes "Duzentos e " plus Get_Inteiro_Extenso(15),
                        ' giving "Duzentos e Quinze ".
                        res = dezenas((_numero \ 100) - 1) & " e " & Get_Inteiro_Extenso(_numero Mod 100)

                    End If

                Case 1000 To 1999

                    ' Numbers from 1000 to 1999 start with a bare "Mil" and no "Um" before it. A
                    ' remainder of 100 or less is joined with "e": 1050 gives "Mil e Cinquenta".
                    If _numero Mod 1000 = 0 Then

                        res = "Mil"

                    ElseIf (_numero Mod 1000) <= 100 Then

                        res = "Mil e " & Get_Inteiro_Extenso(_numero Mod 1000)

                    Else

                        ' A remainder above 100 is appended without "e", so 1250 ends in "Duzentos
                        ' e Cinquenta" after "Mil".
                        res = ("Mil  " & Get_Inteiro_Extenso(_numero Mod 1000))

                    End If

                Case 2000 To 999999

                    If _numero Mod 1000 = 0 Then

                        ' The thousands part is spelled recursively and trimmed: 25000 gives
                        ' "Vinte e Cinco " trimmed, plus " Mil", which is "Vinte e Cinco Mil".
                        res = Trim(Get_Inteiro_Extenso(_numero \ 1000)) & " Mil"

                    ElseIf (_numero Mod 1000) <= 100 Then

                        ' 3005 gives "Três" & " Mil e " & "Cinco ", which is "Três Mil e Cinco ".
                        res = Trim(Get_Inteiro_Extenso(_numero \ 1000)) & " Mil e " & Get_Inteiro_Extenso(_numero Mod 1000)

                    Else

                        res = Trim(Get_Inteiro_Extenso(_numero \ 1000)) & " Mil " & Get_Inteiro_Extenso(_numero Mod 1000)

                    End If

                ' One million and above fall through to an empty result instead of raising an
                ' error.
                Case Else : res = ""

            End Select

            Get_Inteiro_Extenso = res

        Catch Ex As Exception

            ' Errors, including the "Valor inválido" exception, propagate to the caller instead of
            ' being reported here.
            Throw Ex

        End Try

    End Function

#End Region

#Region "Verificar Produto Autorizado"

    ''' <summary>
    ''' Starts as True and turns False only in two cases. The first is an entity that has an
    ''' authorized-products list which does not include the product. The second is an error. A
    ''' non-numeric entity, or an entity with no list at all, allows any product. The warning goes
    ''' to a MsgBox when no control is passed, otherwise to the ErrorProvider next to that control.
    ''' </summary>
    Public Function Get_Produto_Autorizado(ByVal Cod_Entidade As String,
                                            ByVal Cod_Produto As String,
                                            ByVal Controle As Control,
                                            ByVal Formulario As Form) As Boolean

        ' Declara Variaveis 
        Get_Produto_Autorizado = True

        Try

            If IsNumeric(Cod_Entidade) Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando Produto Autorizados Entidade."
                Application.DoEvents()

                ' The first count tells whether the entity restricts products at all. Only then is
                ' the specific product checked.
                If Busca_Count("TBL_ENTIDADES_PRODUTOS_AUTORIZADOS", "CD_ENTIDADE = " & Cod_Entidade) > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto esta Autorizado para Entidade."
                    Application.DoEvents()

                    ' A non-numeric product code makes CDec throw. The Catch then reports it, and
                    ' the result is False.
                    If Busca_Count("TBL_ENTIDADES_PRODUTOS_AUTORIZADOS", "CD_MATERIAL = " & CDec(Cod_Produto).ToString(Globalization.CultureInfo.InvariantCulture) & " AND CD_ENTIDADE = " & Cod_Entidade) <= 0 Then

                        If Controle Is Nothing Then

                            MsgBox("Produto não Autorizado para Entidade Atual!" & vbNewLine &
                                   "Verifique os Produto Autorizados do Cliente!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Else

                            Provider_Erro(frm_Principal.ErrorProvider, Controle, "Produto não Autorizado para Entidade Atual!" & vbNewLine &
                                                                                  "Verifique os Produto Autorizados do Cliente!", ErrorIconAlignment.MiddleLeft)

                        End If

                        ' Loading_Fim is called before returning False, as part of the
                        ' not-authorized path.
                        Call Loading_Fim(False)
                        Get_Produto_Autorizado = False

                    End If

                End If

            End If

        Catch Ex As Exception

            ' Rotina de Erro 
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, Nothing)
            ' After an error is reported, the result is forced to False, so callers treat a failed
            ' check as not authorized.
            Get_Produto_Autorizado = False

        End Try

    End Function

#End Region

#Region "Verificar Entidade Autorizada"

    ''' <summary>
    ''' Asks for an authorized person only when four conditions hold. Validation must be switched
    ''' on, no authorized person may be given yet, the entity code must be numeric, and the entity
    ''' must have at least one authorized person registered. The selection is read back from
    ''' frm_Principal.Tag. A non-numeric value there returns False with a warning. A numeric one is
    ''' shown on the calling form's buyer label and the result stays True.
    ''' </summary>
    Public Function Get_Entidade_Autorizada(ByVal Formulario As Form,
                                             ByVal Cd_Entidade As String,
                                             ByVal Cd_Entidade_Autorizada As String) As Boolean

        ' Declara Variaveis 
        Get_Entidade_Autorizada = True

        Try

            ' Each of these three early exits returns the initial True.
            If X_Validar_Pessoas_Autorizadas = False Then
                Exit Function
            End If

            If IsNumeric(Cd_Entidade_Autorizada) = True Then
                Exit Function
            End If

            If IsNumeric(Cd_Entidade) = False Then
                Exit Function
            End If

            Dim Rst_Entidade_Autorizada As New ADODB.RecordsetClass

            Dim Sql_Select As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Entidade Autorizada."
            Application.DoEvents()

            With Rst_Entidade_Autorizada

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' TOP 1 is enough because only the existence of an authorized person matters.
                ' NOLOCK reads without waiting on other transactions' locks.
                Sql_Select = "SELECT TOP 1 CD_ENTIDADE FROM DBO.TBL_ENTIDADES_PESSOAS_AUTORIZADAS WITH (NOLOCK) WHERE (CD_ENTIDADE = " & Cd_Entidade & ")"

                ' Keeps retrying the Open while Get_DeadLock returns True. Success or any other
                ' outcome leaves the loop.
                Do

                    Try
                        .Open(Sql_Select, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Exit Do

                    Catch Ex As Exception
                        If Not Get_DeadLock(Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, Ex.Message) Then Exit Do

                    End Try

                Loop

                Sql_Select = String.Empty

                If .RecordCount > 0 Then

                    ' Tag is cleared before the search window opens, so a value left from an
                    ' earlier use cannot count as a selection. frm_Nome records which form asked.
                    frm_Principal.Tag = ""
                    frm_Nome = Formulario.Name
                    Centra_Pesquisa_Sem_Maximizar(frm_PesqEntidades_Pessoas_Autorizadas)

                    If IsNumeric(frm_Principal.Tag) = False Then

                        Get_Entidade_Autorizada = False
                        MsgBox("UMA PESSOA AUTORIZADA DEVE SER INFORMADA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Else

                        ' Only these two forms get their buyer label filled. Other callers just
                        ' receive True.
                        Select Case Formulario.Name
                            Case "frm_Orcamentos"
                                frm_Orcamentos.lbl_Pessoa_Compradora.Text = frm_Principal.Tag
                            Case "frm_Orcamentos_Balcao"
                                frm_Orcamentos_Balcao.lbl_Pessoa_Compradora.Text = frm_Principal.Tag
                        End Select

                    End If

                End If

                ' Close is reached only on the normal path. An exception goes straight to the
                ' Catch, and that result stays True.
                .Close()

            End With

        Catch Ex As Exception

            ' Rotina de Erro 
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Formulario.Name, Nothing)

        End Try

    End Function

#End Region

End Module
