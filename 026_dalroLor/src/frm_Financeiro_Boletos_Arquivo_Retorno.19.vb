' Imports a bank return file in the 400-column layout for the convênio typed on the form, one line
' at a time, into the per-user temporary table TMP_FINANCEIRO_BOLETOS_RETORNO, then reloads the
' grid. Ler_Retorno_BB first checks the convênio field and the length of the first line, and reads
' the bank code, the low-date type and the generation flag stored for the convênio. It then clears
' the user's earlier temporary rows. A header line starting with "02" must carry the convênio's
' bank code. Each detail line starting with "7" is matched against a receivable parcel, sliced
' into dates and amounts and inserted as one row, with occurrence texts coming from a
' jalneMex.Boleto built over a jalneMex.Conexao that carries the main form's session state.
Imports System.Runtime.InteropServices.Marshal
Imports System.IO
Imports System.Data.SqlClient
Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ds_Arquivo is the path of the return file; nothing is returned, and every problem is
    ''' reported by message box or through Trata_Erros in the Catch.
    ''' </summary>
    Public Sub Ler_Retorno_BB(ByVal Ds_Arquivo As String)
        '//////////////////////////////////////////
        'CONVÊNIO DE OITO DÍGITOS
        '//////////////////////////////////////////
        'REGISTRO TIPO 0
        '//////////////////////////////////////////
        'Posição	Conteúdo
        '01-01	"0" 
        '02-02	Indicação do tipo de operação
        '03-03	Indicação do tipo de serviço
        '04-04	Zeros
        '05-09	Código do cedente
        '10-10	Dígito do código do cedente
        '11-16	Agência do cedente
        '17-19	Conta do cedente
        '20-20	Dígito da conta do cedente
        '21-30	Brancos
        '31-46	Nome do cedente
        '47-76	Nome do banco
        '77-93	Data de geração e Nº sequencial do arquivo
        '94-400	Brancos
        'TIPO DE REGISTRO 7
        '///////////////////////////////////////////
        'POSIÇÃO 18/19
        'Referente: Zeros 
        '///////////////////////////////////////////
        'POSIÇÃO 20/25
        'Referente: Conta para cobrança na carteira ou n°convênio

        'Busca a Data de Baixa Cadastrada NO Convenio.
        '/////////////////////////////////////////////

        Dim DDDD_Pagamento As String, MMMM_Pagamento As String, AAAA_Pagamento As String, DDDD_Credito As String, MMMM_Credito As String, AAAA_Credito As String
        Dim Nr_Lancamento As String
        Dim Cd_Nota As String, Cd_Cliente As String
        Dim Nr_Parcela As String
        Dim Valor_Despesas_Desconto As String
        Dim Valor_Titulo As String, Valor_Pago As String, Valor_Liquido As String, Valor_Juro_Multa As String, Valor_Desconto As String
        Dim Valor_Original_Agrupado As String
        Dim Ocorrencia As String, Complemento_Ocorrencia As String
        ' Despite its name, Histórico carries the parcel's VL_SALDO read from the database, and a
        ' non-numeric value in it later marks the line as not located.
        Dim Histórico As String
        Dim rst_CR As ADODB.Recordset
        Dim s_CR As String
        ' Atualizou is 1 when a parcel with a numeric balance was found for the line and 0
        ' otherwise; it is written to X_LOCALIZADO.
        Dim Atualizou As Long
        Dim X_Descontado As Long
        ' Data receives positions 117-124 with dashes and slashes stripped and is stored in
        ' NR_DOCUMENTO as a number, not as a date.
        Dim Data As String
        Dim Nr_Boleto As String
        Dim Obs_Ocorrencia_1 As String, Obs_Ocorrencia_2 As String, Obs_Ocorrencia_3 As String, Obs_Ocorrencia_4 As String
        ' Each status update is followed by Application.DoEvents so the status bar repaints while
        ' this long synchronous import runs on the UI thread.
        Frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()
        ' The convênio code is later concatenated straight into several WHERE clauses, so it has
        ' to be numeric before any query is built.
        If Not IsNumeric(txt_Convenio.Text) Then
            Call Provider_Erro(Frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If
        ' Verifica_ErrorProvider is given the whole form, so any pending validation error on it,
        ' not only the convênio one, blocks the import.
        If Verifica_ErrorProvider(Me, Frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(Frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If
        ' The first line is read here only to check its length; the loop below starts from this
        ' same line, so a header in it is also handled there.
        Dim Ler = System.IO.File.OpenText(Ds_Arquivo)
        Dim x_retorno = Ler.ReadLine()
        ' A first line shorter than 400 characters, including an empty file where ReadLine returns
        ' Nothing and Len gives 0, stops the import before any table is touched.
        If Len(x_retorno) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" + vbCrLf + "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." + vbCrLf + "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Ler.Close()
            Ler = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If
        DDDD_Pagamento = "" : MMMM_Pagamento = "" : AAAA_Pagamento = ""
        DDDD_Credito = "" : MMMM_Credito = "" : AAAA_Credito = ""
        rst_CR = New ADODB.Recordset
        Nr_Lancamento = "" : Cd_Nota = "" : Cd_Cliente = "" : Nr_Parcela = ""
        Valor_Juro_Multa = "" : Valor_Desconto = "" : Histórico = "" : Valor_Pago = "" : Valor_Liquido = "" : Valor_Despesas_Desconto = "" : Valor_Titulo = ""
        Ocorrencia = "" : Complemento_Ocorrencia = ""
        Obs_Ocorrencia_1 = "" : Obs_Ocorrencia_2 = "" : Obs_Ocorrencia_3 = "" : Obs_Ocorrencia_4 = ""
        Atualizou = 0 : X_Descontado = 0
        Data = "" : Nr_Boleto = "" : Valor_Original_Agrupado = ""

        ' oBoleto copies the main form's user, period, connection, database credentials and UI
        ' controls so that jalneMex.Boleto works in the same session; oRetorno is used here only
        ' for the two occurrence lookups.
        Dim oBoleto As New jalneMex.Conexao

        oBoleto.Ds_Usuario = Frm_Principal.st_Usuario.Text
        oBoleto.Ds_Periodo = Frm_Principal.st_Periodo.Text
        oBoleto.Ds_UF = Frm_Principal.st_UF.Text
        oBoleto.st_Status_Principal = Frm_Principal.st_Status
        oBoleto.Tag_Exportacao = ""
        oBoleto.frm_Pai_Principal = Frm_Principal
        oBoleto.CnBanco_Principal = ConexaoBd.CnBanco
        oBoleto.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
        oBoleto.Codigo_Filial_Principal = Variaveis.Codigo_Filial
        oBoleto.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
        oBoleto.ErrorProvider_Principal = Frm_Principal.ErrorProvider
        oBoleto.img_Menus_Principal = Frm_Principal.img_Menus
        oBoleto.sta_Menu_Principal = Frm_Principal.sta_Menu
        oBoleto.Loading_Principal = Frm_Principal.Loading
        oBoleto.User_DB_Principal = ConexaoBd.User_DB
        oBoleto.Senha_DB_Principal = ConexaoBd.Senha_DB
        oBoleto.Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
        oBoleto.Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
        oBoleto.frm_Chamou_Principal = Variaveis.frm_Chamou

        Dim oRetorno As New jalneMex.Boleto(oBoleto)

        Frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()
        ' Val turns a missing or non-numeric NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO into 0, which
        ' takes the same branch as any value other than 2 when the credit date is sliced.
        Dim Tipo_Data_Baixa As Long = Val(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " + Me.txt_Convenio.Text, "", ""))
        Frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()
        ' NR_BANCO is later compared as text with three characters of the header, so it only
        ' matches when stored with the same digits and padding, for example '001' and not '1'.
        Dim Cod_Bacen As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " + Me.txt_Convenio.Text, "", "")
        Frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Geração do Arquivo."
        Application.DoEvents()
        ' X_GERANOSSONUMERO is kept as a string and passed to CBool on every detail line; text
        ' that is neither numeric nor True/False throws there and ends in the Catch.
        Dim Tipo_Remessa As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_GERANOSSONUMERO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " + Me.txt_Convenio.Text, "", "")
        ' This exit happens before the wait cursor is set, so only the reader needs closing.
        If Not IsNumeric(Cod_Bacen) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Ler.Close()
            Me.txt_Convenio.Focus()
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Try
            Frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            ' Only rows of the current user are removed, so several users can share the temporary
            ' table, and each import replaces the same user's previous result.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)
            ' Every line is read, but only header lines starting with '02' and detail lines
            ' starting with '7' are acted on; other record types pass straight to the next
            ' ReadLine.
            While x_retorno IsNot Nothing
                Cd_Nota = ""
                ' X_Boleto_Agrupado_CR is a form-level field, reset on each line so a grouped flag
                ' from the previous parcel is not carried into the next insert.
                X_Boleto_Agrupado_CR = 0
                ' '02' is record type 0 with operation 2; its positions 77-79 hold the bank code
                ' that must equal the convênio's Bacen code.
                If Mid$(x_retorno, 1, 2) = "02" Then
                    Cod_Banco_Arquivo = Mid$(x_retorno, 77, 3)
                    If Cod_Banco_Arquivo <> Cod_Bacen Then
                        ' The message shows positions 80-94 of the header; because this exit is
                        ' inside the Try with no Finally, the reader and cursor are restored by
                        ' hand.
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." + vbCrLf + vbCrLf + "Banco do Arquivo Retorno: " + Mid$(x_retorno, 80, 15), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Ler.Close()
                        Me.Cursor = Cursors.Default
                        Me.txt_Convenio.Focus()
                        Exit Sub
                    End If
                End If

                If Mid(x_retorno, 1, 1) = "7" Then
                    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
                    'Posição    Conteúdo
                    '01 - 01    Código do registro
                    '02 - 26    Zeros
                    '27 - 38    Número do boleto
                    '39 - 57    Brancos
                    '58 - 58    Código da carteira
                    '59 - 60    Código de ocorrência
                    '61 - 70    Data da ocorrência
                    '71 - 80    Número do(s) documento(s) de cobrança
                    '81 - 86    Data de vencimento do(s) título(s)
                    '87 - 99    Valor do(s) título(s)
                    '101 - 113    Valor tarifa/custas
                    '114 - 126    Outras despesas/custas
                    '127 - 139    Juros de mora
                    '140 - 146    Outros créditos
                    '154 - 160    Data do crédito
                    '177 - 187    Valor pago pelo sacado
                    '////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
                    '/////////////
                    'Dia Pagamento
                    DDDD_Pagamento = Mid$(x_retorno, 147, 2)
                    '/////////////
                    'Mês Apagamento
                    MMMM_Pagamento = Mid$(x_retorno, 149, 2)
                    '/////////////
                    'Ano Pagamento
                    AAAA_Pagamento = Mid$(x_retorno, 151, 2)
                    ' With Tipo_Data_Baixa 2 the credit date comes from 176-181, otherwise from
                    ' 111-116; both are two-digit day, month and year, and a year of '00' later
                    ' stores NULL.
                    If Tipo_Data_Baixa = 2 Then
                        DDDD_Credito = Mid$(x_retorno, 176, 2)
                        MMMM_Credito = Mid$(x_retorno, 178, 2)
                        AAAA_Credito = Mid$(x_retorno, 180, 2)
                    Else
                        DDDD_Credito = Mid$(x_retorno, 111, 2)
                        MMMM_Credito = Mid$(x_retorno, 113, 2)
                        AAAA_Credito = Mid$(x_retorno, 115, 2)
                    End If
                    '///////////////////////////////////////////////
                    'Número do Bloqueto / Nr_Lancamento
                    'Posição                            Conteúdo
                    '03/07	Brancos OU CD_CONVENIO (6 Dígitos)
                    '08 / 12	Numero da Prestação (02)										OU		PRESTACAO (5)
                    '13 / 26 OU 33	Numero do Título Cedido pela Empesa (14)					OU		LANCAMENTO
                    '////////////////////////////////////////////////
                    'Verifica Tipo de Carteira se é 6 Digitos ou 7

                    If Len(Trim(Mid$(x_retorno, 39, 18))) = 14 Then
                        'Carteira de 6 Digitos
                        Nr_Lancamento = Mid$(x_retorno, 41, 6)
                        ' Here the 18 characters at 39-56 trimmed to exactly 14, so launch and
                        ' parcel are six digits each, at 41-46 and 47-52.
                        Nr_Parcela = Mid$(x_retorno, 47, 6)
                    Else
                        'Carteira de 7 Digitos
                        Nr_Lancamento = Mid$(x_retorno, 41, 7)
                        ' Any other trimmed length uses seven digits each; these slices may not be
                        ' numeric, which decides below whether the parcel is searched by launch or
                        ' by nosso número.
                        Nr_Parcela = Mid$(x_retorno, 48, 7)
                    End If

                    '////////////////////////////////////////////////////
                    'Códigos de ocorrências
                    '01- Liquidação normal
                    '09- Liquidação em cartório
                    '17- Liquidação após baixa ou Pagamento em Cheque
                    '06- Liquidação normal
                    '15- Liquidação em cartório
                    '05 – Liquidação posterior
                    '22- Transferência entre clientes
                    '24 –Transferência de 22
                    '///////////////////////////////
                    Ocorrencia = oRetorno.Get_Ocorrencia_BB(CLng(Mid$(x_retorno, 109, 2)))
                    ' The occurrence code at 109-110 and the motive at 87-88 go through CLng, so
                    ' blanks or letters there throw and end the whole import in the Catch.
                    Complemento_Ocorrencia = oRetorno.Get_Motivo_Ocorrencia_BB(CLng(Mid$(x_retorno, 87, 2)), Mid$(x_retorno, 109, 2))

                    Frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " + Nr_Lancamento + " ]"
                    Application.DoEvents()
                    With rst_CR
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' A client-side cursor makes RecordCount return the real row count tested
                        ' below; a server-side forward-only cursor reports -1.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' When CBool(Tipo_Remessa) is False, a numeric launch is looked up by
                        ' launch, parcel and convênio; otherwise, or when the launch is not
                        ' numeric, the parcel is found by nosso número and convênio.
                        If Not CBool(Tipo_Remessa) Then
                            If IsNumeric(Nr_Lancamento) Then
                                s_CR = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                       "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                       "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                       "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                       "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Numero_Sql(Nr_Lancamento) & ") AND (NR_PARCELA = " & Numero_Sql(Nr_Parcela) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & Me.txt_Convenio.Text & ")"
                            Else
                                ' The nosso número is positions 64-80 with every occurrence of the
                                ' seven characters at 32-38 removed, or 0 when 77-80 are blank;
                                ' for example 64-80 '12345670000000123' with 32-38 '1234567' gives
                                ' '0000000123'.
                                s_CR = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                       "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                       "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                       "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                       "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & If(Trim(Mid$(x_retorno, 77, 4)) = "", "0", Numero_Sql(Replace(Mid$(x_retorno, 64, 17), Mid$(x_retorno, 32, 7), ""))) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & Me.txt_Convenio.Text & ")"
                            End If
                        Else
                            ' Same nosso número derivation as the non-numeric branch above.
                            s_CR = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                   "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                   "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                   "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                   "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & If(Trim(Mid$(x_retorno, 77, 4)) = "", "0", Numero_Sql(Replace(Mid$(x_retorno, 64, 17), Mid$(x_retorno, 32, 7), ""))) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & Me.txt_Convenio.Text & ")"
                        End If
                        ' Only the first returned row is read below; any further matches are
                        ' ignored.
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_CR, s_CR)
                        s_CR = String.Empty
                        If .RecordCount > 0 Then
                            If Not CBool(Tipo_Remessa) Then
                                'Vai atualizar o Nosso Número
                                Frm_Principal.st_Status.Text = "Aguarde... Atualizando Nosso Número [ " + Nr_Lancamento + " ]"
                                Application.DoEvents()
                                ' The bank's number at 63-73 is written back to the matched
                                ' parcel, keyed by the launch and parcel read from the database,
                                ' or 0 when that field is blank.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET NR_NOSSO_NUMERO = " & If(Trim(Mid$(x_retorno, 63, 11)) = "", "0", Numero_Sql(Mid$(x_retorno, 63, 11))) & " WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Numero_Sql(CStr(.Fields("CD_LANCAMENTO").Value)) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Numero_Sql(CStr(.Fields("NR_PARCELA").Value)) & ")")
                                Nr_Boleto = IIf(Trim(Mid$(x_retorno, 63, 11)) = "", 0, Mid$(x_retorno, 63, 11))
                            Else
                                ' Here the nosso número already stored for the parcel becomes the
                                ' boleto number.
                                Nr_Boleto = .Fields("NR_NOSSO_NUMERO").Value
                            End If
                            ' The launch is replaced with the database value, which matters when
                            ' the parcel was found by nosso número and the sliced launch was not
                            ' numeric.
                            Nr_Lancamento = .Fields("CD_LANCAMENTO").Value

                            If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                                Cd_Nota = .Fields("CD_NOTA_FATURAMENTO").Value
                            End If

                            Cd_Cliente = .Fields("CD_CLIENTE").Value
                            Valor_Original_Agrupado = If(IsDBNull(.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), "0", .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)
                            Histórico = .Fields("VL_SALDO").Value
                            Nr_Parcela = .Fields("NR_PARCELA").Value
                            If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                X_Boleto_Agrupado_CR = 1
                            End If
                        Else
                            ' With no match, the identifying values fall to empty or zero, and the
                            ' empty balance below marks the line as not located.
                            Histórico = ""
                            Nr_Boleto = "" : Valor_Original_Agrupado = ""
                            Nr_Lancamento = 0
                            Nr_Parcela = 0
                        End If
                        .Close()
                    End With
                    ' A non-numeric balance, including the empty one set when no parcel matched,
                    ' zeroes client, parcel and balance and stores X_LOCALIZADO 0; the row is
                    ' still inserted.
                    If Not IsNumeric(Histórico) Then
                        Histórico = 0
                        Cd_Cliente = 0
                        Atualizou = 0
                        Nr_Parcela = 0
                    Else
                        Atualizou = 1
                    End If
                    '////////////////////////
                    'Valor do Título
                    Valor_Titulo = Mid$(x_retorno, 153, 11) & "," & Mid$(x_retorno, 164, 2)
                    '////////////////////////
                    'Valor Pago, Valor Líquido, Juros/Multa, Desconto e Despesas
                    Valor_Pago = Mid$(x_retorno, 254, 11) & "," & Mid$(x_retorno, 265, 2)
                    ' Each amount joins an integer part and two decimal digits with a comma, e.g.
                    ' '00000001234' and '56' give '00000001234,56', which CDbl reads as 1234.56
                    ' under a comma-decimal culture; the INSERT turns it back into '1234.56'. This
                    ' value from 241-253 is stored in VL_DESCONTO.
                    Valor_Liquido = Mid$(x_retorno, 241, 11) & "," & Mid$(x_retorno, 252, 2)
                    ' The values at 267-279 and 280-292 are added below into one sum that fills
                    ' VL_JURO.
                    Valor_Juro_Multa = Mid$(x_retorno, 267, 11) & "," & Mid$(x_retorno, 278, 2)
                    Valor_Desconto = Mid$(x_retorno, 280, 11) & "," & Mid$(x_retorno, 291, 2)
                    ' Expenses use a shorter field, five integer plus two decimal digits at
                    ' 182-188.
                    Valor_Despesas_Desconto = Mid$(x_retorno, 182, 5) & "," & Mid$(x_retorno, 187, 2)
                    ' Assigning the Double sum back to a String keeps it in culture format, so the
                    ' later CDbl and comma-to-dot replace still work.
                    Valor_Juro_Multa = CDbl(Valor_Juro_Multa) + CDbl(Valor_Desconto)
                    If Valor_Pago <= 0 Then Valor_Pago = Valor_Titulo
                    ' From here Valor_Pago holds the title value; only the occurrence rules below
                    ' change what is stored in VL_PAGO.
                    Valor_Pago = Valor_Titulo
                    ' An absent or NULL invoice number becomes 0 so the INSERT gets a numeric
                    ' literal.
                    If Not IsNumeric(Cd_Nota) Then
                        Cd_Nota = 0
                    End If
                    ' Occurrence '03' stores a zero paid value; the Select Case further down
                    ' repeats this and adds occurrence '72' with motive '00'.
                    If Mid$(x_retorno, 109, 2) = "03" Then
                        Valor_Pago = "0,00"
                    End If
                    ' A '4' at position 81 sets X_DESCONTADO to 1 for the row.
                    If Mid$(x_retorno, 81, 1) = "4" Then
                        X_Descontado = 1
                        If Valor_Pago <= 0 Then Valor_Pago = Valor_Titulo
                    Else
                        X_Descontado = 0
                    End If
                    ' Eight characters at 117-124 minus dashes and slashes become the document
                    ' number; leftover non-digits give 0, and a blank field gives '', which the
                    ' INSERT also writes as 0.
                    If Trim(Mid$(x_retorno, 117, 8)) <> "" Then
                        Data = Replace(Mid$(x_retorno, 117, 8), "-", "")
                        Data = Replace(Data, "/", "")
                        If Not IsNumeric(Data) Then Data = 0
                    Else
                        Data = ""
                    End If

                    ' Case '72' zeroes the paid value only when the motive at 87-88 is '00'; other
                    ' motives keep the title value.
                    Select Case Trim(Mid$(x_retorno, 109, 2))
                        Case "03"
                            Valor_Pago = "0"
                        Case "72"
                            If Trim(Mid$(x_retorno, 87, 2)) = "00" Then
                                Valor_Pago = "0"
                            End If
                    End Select
                    ' The label is only ever set to 'Sim' here, so after one grouped parcel it
                    ' stays 'Sim' for the rest of the file.
                    If X_Boleto_Agrupado_CR = 1 Then
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If
                    ' A blank grouped value, such as the empty one from an unmatched line, becomes
                    ' '0' so CDbl in the INSERT does not throw.
                    If Not IsNumeric(Valor_Original_Agrupado) Then Valor_Original_Agrupado = "0"

                    Frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid$(x_retorno, 117, 10) & " ]"
                    Application.DoEvents()
                    ' One row per detail line: text fields double their single quotes, and numbers
                    ' pass through CDbl and a comma-to-dot replace. Each date is year, month and
                    ' day concatenated and converted with style 102, or NULL when its two-digit
                    ' year is '00'. The date from 147-152 fills DT_VENCIMENTO, and the occurrence
                    ' code fills CD_RETORNO_BANCO.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO,                  CD_LANCAMENTO,          X_BOLETO_AGRUPADO,            NR_PARCELA,         CD_NOTA_FATURAMENTO,                     CD_CLIENTE,          CD_USUARIO,             CD_RETORNO_BANCO,              NR_DOCUMENTO,                                            " & _
                                                  "DS_IDENTIFICACAO_TITULO,          NR_NOSSO_NUMERO,         DT_VENCIMENTO,                                                                                                        DT_CREDITO,                                                               VL_DESPESAS,                            VL_TITULO,                            VL_PAGO,                                VL_DESCONTO,                            VL_JURO,                             VL_SALDO,                                  X_DESCONTADO,          X_LOCALIZADO,           DS_IDENTIFICACAO_OCORRENCIA,           " & _
                                                  "DS_MOTIVO_OCORRENCIA_HUM,           DS_MOTIVO_OCORRENCIA_DOIS,           DS_MOTIVO_OCORRENCIA_TRES,           DS_MOTIVO_OCORRENCIA_QUATRO,           DS_MOTIVO_OCORRENCIA_CINCO)" & _
                                                  "VALUES                                         (" & Replace(CStr(CDbl(Valor_Original_Agrupado)), ",", ".") & ", " & Nr_Lancamento & ", " & X_Boleto_Agrupado_CR & ", " & Nr_Parcela & ", " & Cd_Nota & ", " & Cd_Cliente & ", " & Variaveis.Codigo_Usuario & ", " & CLng(Mid$(x_retorno, 109, 2)) & ", " & _
                                                  IIf(Trim(Data) <> "", Data, 0) & ", '" & Replace(Mid$(x_retorno, 127, 20), "'", "''") & "', '" & Replace(Nr_Boleto, "'", "''") & "', " & IIf(Trim(AAAA_Pagamento) <> "00", " CONVERT(DATETIME, '" + Replace(AAAA_Pagamento + MMMM_Pagamento + DDDD_Pagamento, "'", "''") + "', 102), ", "NULL,") & IIf(Trim(AAAA_Credito) <> "00", " CONVERT(DATETIME, '" + Replace(AAAA_Credito + MMMM_Credito + DDDD_Credito, "'", "''") + "', 102), ", "NULL,") & Replace(CStr(CDbl(Valor_Despesas_Desconto)), ",", ".") & ", " & Replace(CStr(CDbl(Valor_Titulo)), ",", ".") & ", " & Replace(CStr(CDbl(Valor_Pago)), ",", ".") & ", " & Replace(CStr(CDbl(Valor_Liquido)), ",", ".") & ", " & Replace(CStr(CDbl(Valor_Juro_Multa)), ",", ".") & ", " & Replace(CStr(CDbl(Histórico)), ",", ".") & ", " & X_Descontado & ", '" & Atualizou & "', '" & Replace(Ocorrencia, "'", "''") & "', '" & Replace(Complemento_Ocorrencia, "'", "''") & "', '" & Obs_Ocorrencia_1 & "', '" & Obs_Ocorrencia_2 & "', '" & Obs_Ocorrencia_3 & "', '" & Obs_Ocorrencia_4 & "')")
                End If
                ' ReadLine returns Nothing at end of file, which ends the loop.
                x_retorno = Ler.ReadLine()
            End While
            Me.Cursor = Cursors.Default
            Ler.Close()
            ' Carrega_Grid runs only after the whole file was processed without error; the early
            ' exits and the Catch skip it.
            Call Carrega_Grid()
            rst_CR = Nothing
            Frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On any error the reader is closed and the cursor restored, but rows already inserted
            ' and nosso número updates already written remain in the database.
            Ler.Close()
            Me.Cursor = Cursors.Default
            Trata_Erros(ex.Message & vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
