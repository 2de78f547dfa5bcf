' Imports a bank return file of 400-character lines into the temporary table
' TMP_FINANCEIRO_BOLETOS_RETORNO for the current user, then calls Carrega_Grid.
' Ler_Retorno_Sicredi first checks the agreement code and the length of the first line. It looks
' up the agreement's bank code and credit-date mode, then clears this user's temporary rows. It
' loads every line into a list of Retorno_Boleto, flagging fee records, and walks the list sorted
' by X_Despesas. The header line is checked against the agreement's bank, and each detail line is
' matched to a receivable installment, parsed and either inserted or merged as a fee into a row
' already inserted. The form-level values X_Boleto_Agrupado_CR, Cod_Banco_Arquivo and
' X_Lancar_Tarfica_Desconto are read or written along the way.
Imports System.IO
Imports ADODB

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits Form


    ''' <summary>
    ''' Ds_Arquivo is the path of the return file; the agreement in txt_Convenio must be numeric
    ''' because it is concatenated unquoted into every lookup and query below.
    ''' </summary>
    Public Sub Ler_Retorno_Sicredi(Ds_Arquivo As String)
        Dim Linha_Arquivo As String

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        'verificar campos obrigatorios ====================
        If Not IsNumeric(txt_Convenio.Text) Then
            ' Only flags the field; the ErrorProvider check right after is what stops the import.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If
        '================================================== 

        'pegar o registro inteiro que esta na linha do boleto =========
        Dim Arquivo As StreamReader = System.IO.File.OpenText(Ds_Arquivo)
        ' Only the first line is read here to test the layout; the same variable then seeds the
        ' read loop, so this line is not read twice.
        Linha_Arquivo = Arquivo.ReadLine()

        ' Len of Nothing is 0, so an empty file also lands here and is rejected as a wrong layout.
        If Len(Linha_Arquivo) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" & vbNewLine &
                   "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbNewLine &
                   "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Arquivo.Close()
            Arquivo = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If

        Dim Dia As String = ""
        Dim Mes As String = ""
        Dim Ano As String = ""
        Dim Ds_Dia_Baixa As String = ""
        Dim Ds_Mes_Baixa As String = ""
        Dim Ds_Ano_Baixa As String = ""
        Dim Rs_Tit As New Recordset
        Dim Ds_Sql As String
        Dim Ds_Numero_Titulo As String = ""
        Dim Ds_Nota_Faturamento As String = ""
        Dim Ds_Codigo_Cliente As String = ""
        Dim Parcela_Retorno As String = ""
        Dim Ds_Ocorrencia_Movimentacao As String = ""
        Dim Ocorrencia_Motivo_Um As String = ""
        Dim Ocorrencia_Motivo_Dois As String = ""
        Dim Ocorrencia_Motivo_Tres As String = ""
        Dim Ocorrencia_Motivo_Quatro As String = ""
        Dim Ocorrencia_Motivo_Cinco As String = ""
        Dim X_Localizado As Long = 0
        Dim Vl_Saldo_Titulo_Par As String = "0"
        Dim Vl_Juros_Convenio As String = "0"
        Dim Vl_Despesas_Arquivo As String = "0"
        Dim Vl_Pago_Arquivo As String = "0"
        Dim Vl_Desconto_Arquivo As String = "0"
        Dim Vl_Tarifa_Arquivo As String = "0"
        Dim Valor_Cobrado_Cartorio As String = "0"
        Dim Vl_Titulo_Arquivo As String = "0"
        Dim Achou_Tarifa As Boolean = False
        Dim Ocorrencia_Dia As String = "0"
        Dim Vl_Parcela_Original_Titulo_Agrupado As String = ""

        ' Copies the main form's connection, credentials, company, user and UI handles into the
        ' library connection object that Boleto needs to translate occurrence and reason codes.
        Dim Conexao_Arquivos As New jalneMex.Conexao
        Conexao_Arquivos.Ds_Usuario = frm_Principal.st_Usuario.Text
        Conexao_Arquivos.Ds_Periodo = frm_Principal.st_Periodo.Text
        Conexao_Arquivos.Ds_UF = frm_Principal.st_UF.Text
        Conexao_Arquivos.st_Status_Principal = frm_Principal.st_Status
        Conexao_Arquivos.Tag_Exportacao = ""
        Conexao_Arquivos.frm_Pai_Principal = frm_Principal
        Conexao_Arquivos.CnBanco_Principal = CnBanco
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
        Conexao_Arquivos.frm_Chamou_Principal = frm_Chamou

        Dim Boleto_Arquivos As New jalneMex.Boleto(Conexao_Arquivos)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()

        ' Val turns an empty or non-numeric lookup result into 0, so only a configured value of 1
        ' selects the alternate credit-date positions further down.
        Dim Codigo_Retorno_Banco_CR As Long = Val(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()

        ' The bank code is kept as a string because it is compared as text with the three
        ' characters at position 77 of the header line.
        Dim Codigo_Bacen_Convenio As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        ' Checked before the Try and before the temporary table is cleared, so a misconfigured
        ' agreement leaves earlier imported rows untouched.
        If Not IsNumeric(Codigo_Bacen_Convenio) Then
            MsgBox("O Código Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Arquivo.Close()
            txt_Convenio.Focus()
            Exit Sub
        End If


        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()


            ' Only rows of the current user are removed, so other users' pending imports in the
            ' shared temporary table survive.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

            'cria uma lista
            Dim books As New List(Of Retorno_Boleto)

            Dim CodRegistro As String
            Dim DsOcorrencia As String

            ' The whole file is buffered into the list before anything is written, so the later
            ' sort can reorder records across the file.
            While Not Linha_Arquivo Is Nothing

                Achou_Tarifa = False
                'ler linha 1
                'pegar registro 109, 2 que identifica a ocorrencia e limpar essas linhas
                CodRegistro = Mid(Linha_Arquivo, 109, 2)

                ' Positions 109-110 hold the occurrence code and 319-320 its reason; code 28 with
                ' one of the listed reasons marks the line as a fee record, passed as True to
                ' Retorno_Boleto.
                If CodRegistro = "28" Then
                    DsOcorrencia = Mid(Linha_Arquivo, 319, 2)
                    Select Case DsOcorrencia
                        Case "03", "04", "08", "A9", "B1", "B2", "B3", "F5", "E1", "S4", "S5"

                            books.Add(New Retorno_Boleto(True, Linha_Arquivo))
                            Achou_Tarifa = True

                    End Select

                End If

                ' Every line, including the header and any trailer, goes into the list; lines that
                ' are not fee records are stored with False.
                If Not Achou_Tarifa Then

                    books.Add(New Retorno_Boleto(False, Linha_Arquivo))

                End If

                ' ReadLine returns Nothing at end of file, which ends the loop.
                Linha_Arquivo = Arquivo.ReadLine()

            End While

            'vamos ordenar a lista pela X_Despesas
            Dim sortedBooks = From p In books
                              Order By p.X_Despesas

            'passar por cada registro da lista
            Me.Cursor = Cursors.WaitCursor

            ' The UPDATE branch further down needs a row for the same nosso número already
            ' inserted earlier in this loop, so this sort order decides whether a fee record
            ' merges into its payment row or becomes a row of its own.
            For Each Registro In sortedBooks

                Linha_Arquivo = Registro.Dados
                Ds_Nota_Faturamento = ""
                ' Reset per record so a grouped flag or invoice number from the previous line does
                ' not carry into this one.
                X_Boleto_Agrupado_CR = 0

                'pegar cod do banco
                If Mid(Linha_Arquivo, 1, 2) = "02" Then
                    ' Positions 77-79 of the header carry the bank code; on a mismatch the import
                    ' stops mid-loop, keeping any rows already inserted.
                    Cod_Banco_Arquivo = Mid(Linha_Arquivo, 77, 3)

                    If Not Cod_Banco_Arquivo = Codigo_Bacen_Convenio Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbNewLine & vbNewLine &
                               "Banco do Arquivo Retorno: " & Mid(Linha_Arquivo, 80, 15), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Me.Cursor = Cursors.Default
                        Arquivo.Close()
                        txt_Convenio.Focus()
                        Exit Sub
                    End If

                End If

                'pegar informações necessárias
                If Mid(Linha_Arquivo, 1, 1) = "1" Then

                    ' Due date as DDMMYY from positions 147-152, later joined year-month-day for
                    ' the INSERT.
                    Dia = Mid(Linha_Arquivo, 147, 2)
                    Mes = Mid(Linha_Arquivo, 149, 2)
                    Ano = Mid(Linha_Arquivo, 151, 2)
                    Ds_Dia_Baixa = Mid(Linha_Arquivo, 335, 2)
                    Ds_Mes_Baixa = Mid(Linha_Arquivo, 333, 2)
                    Ds_Ano_Baixa = Mid(Linha_Arquivo, 329, 4)

                    ' Mode 1 takes the credit date from positions 111-116 (DDMMYY, with the
                    ' century forced to 20); any other mode uses positions 329-336, read as year
                    ' 329-332, month 333-334 and day 335-336.
                    If Codigo_Retorno_Banco_CR = 1 Then
                        Ds_Dia_Baixa = Mid(Linha_Arquivo, 111, 2)
                        Ds_Mes_Baixa = Mid(Linha_Arquivo, 113, 2)
                        Ds_Ano_Baixa = "20" & Mid(Linha_Arquivo, 115, 2)
                    Else
                        Ds_Dia_Baixa = Mid(Linha_Arquivo, 335, 2)
                        Ds_Mes_Baixa = Mid(Linha_Arquivo, 333, 2)
                        Ds_Ano_Baixa = Mid(Linha_Arquivo, 329, 4)
                    End If

                    Ds_Numero_Titulo = Mid(Linha_Arquivo, 40, 6)
                    ' Installment from positions 125-126, forced to "0" when blank so it can go
                    ' unquoted into the document query.
                    Parcela_Retorno = Mid(Linha_Arquivo, 125, 2)

                    If Not IsNumeric(Parcela_Retorno) Then
                        Parcela_Retorno = "0"
                    End If

                    'obter detalhamento da ocorrencia
                    Ds_Ocorrencia_Movimentacao = Boleto_Arquivos.Get_Ocorrencia_Sicredi(CLng(Mid(Linha_Arquivo, 109, 2)))

                    'obter motivo da ocorrencia
                    Ocorrencia_Motivo_Um = Boleto_Arquivos.Get_Motivo_Ocorrencia_Sicredi(Mid(Linha_Arquivo, 319, 2), CLng(Mid(Linha_Arquivo, 109, 2)))

                    'vamos pegar o valor original do boleto antes do juros e cod Cliente
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & Ds_Numero_Titulo & " ]"
                    Application.DoEvents()

                    ' The recordset object is reused for every record; the client-side cursor
                    ' makes RecordCount exact, and the Close at the end of each pass lets it be
                    ' reopened.
                    With Rs_Tit

                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' If positions 117-126 and 51-55 are both numeric, the match is by nosso
                        ' número as a number. If 117-126 is not numeric, the nosso número is
                        ' matched as quoted text. Otherwise the match is by document number
                        ' (117-124) plus installment. Each variant is limited to the agreement.
                        If IsNumeric(Mid(Linha_Arquivo, 117, 10)) And IsNumeric(Mid(Linha_Arquivo, 51, 5)) Then
                            Ds_Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                                     "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                                     "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & Mid(Linha_Arquivo, 51, 5) & ")" &
                                     " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                        ElseIf Not IsNumeric(Mid(Linha_Arquivo, 117, 10)) Then
                            Ds_Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                                     "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                                     "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = '" & Replace(Mid(Linha_Arquivo, 51, 5), "'", "''") & "')" &
                                     " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                        Else
                            Ds_Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                                     "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                                     "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO = " & Mid(Linha_Arquivo, 117, 8) & ")" &
                                     " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Parcela_Retorno & ")" &
                                     " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                        End If

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_Tit, Ds_Sql)

                        ' Cleared right after use so a stale query text cannot be reused by a
                        ' later branch.
                        Ds_Sql = String.Empty

                        ' With several matches only the first row is used.
                        If .RecordCount > 0 Then

                            'passar dados para as vars
                            Ds_Numero_Titulo = !CD_LANCAMENTO

                            If Not IsDBNull(!CD_NOTA_FATURAMENTO) Then
                                Ds_Nota_Faturamento = !CD_NOTA_FATURAMENTO
                            End If

                            Ds_Codigo_Cliente = !CD_CLIENTE
                            Vl_Parcela_Original_Titulo_Agrupado = !VL_PARCELA_ORIGINAL_TITULO_AGRUPADO.Value.ToString
                            Vl_Saldo_Titulo_Par = !VL_SALDO
                            ' The installment stored in the database replaces the one read from
                            ' the file.
                            Parcela_Retorno = !NR_PARCELA

                            If !X_BOLETO_AGRUPADO = True Then
                                X_Boleto_Agrupado_CR = 1
                            End If

                        Else
                            ' An empty balance is what marks the title as not found in the
                            ' IsNumeric test below.
                            Vl_Saldo_Titulo_Par = ""
                            Vl_Parcela_Original_Titulo_Agrupado = ""
                            Ds_Numero_Titulo = CInt(0)
                            Parcela_Retorno = CInt(0)

                        End If

                        .Close()

                    End With

                    ' Unmatched records are still inserted, with zero ids and balance and
                    ' X_Localizado = 0, so they can be told apart from matched ones.
                    If Not IsNumeric(Vl_Saldo_Titulo_Par) Then
                        Vl_Saldo_Titulo_Par = CInt(0)
                        Ds_Codigo_Cliente = CInt(0)
                        X_Localizado = 0
                        Parcela_Retorno = CInt(0)
                    Else
                        X_Localizado = 1
                    End If
                    '=================================================================

                    Achou_Tarifa = False

                    'se tiver valor de tarifa pegar e descontar da despesa retorno
                    Vl_Desconto_Arquivo = CInt(0)
                    Vl_Despesas_Arquivo = CInt(0)
                    Vl_Pago_Arquivo = CInt(0)
                    Vl_Titulo_Arquivo = CInt(0)
                    Vl_Juros_Convenio = CInt(0)
                    Valor_Cobrado_Cartorio = CInt(0)
                    Vl_Tarifa_Arquivo = CInt(0)

                    ' Each amount is 11 integer digits plus 2 decimals; for example "00000012345"
                    ' and "67" give "00000012345,67", which CDbl reads as 12345.67 only where the
                    ' comma is the decimal separator. Non-numeric fields keep 0.
                    If IsNumeric(Mid(Linha_Arquivo, 153, 11)) Then
                        Vl_Titulo_Arquivo = Mid(Linha_Arquivo, 153, 11) & "," & Mid(Linha_Arquivo, 164, 2)
                    End If

                    If IsNumeric(Mid(Linha_Arquivo, 254, 11)) Then
                        Vl_Pago_Arquivo = Mid(Linha_Arquivo, 254, 11) & "," & Mid(Linha_Arquivo, 265, 2)
                    End If

                    If IsNumeric(Mid(Linha_Arquivo, 241, 11)) Then
                        Vl_Desconto_Arquivo = Mid(Linha_Arquivo, 241, 11) & "," & Mid(Linha_Arquivo, 252, 2)
                    End If

                    If IsNumeric(Mid(Linha_Arquivo, 267, 11)) Then
                        Vl_Juros_Convenio = Mid(Linha_Arquivo, 267, 11) & "," & Mid(Linha_Arquivo, 278, 2)
                    End If

                    If IsNumeric(Mid(Linha_Arquivo, 280, 11)) Then
                        Vl_Despesas_Arquivo = Mid(Linha_Arquivo, 280, 11) & "," & Mid(Linha_Arquivo, 291, 2)
                    End If

                    If IsNumeric(Mid(Linha_Arquivo, 176, 11)) Then
                        Vl_Tarifa_Arquivo = Mid(Linha_Arquivo, 176, 11) & "," & Mid(Linha_Arquivo, 187, 2)
                    End If

                    If IsNumeric(Mid(Linha_Arquivo, 189, 11)) Then
                        Valor_Cobrado_Cartorio = Mid(Linha_Arquivo, 189, 11) & "," & Mid(Linha_Arquivo, 200, 2)
                    End If

                    ' Bank expenses are added to interest, and notary charges to the fee, before
                    ' the columns are written.
                    Vl_Juros_Convenio = CDbl(Vl_Juros_Convenio) + CDbl(Vl_Despesas_Arquivo)
                    Vl_Tarifa_Arquivo = CDbl(Vl_Tarifa_Arquivo) + CDbl(Valor_Cobrado_Cartorio)

                    ' When the bank reports no interest but the amount paid exceeds the face
                    ' value, the surplus becomes interest; for example, face 100,00 and paid
                    ' 102,50 give interest 2.5 and paid 100,00.
                    If CDbl(Vl_Juros_Convenio) = 0 AndAlso CDbl(Vl_Pago_Arquivo) > CDbl(Vl_Titulo_Arquivo) AndAlso CDbl(Vl_Titulo_Arquivo) > 0 Then
                        Vl_Juros_Convenio = CDbl(Vl_Pago_Arquivo) - CDbl(Vl_Titulo_Arquivo)
                        Vl_Pago_Arquivo = Vl_Titulo_Arquivo
                    End If

                    If Not IsNumeric(Ds_Nota_Faturamento) Then
                        ' Defaults to 0 so the unquoted INSERT value is never empty.
                        Ds_Nota_Faturamento = CInt(0)
                    End If

                    If X_Boleto_Agrupado_CR = 1 Then
                        ' Set once for any grouped record and never cleared here, so it stays
                        ' "Sim" for the rest of the import.
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If Not IsNumeric(Vl_Parcela_Original_Titulo_Agrupado) Then
                        Vl_Parcela_Original_Titulo_Agrupado = "0"
                    End If

                    ' With fee posting turned off, fees from the file are discarded before any
                    ' branch below uses them.
                    If Not X_Lancar_Tarfica_Desconto Then
                        Vl_Tarifa_Arquivo = CInt(0)
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(Linha_Arquivo, 117, 8) & " ]"
                    Application.DoEvents()

                    Select Case Mid(Linha_Arquivo, 109, 2)
                        Case "28"

                            Select Case Mid(Linha_Arquivo, 319, 2)
                                Case "03", "04", "08", "A9", "B1", "B2", "B3", "F5", "E1", "S4", "S5"

                                    ' A fee record whose nosso número already has a row for this
                                    ' user updates that row instead of inserting a new one.
                                    If Busca_Count("TMP_FINANCEIRO_BOLETOS_RETORNO", "NR_NOSSO_NUMERO = '" & Replace(Mid(Linha_Arquivo, 51, 5), "'", "''") & "' AND CD_USUARIO = " & Codigo_Usuario) > 0 Then

                                        ' If the bank sent no separate fee amount, the amount paid
                                        ' on the fee record is taken as the fee; it is then zeroed
                                        ' again if fee posting is off.
                                        If CDbl(Vl_Tarifa_Arquivo) = 0 Then
                                            Vl_Tarifa_Arquivo = Vl_Pago_Arquivo
                                        End If

                                        If Not X_Lancar_Tarfica_Desconto Then
                                            Vl_Tarifa_Arquivo = CInt(0)
                                        End If

                                        Achou_Tarifa = True
                                        ' The fee replaces VL_DESPESAS, while the occurrence and
                                        ' reason texts are filled only where the existing row has
                                        ' them null or empty, so the payment's own descriptions
                                        ' are kept.
                                        CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_BOLETOS_RETORNO SET " &
                                                        "VL_DESPESAS = " & Replace(CDbl(Vl_Tarifa_Arquivo), ",", ".") & ", " &
                                                        "DS_IDENTIFICACAO_OCORRENCIA = COALESCE(NULLIF(DS_IDENTIFICACAO_OCORRENCIA, ''), '" & Replace(Ds_Ocorrencia_Movimentacao, "'", "''") & "'), " &
                                                        "DS_MOTIVO_OCORRENCIA_HUM = COALESCE(NULLIF(DS_MOTIVO_OCORRENCIA_HUM, ''), '" & Replace(Ocorrencia_Motivo_Um, "'", "''") & "') " &
                                                        "WHERE NR_NOSSO_NUMERO = '" & Replace(Mid(Linha_Arquivo, 51, 5), "'", "''") & "' AND CD_USUARIO = " & Codigo_Usuario)
                                    Else
                                        ' A fee record with no payment row to merge into is
                                        ' inserted on its own, with its amount in the fee column
                                        ' and the amount paid zeroed so it is not counted as a
                                        ' payment.
                                        If CDbl(Vl_Tarifa_Arquivo) <= 0 Then
                                            'como o banco não estará calculando despesa bancaria colocar no campo de tarifa
                                            'valor lido em vl_pago_arquivo
                                            Vl_Tarifa_Arquivo = Vl_Pago_Arquivo
                                            Vl_Pago_Arquivo = CInt(0)
                                        Else
                                            Vl_Pago_Arquivo = CInt(0)
                                        End If

                                    End If

                            End Select

                    End Select

                    If Not Achou_Tarifa Then

                        ' Builds the document number from positions 117-126 with dashes removed;
                        ' for example, "00001234-1" becomes "000012341", which Val reads as 12341,
                        ' kept as "12341" and cut to 8 characters. A blank field gives "0".
                        Ocorrencia_Dia = Val(Replace(IIf(Trim(Mid(Linha_Arquivo, 117, 8)) <> "", Mid(Linha_Arquivo, 117, 10), "0"), "-", ""))

                        ' Dates are built as year-month-day strings and become NULL when the year
                        ' is "00" (or blank for the credit date). Numeric values are written with
                        ' the comma swapped for a dot, and the text fields are quoted.
                        CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO,                  CD_LANCAMENTO,          X_BOLETO_AGRUPADO,            NR_PARCELA,         CD_NOTA_FATURAMENTO,                     CD_CLIENTE,          CD_USUARIO,             CD_RETORNO_BANCO,              NR_DOCUMENTO,                   DS_IDENTIFICACAO_TITULO,          NR_NOSSO_NUMERO,               DT_VENCIMENTO,                                                                                DT_CREDITO,                                                                                                                      VL_DESPESAS,                            VL_TITULO,                            VL_PAGO,                                VL_DESCONTO,                            VL_JURO,                             VL_SALDO,                                   X_LOCALIZADO,           DS_IDENTIFICACAO_OCORRENCIA,           DS_MOTIVO_OCORRENCIA_HUM,           DS_MOTIVO_OCORRENCIA_DOIS,           DS_MOTIVO_OCORRENCIA_TRES,           DS_MOTIVO_OCORRENCIA_QUATRO,           DS_MOTIVO_OCORRENCIA_CINCO)VALUES                                         (" &
                                        Replace(CDbl(Vl_Parcela_Original_Titulo_Agrupado), ",", ".") & ", " &
                                        Ds_Numero_Titulo & ", " &
                                        X_Boleto_Agrupado_CR & ", " &
                                        Parcela_Retorno & ", " &
                                        Ds_Nota_Faturamento & ", " &
                                        Ds_Codigo_Cliente & ", " &
                                        Codigo_Usuario & ", " &
                                        CLng(Mid(Linha_Arquivo, 109, 2)) & ", " &
                                        Mid(Ocorrencia_Dia, 1, 8) & ", " &
                                        "'" & Replace(Mid(Linha_Arquivo, 127, 20), "'", "''") & "', " &
                                        "'" & Replace(Mid(Linha_Arquivo, 51, 5), "'", "''") & "', " &
                                        IIf(Trim(Ano) <> "00", " CONVERT(DATETIME, '" & Replace(Ano & Mes & Dia, "'", "''") & "', 102)", "NULL") & ", " &
                                        IIf(Trim(Ds_Ano_Baixa) <> "00" And Trim(Ds_Ano_Baixa) <> "", " CONVERT(DATETIME, '" & Replace(Ds_Ano_Baixa & Ds_Mes_Baixa & Ds_Dia_Baixa, "'", "''") & "', 102)", "NULL") & ", " &
                                        Replace(Vl_Tarifa_Arquivo, ",", ".") & ", " & 'DESPESA
                                        Replace(Vl_Titulo_Arquivo, ",", ".") & ", " & 'ORIGINAL
                                        Replace(Vl_Pago_Arquivo, ",", ".") & ", " & 'PAGO
                                        Replace(Vl_Desconto_Arquivo, ",", ".") & ", " & 'DESCONTO
                                        Replace(Vl_Juros_Convenio, ",", ".") & ", " & 'JURO
                                        Replace(CDbl(Vl_Saldo_Titulo_Par), ",", ".") & ", '" & 'Saldo
                                        X_Localizado & "', '" & 'X_LOCALIZADO
                                        Replace(Ds_Ocorrencia_Movimentacao, "'", "''") & "', '" & 'DESCRICAO DA OCORRENCIA
                                        Replace(Ocorrencia_Motivo_Um, "'", "''") & "', '" & 'Motivo ocorrencia por extenso vem aqui
                                        Ocorrencia_Motivo_Dois & "', '" & 'TABELA SEGUINTE
                                        Ocorrencia_Motivo_Tres & "', '" &
                                        Ocorrencia_Motivo_Quatro & "', '" &
                                        Ocorrencia_Motivo_Cinco & "')")

                        ' Reset so the next record does not reuse this document number.
                        Ocorrencia_Dia = "0"

                    End If

                End If

                ' Keeps the form responsive during long files.
                Application.DoEvents()

            Next

            Me.Cursor = Cursors.Default
            Arquivo.Close()
            ' Runs only after the whole list is processed and the file is closed.
            Carrega_Grid()

            Rs_Tit = Nothing

            frm_Principal.st_Status.Text = "Pronto."


        Catch Erro As Exception
            ' Any failure in the loop ends the import here; rows already written to the temporary
            ' table stay, and the next import clears them.
            Arquivo.Close()
            Me.Cursor = Cursors.Default
            Trata_Erros(Erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
