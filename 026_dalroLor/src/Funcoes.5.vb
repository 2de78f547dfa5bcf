' Checks whether a customer has overdue financial items, and builds character strings for EAN-13
' codes. Get_Pendencias_Cliente reads its settings through Busca_Campo_Tabela and
' retornarValorConsulta. It queries receivables and then cheques through one reused ADO recordset,
' and fills the shared Variaveis.Lista_Pendencias_Financeiras when something is overdue. It then
' shows frm_Pendencias_Financeiras and clears that list before returning. EAN13 maps a 13-digit
' code to a start, guard and digit-character string, and EAN13_DV computes a weighted check digit;
' the two do not call each other.
Imports js = Newtonsoft.Json.JsonConvert
Imports xml = System.Xml.XmlDocument
Imports System.IO.Ports
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports MRG.Controls.UI
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports Mivorio.Empresarial.Entities
Imports nMivorio.TabOrder

Partial Module Funcoes

    ''' <summary>
    ''' Returns True when the entity has at least one row, matched by Ds_Filtro, whose date in
    ''' column Ds_Campo plus the allowed grace days is earlier than the server login date. It
    ''' returns False when the payment form or status turns the check off, or when no grace-day
    ''' value is found. Any unhandled error also returns True, so a failure counts as having
    ''' pendencies. Ds_Campo must name a date column that exists both in Ds_Tabela and in the cheque
    ''' view.
    ''' </summary>
    Public Function Get_Pendencias_Cliente(Cod_Forma_Pagamento As String, Ds_Campo As String, Ds_Tabela As String, Cod_Entidade As String, Ds_Filtro As String, X_Exibir_Mensagem As Boolean, X_Validar_Forma_Pagamento As Boolean, Optional ByVal CodigoStatusSituacao As String = "") As Boolean
        Try

            Dim Rst_Pendencias As ADODB.Recordset = Nothing

            Dim Ds_SQL As String = ""
            Dim Ds_Mensagem As String = ""
            Dim Ds_Dias_Liberar_Venda As String = ""

            Dim v_Supera_Limite_Credito As Boolean = False

            Dim v_Pode_Vender As Boolean = True

            ' The payment-form lookup runs only when asked and when the code is numeric; otherwise
            ' v_Pode_Vender keeps its default True and the checks proceed.
            If X_Validar_Forma_Pagamento = True And IsNumeric(Cod_Forma_Pagamento) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fr. Pagto. Verifica Crédito."
                Application.DoEvents()

                ' The form's X_VERIFICA_CREDITO value is converted to Boolean. When it is False,
                ' every check below is skipped and the function returns False.
                v_Pode_Vender = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "X_VERIFICA_CREDITO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento, "", "")

            End If

            ' SE A Forma de Pagamento DEVE VERIFICAR QUE ENTIDADE NÃO ESTÁ COM LIMITE DE CRÉDITO SUPERADO
            If v_Pode_Vender = True Then

                ' OrElse short-circuits, so the status table is queried only when ToLong gives a
                ' non-zero status code. A missing or zero status always goes on to validate.
                If ToLong(CodigoStatusSituacao, 0) = 0 OrElse
                    retornarValorConsulta(Of Boolean)($"SELECT X_VALIDA_LIMITE_CREDITO FROM TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = {CodigoStatusSituacao}", True, False) = True Then

                    Dim X_Grupo_Entidade As String = ""

                    If Variaveis.X_Verificar_Pendencias_Financeiras_Grupo_Entidade = True Then

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo - Entidade."
                        Application.DoEvents()

                        If IsNumeric(Cod_Entidade) = True Then
                            X_Grupo_Entidade = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "CD_GRUPO", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cod_Entidade, "", "")
                        End If

                        ' Ds_Filtro is widened only when a group code was found. SQL binds AND
                        ' tighter than OR, so group 7 with filter F becomes "(CD_GRUPO_ENTIDADE =
                        ' 7 AND VL_SALDO > 0 OR F)". That matches group rows with a positive
                        ' balance, or any row matching F.
                        If IsNumeric(X_Grupo_Entidade) = True Then
                            Ds_Filtro = "(CD_GRUPO_ENTIDADE = " & X_Grupo_Entidade & " AND VL_SALDO > 0 OR " & Ds_Filtro & ")"
                        End If

                    End If

                    If IsNumeric(Cod_Entidade) = True Then

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dias Liberar Venda - Entidade."
                        Application.DoEvents()

                        Ds_Dias_Liberar_Venda = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "NR_DIAS_LIBERAR_VENDAS", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cod_Entidade, "", "")

                    End If

                    ' When the entity has no numeric grace-day value, the company's value is used
                    ' instead. When neither is numeric, no query runs and the result is False.
                    If IsNumeric(Ds_Dias_Liberar_Venda) = False Then

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dias Liberar Venda - Empresa."
                        Application.DoEvents()

                        Ds_Dias_Liberar_Venda = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "NR_DIAS_LIBERAR_VENDAS", "TBL_EMPRESAS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")

                    End If

                    Rst_Pendencias = New ADODB.Recordset

                    Rst_Pendencias.ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is used because ADO server-side forward-only cursors
                    ' report RecordCount as -1, and the RecordCount > 0 tests below rely on a real
                    ' count.
                    Rst_Pendencias.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' VERIFICA DUPLICATAS
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Pendências Financeiras."
                    Application.DoEvents()

                    ' The receivables scan only detects; it stops at the first overdue row and
                    ' loads no details.
                    If IsNumeric(Ds_Dias_Liberar_Venda) = True Then

                        With Rst_Pendencias
                            ' State 1 is the ADO open state. The same recordset object is reused
                            ' for every query, so it is closed before each new Open.
                            If .State = 1 Then .Close()

                            Ds_SQL = "SELECT " & Ds_Campo & " " &
                                     "FROM DBO." & Ds_Tabela & " " &
                                     "WHERE " & Ds_Filtro & " AND X_BOLETO_AGRUPADO = 0"

                            Abrir_Recordset(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, Rst_Pendencias, Ds_SQL)

                            Ds_SQL = String.Empty

                            If .RecordCount > 0 Then
                                .MoveFirst()
                                Do While Not .EOF
                                    ' With 5 grace days and a date D, DateDiff(D+5, login) > 0
                                    ' first holds when the login date is D+6. A null date raises
                                    ' an error in CDate, which reaches the outer handler and
                                    ' returns True.
                                    If DateDiff(DateInterval.Day, CDate(.Fields(Ds_Campo).Value).AddDays(CDbl(Ds_Dias_Liberar_Venda)), CDate(Variaveis.Dt_Servidor_Login)) > 0 Then
                                        v_Supera_Limite_Credito = True
                                        Exit Do
                                    End If
                                    .MoveNext()
                                Loop
                            End If
                        End With

                    End If

                    ' VERIFICA CHEQUES
                    If v_Supera_Limite_Credito = False Then

                        ' The cheque scan has its own empty handler, so a failing cheque query
                        ' leaves the flag False instead of returning True from the outer handler.
                        Try
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Pendências Financeiras Cheques."
                            Application.DoEvents()

                            If IsNumeric(Ds_Dias_Liberar_Venda) = True Then

                                With Rst_Pendencias
                                    If .State = 1 Then .Close()

                                    ' No X_BOLETO_AGRUPADO condition is added here, unlike the
                                    ' receivables query.
                                    Ds_SQL = "SELECT " & Ds_Campo & " " &
                                                "FROM DBO.SRE_FINANCEIRO_CHEQUES_RECEBIDOS_ARECEBER " &
                                                "WHERE " & Ds_Filtro

                                    Abrir_Recordset(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, Rst_Pendencias, Ds_SQL)

                                    Ds_SQL = String.Empty

                                    If .RecordCount > 0 Then
                                        .MoveFirst()
                                        Do While Not .EOF
                                            If DateDiff(DateInterval.Day, CDate(.Fields(Ds_Campo).Value).AddDays(CDbl(Ds_Dias_Liberar_Venda)), CDate(Variaveis.Dt_Servidor_Login)) > 0 Then
                                                v_Supera_Limite_Credito = True
                                                Exit Do
                                            End If
                                            .MoveNext()
                                        Loop
                                    End If
                                End With

                            End If

                        Catch

                        End Try

                    End If

                    ' Only when something is overdue are full rows reloaded, first from Ds_Tabela,
                    ' then from the cheque view, with the same date test, to fill the shared list.
                    If v_Supera_Limite_Credito = True Then

                        ' CARREGA PENDÊNCIAS - DUPLICATAS
                        frm_Principal.st_Status.Text = "Aguarde... Carregando Pendências Financeiras."
                        Application.DoEvents()

                        With Rst_Pendencias
                            If .State = 1 Then .Close()

                            Ds_SQL = "SELECT * " &
                                     "FROM DBO." & Ds_Tabela & " " &
                                     "WHERE " & Ds_Filtro & " AND X_BOLETO_AGRUPADO = 0"

                            Abrir_Recordset(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, Rst_Pendencias, Ds_SQL)

                            Ds_SQL = String.Empty

                            If .RecordCount > 0 Then

                                .MoveFirst()

                                ' The list is created fresh only when receivable rows exist; the
                                ' cheque section creates it when it is still Nothing.
                                Variaveis.Lista_Pendencias_Financeiras = New List(Of Pendencias_Financeiras)

                                Do While Not .EOF
                                    If DateDiff(DateInterval.Day, CDate(.Fields(Ds_Campo).Value).AddDays(CDbl(Ds_Dias_Liberar_Venda)), CDate(Variaveis.Dt_Servidor_Login)) > 0 Then

                                        ' Receivable rows with a null document number are left out
                                        ' of both the message text and the list.
                                        If IsDBNull(.Fields("NR_DOCUMENTO").Value) = False Then

                                            Ds_Mensagem = Ds_Mensagem & "Documento: " & Format(CDbl(.Fields("NR_DOCUMENTO").Value), "000000000") & "   " &
                                                                        "Parcela: " & .Fields("NR_PARCELA").Value & "   " &
                                                                        "Data de Vencimento: " & .Fields("DT_VENCIMENTO").Value & "   " &
                                                                        "Valor: " & .Fields("VL_SALDO").Value &
                                                                        vbNewLine

                                            ' The last constructor argument is False for the
                                            ' entity itself and True for rows from other entities,
                                            ' which the group-widened filter can bring in. "CR"
                                            ' marks receivables.
                                            If .Fields("CD_CLIENTE").Value = Cod_Entidade Then

                                                Dim Cod_Entidade_Pendencia As String = .Fields("CD_CLIENTE").Value
                                                Dim Nome_Entidade_Pendencia As String = .Fields("DS_CLIENTE").Value
                                                Dim Numero_Documento_Pendencia As String = Format(CDbl(.Fields("NR_DOCUMENTO").Value), "000000000")
                                                Dim Numero_Parcela_Pendencia As String = .Fields("NR_PARCELA").Value
                                                Dim Dt_Vencimento_Pendencia As Date = .Fields("DT_VENCIMENTO").Value
                                                Dim Vl_Pendencia As Decimal = .Fields("VL_SALDO").Value

                                                Dim Lancamentos_Financeiros As New Pendencias_Financeiras(Cod_Entidade_Pendencia, Nome_Entidade_Pendencia, Numero_Documento_Pendencia, Numero_Parcela_Pendencia, Dt_Vencimento_Pendencia, Vl_Pendencia, "CR", False)
                                                Variaveis.Lista_Pendencias_Financeiras.Add(Lancamentos_Financeiros)

                                            Else

                                                Variaveis.Lista_Pendencias_Financeiras.Add(New Pendencias_Financeiras(.Fields("CD_CLIENTE").Value, .Fields("DS_CLIENTE").Value, Format(CDbl(.Fields("NR_DOCUMENTO").Value), "000000000"), .Fields("NR_PARCELA").Value, .Fields("DT_VENCIMENTO").Value, .Fields("VL_SALDO").Value, "CR", True))

                                            End If

                                        End If

                                    End If
                                    .MoveNext()
                                Loop
                                ' The query parameters (column, grace days, table, filter) are
                                ' stored on the first list entry only.
                                If Variaveis.Lista_Pendencias_Financeiras.Count > 0 Then
                                    Variaveis.Lista_Pendencias_Financeiras(0).Campo = Ds_Campo
                                    Variaveis.Lista_Pendencias_Financeiras(0).Dias_Liberar_Credito = Ds_Dias_Liberar_Venda
                                    Variaveis.Lista_Pendencias_Financeiras(0).Tabela = Ds_Tabela
                                    Variaveis.Lista_Pendencias_Financeiras(0).Filtro = Ds_Filtro
                                End If
                            End If
                        End With

                        ' CARREGA PENDÊNCIAS - CHEQUES
                        frm_Principal.st_Status.Text = "Aguarde... Carregando Pendências Financeiras - Cheques."
                        Application.DoEvents()

                        With Rst_Pendencias
                            If .State = 1 Then .Close()

                            Ds_SQL = $"SELECT * " &
                                $"FROM DBO.SRE_FINANCEIRO_CHEQUES_RECEBIDOS_ARECEBER " &
                                $"WHERE {Ds_Filtro}"

                            Abrir_Recordset(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, Rst_Pendencias, Ds_SQL)

                            Ds_SQL = String.Empty

                            If Variaveis.Lista_Pendencias_Financeiras Is Nothing Then
                                Variaveis.Lista_Pendencias_Financeiras = New List(Of Pendencias_Financeiras)
                            End If

                            If .RecordCount > 0 Then

                                .MoveFirst()

                                Do While Not .EOF
                                    If DateDiff(DateInterval.Day, CDate(.Fields(Ds_Campo).Value).AddDays(CDbl(Ds_Dias_Liberar_Venda)), CDate(Variaveis.Dt_Servidor_Login)) > 0 Then

                                        Ds_Mensagem = Ds_Mensagem & "Documento: " & Format(CDbl(.Fields("NR_DOCUMENTO").Value), "000000000") & "   " &
                                                                    "Parcela: " & .Fields("NR_PARCELA").Value & "   " &
                                                                    "Data de Vencimento: " & .Fields("DT_VENCIMENTO").Value & "   " &
                                                                    "Valor: " & .Fields("VL_SALDO").Value &
                                                                    vbNewLine

                                        ' Cheque entries use "CH". For the entity's own cheques
                                        ' the parcel is fixed at 1; for other entities the row's
                                        ' NR_PARCELA is used.
                                        If .Fields("CD_CLIENTE").Value = Cod_Entidade Then

                                            Dim Cod_Entidade_Pendencia As String = Rst_Pendencias.Fields("CD_CLIENTE").Value
                                            Dim Nome_Entidade_Pendencia As String = Rst_Pendencias.Fields("DS_CLIENTE").Value
                                            Dim Numero_Documento_Pendencia As String = Format(CDbl(Rst_Pendencias.Fields("NR_DOCUMENTO").Value), "000000000")
                                            Dim Numero_Parcela_Pendencia As String = 1
                                            Dim Dt_Vencimento_Pendencia As Date = Rst_Pendencias.Fields("DT_VENCIMENTO").Value
                                            Dim Vl_Pendencia As Decimal = Rst_Pendencias.Fields("VL_SALDO").Value

                                            Dim Lancamentos_Financeiros As New Pendencias_Financeiras(Cod_Entidade_Pendencia, Nome_Entidade_Pendencia, Numero_Documento_Pendencia, Numero_Parcela_Pendencia, Dt_Vencimento_Pendencia, Vl_Pendencia, "CH", False)
                                            Variaveis.Lista_Pendencias_Financeiras.Add(Lancamentos_Financeiros)

                                        Else

                                            Variaveis.Lista_Pendencias_Financeiras.Add(New Pendencias_Financeiras(.Fields("CD_CLIENTE").Value, .Fields("DS_CLIENTE").Value, Format(CDbl(.Fields("NR_DOCUMENTO").Value), "000000000"), .Fields("NR_PARCELA").Value, .Fields("DT_VENCIMENTO").Value, .Fields("VL_SALDO").Value, "CH", True))

                                        End If

                                    End If
                                    .MoveNext()
                                Loop
                                ' The parameters are written to the first entry here only when
                                ' that entry's Entidade is not numeric.
                                If Variaveis.Lista_Pendencias_Financeiras.Count > 0 AndAlso IsNumeric(Variaveis.Lista_Pendencias_Financeiras(0).Entidade) = False Then
                                    Variaveis.Lista_Pendencias_Financeiras(0).Campo = Ds_Campo
                                    Variaveis.Lista_Pendencias_Financeiras(0).Dias_Liberar_Credito = Ds_Dias_Liberar_Venda
                                    Variaveis.Lista_Pendencias_Financeiras(0).Tabela = Ds_Tabela
                                    Variaveis.Lista_Pendencias_Financeiras(0).Filtro = Ds_Filtro
                                End If
                            End If
                        End With

                        With Rst_Pendencias
                            If .State = 1 Then .Close()
                        End With

                        ' The recordset is closed and released before any message or form appears.
                        Rst_Pendencias = Nothing

                        ' The message gives only the grace-day limit. The overdue items themselves
                        ' are shown by the form called next, while the shared list is still
                        ' filled.
                        If X_Exibir_Mensagem = True Then
                            MsgBox("A ENTIDADE POSSUI PENDÊNCIAS FINANCEIRAS." & vbNewLine &
                                   "LIMITE DE DIAS APÓS O VENCIMENTO DE DUPLICATAS: " & Ds_Dias_Liberar_Venda, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            Centra_Pesquisa_Sem_Maximizar(frm_Pendencias_Financeiras)

                        End If

                    End If

                End If

            End If
            Fechar_Recordset(Rst_Pendencias)
            ' The shared list is set to Nothing on every normal exit, so it holds data only
            ' between loading and this point.
            Variaveis.Lista_Pendencias_Financeiras = Nothing
            Return v_Supera_Limite_Credito
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Returns "" for any input whose length is not 13. The first digit chooses which of the
    ''' remaining 12 digits use set A or set B; the last six always use set C. A non-digit first
    ''' character leaves the pattern empty, so no digit characters are produced.
    ''' </summary>
    Public Function EAN13(ByVal Barra As String) As String
        Try
            Dim WCaracter_Start As String
            Dim WCaracter_Centro As String
            Dim WCaracter_Stop As String
            Dim WString As String
            Dim WChecksum As String

            Dim intI As Byte
            Dim Tipo_EAN13 As String
            Dim Item As String

            If Len(Barra) <> 13 Then
                EAN13 = ""
                Exit Function
            End If

            WCaracter_Start = ""
            WCaracter_Centro = ""
            WCaracter_Stop = ""
            WString = ""
            WChecksum = ""
            Tipo_EAN13 = ""
            Item = ""

            ' These are the EAN-13 left-half parity patterns. For example, first digit 1 gives
            ' AABABB for digits 2 to 7.
            If Mid(Barra, 1, 1) = "0" Then
                Tipo_EAN13 = "AAAAAACCCCCC"
            ElseIf Mid(Barra, 1, 1) = "1" Then
                Tipo_EAN13 = "AABABBCCCCCC"
            ElseIf Mid(Barra, 1, 1) = "2" Then
                Tipo_EAN13 = "AABBABCCCCCC"
            ElseIf Mid(Barra, 1, 1) = "3" Then
                Tipo_EAN13 = "AABBBACCCCCC"
            ElseIf Mid(Barra, 1, 1) = "4" Then
                Tipo_EAN13 = "ABAABBCCCCCC"
            ElseIf Mid(Barra, 1, 1) = "5" Then
                Tipo_EAN13 = "ABBAABCCCCCC"
            ElseIf Mid(Barra, 1, 1) = "6" Then
                Tipo_EAN13 = "ABBBAACCCCCC"
            ElseIf Mid(Barra, 1, 1) = "7" Then
                Tipo_EAN13 = "ABABABCCCCCC"
            ElseIf Mid(Barra, 1, 1) = "8" Then
                Tipo_EAN13 = "ABABBACCCCCC"
            ElseIf Mid(Barra, 1, 1) = "9" Then
                Tipo_EAN13 = "ABBABACCCCCC"
            End If

            ' The first digit becomes a character offset by 35, so "0" gives "#" and "9" gives
            ' ",".
            WCaracter_Start = Chr(Val(Left(Barra, 1)) + 35)
            WCaracter_Centro = "-"
            WCaracter_Stop = "!"

            WString = Mid$(Barra, 2, 12)
            ' Each digit is shifted by its set: A gives "0".."9", B gives "A".."J", C gives
            ' "a".."j". Val returns 0 for a non-digit, so such a character encodes as 0.
            For intI = 1 To 12
                Item = Mid(Tipo_EAN13, intI, 1)

                If Item = "A" Then
                    WChecksum = WChecksum + Chr(Val(Mid(WString, intI, 1)) + 48)
                ElseIf Item = "B" Then
                    WChecksum = WChecksum + Chr(Val(Mid(WString, intI, 1)) + 65)
                ElseIf Item = "C" Then
                    WChecksum = WChecksum + Chr(Val(Mid(WString, intI, 1)) + 97)
                End If

            Next intI

            ' The six left characters and six right characters are split by "-", and "!" is placed
            ' after the start character and at the end. Mid with length 12 from position 7 simply
            ' takes the remaining six characters.
            EAN13 = WCaracter_Start + WCaracter_Stop + Mid(WChecksum, 1, 6) + WCaracter_Centro + Mid(WChecksum, 7, 12) + WCaracter_Stop
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
            EAN13 = ""
        End Try
    End Function

    ''' <summary>
    ''' Positions are counted from the left, starting at 1. Example "12": position 2 adds 2 to Pares
    ''' and position 1 adds 1 to Impares. That gives 1*9 + 2*7 = 23, and the function returns "3".
    ''' An empty string returns "0"; a non-digit character fails the Integer conversion and also
    ''' returns "0" through the handler.
    ''' </summary>
    Public Function EAN13_DV(ByVal Cod_Barra As String) As String
        Try
            Dim X As Integer
            Dim Impares As Integer : Impares = 0
            Dim Pares As Integer : Pares = 0

            X = CInt(Len(Cod_Barra))
            ' The loop runs from the last character back to the first, but parity depends only on
            ' the position, so the order does not change the sums.
            Do While X >= 1
                'Codigos da posicao par, multiplica por 7
                If (X Mod 2) = 0 Then
                    Pares += Mid(Cod_Barra, X, 1)
                    'Codigos da posicao impar, multiplica por 9
                Else
                    Impares += Mid(Cod_Barra, X, 1)
                End If
                X -= 1
            Loop
            Impares *= 9
            Pares *= 7

            Dim Soma As Integer : Soma = Impares + Pares

            X = 0 : Impares = 0 : Pares = 0

            'Pega o ultimo numero da soma
            EAN13_DV = Microsoft.VisualBasic.Right(Soma, 1)
        Catch e As Exception
            Call Trata_Erros(e.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
            EAN13_DV = 0
        End Try
    End Function

End Module
