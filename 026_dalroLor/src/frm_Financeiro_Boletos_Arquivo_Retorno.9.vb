' Imports the file, ADODB and jalneMex types that Ler_Retorno_AutBank uses to load a fixed-width
' bank return file into a per-user temporary table. The method first checks the agreement code and
' rejects files whose first line is shorter than 400 characters, then compares the bank code in
' each header line with the one configured for the agreement. Each detail line is matched to a
' receivable instalment, either by entry and instalment numbers or by the bank's own number. Its
' dates, amounts and occurrence texts become one row of TMP_FINANCEIRO_BOLETOS_RETORNO. The grid
' is reloaded only after the whole file is read, and the reader is closed before each early exit
' and on error.
Imports System.IO
Imports System.IO.File
Imports ADODB
Imports jalneMex
Imports System.Management
Imports Microsoft.VisualBasic.DateAndTime

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

#Region " Outros "

    Public Sub Ler_Retorno_AutBank(ByVal Ds_Arquivo As String)

        ' These locals persist across loop iterations; most are reassigned for every detail
        ' record, and the lookup branch resets the ones it cannot fill, so one line's values do
        ' not carry over into the next row.
        Dim Ds_Busca As String
        Dim Dia_Vencimento As String = ""
        Dim Mes_Vencimento As String = ""
        Dim Ano_Vencimento As String = ""
        Dim Dia_Credito As String = ""
        Dim Mes_Credito As String = ""
        Dim Ano_Credito As String = ""
        Dim X_Cd_Lancamento As String = ""
        Dim X_Cd_Nota_Faturamento As String = ""
        Dim X_Cd_Cliente As String = ""
        Dim X_Vl_Parcela_Original_Titulo_Agrupado As String = ""
        Dim CD_Nr_Parcela As String = ""
        Dim VL_Saldo_Titulo As String = ""
        Dim X_Nr_Documento As String = ""
        Dim X_Nr_Nosso_Numero As String = ""
        Dim X_Vl_Titulo As String = ""
        Dim Vl_Juros As String = ""
        Dim X_Vl_Desconto As String = ""
        Dim X_Vl_Pago As String = ""
        Dim X_Vl_Despesas As String = ""
        Dim Vl_Outros_Creditos As String = ""
        Dim X_Ds_Identificacao_Ocorrencia As String = ""
        Dim Ds_Mot_Ocorrencia_Hum As String = ""
        Dim Ds_Mot_Ocorrencia_Dois As String = ""
        Dim Ds_Mot_Ocorrencia_Tres As String = ""
        Dim Ds_Mot_Ocorrencia_Quatro As String = ""
        Dim Ds_Mot_Ocorrencia_Cinco As String = ""
        Dim X_Possui_Saldo As Long = 0

        ' Status text plus DoEvents lets the main form repaint between the slow steps, since the
        ' whole import runs on the UI thread.
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        ' A non-numeric agreement code marks the field through the shared ErrorProvider; the check
        ' below then stops the import before the file is opened, because the code is concatenated
        ' into several SQL filters later on.
        If Not IsNumeric(Me.txt_Convenio.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' Verifica_ErrorProvider looks at every error flagged on this form, not only the agreement
        ' field, so any pending validation error blocks the import.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        Dim objReader As StreamReader

        ' The first line is read immediately so its length can be checked and so it becomes the
        ' first record processed by the loop.
        objReader = OpenText(Ds_Arquivo)

        Dim sLinha As String

        sLinha = objReader.ReadLine

        ' A line under 400 characters means the file is not in the CNAB400 layout whose fixed
        ' column positions are read below; the reader is closed before leaving.
        If Len(sLinha) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" + vbCrLf + "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." + vbCrLf + "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            objReader.Close()
            objReader = Nothing
            Me.txt_Convenio.Focus()
            Exit Sub
        End If

        Dim rs As New ADODB.Recordset

        ' The connection object carries the main form's session context (user, period, company,
        ' branch, database credentials and status controls) into the jalneMex library.
        Dim conex As New jalneMex.Conexao

        conex.Ds_Usuario = frm_Principal.st_Usuario.Text
        conex.Ds_Periodo = frm_Principal.st_Periodo.Text
        conex.Ds_UF = frm_Principal.st_UF.Text
        conex.st_Status_Principal = frm_Principal.st_Status
        conex.Tag_Exportacao = ""
        conex.frm_Pai_Principal = frm_Principal
        conex.CnBanco_Principal = ConexaoBd.CnBanco
        conex.Codigo_Empresa_Principal = Codigo_Empresa
        conex.Codigo_Filial_Principal = Codigo_Filial
        conex.Codigo_Usuario_Principal = Codigo_Usuario
        conex.ErrorProvider_Principal = frm_Principal.ErrorProvider
        conex.img_Menus_Principal = frm_Principal.img_Menus
        conex.sta_Menu_Principal = frm_Principal.sta_Menu
        conex.Loading_Principal = frm_Principal.Loading
        conex.User_DB_Principal = ConexaoBd.User_DB
        conex.Senha_DB_Principal = ConexaoBd.Senha_DB
        conex.Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
        conex.Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
        conex.frm_Chamou_Principal = frm_Chamou

        ' Boleto is built on that context and is used only to turn the occurrence and motive codes
        ' from each line into descriptions.
        Dim Boleto As New jalneMex.Boleto(conex)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()

        'Verificar o Tipo de Data que não deve ser considerada para Receber pelo Contas a Receber
        Dim X_Nr_Tipo_Data_Baixa_Titulo_Arquivo_Retorno As Long = Val(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " + txt_Convenio.Text, "", ""))

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()

        ' The agreement's bank code is compared with columns 77 to 79 of the file's header line; a
        ' missing or non-numeric value stops the import here.
        Dim X_CD_Bacen As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " + txt_Convenio.Text, "", "")

        If Not IsNumeric(X_CD_Bacen) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            objReader.Close()
            Me.txt_Convenio.Focus()
            Exit Sub
        End If

        ' The wait cursor is restored before every exit inside the Try block, both the normal end
        ' and the error path.
        Me.Cursor = Cursors.WaitCursor

        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Only the current user's rows are removed, so an import replaces that user's previous
            ' results and leaves other users' pending returns alone.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " + CStr(Codigo_Usuario))

            While Not sLinha Is Nothing

                X_Cd_Nota_Faturamento = ""
                ' X_Boleto_Agrupado_CR is shared with the rest of the form and is cleared per line
                ' so a grouped instalment does not mark the following records as grouped.
                X_Boleto_Agrupado_CR = 0

                'BEGIN O Arquivo Pode Ser de Qualquer Banco, Desde que o Criador do Layout Deixe o Codigo Bacen, do Banco na Mesma Posição.
                If Mid(sLinha, 1, 2) = "02" Then

                    ' Mid is 1-based, so this takes characters 77 to 79; on a mismatch the message
                    ' shows characters 80 to 94 of the same header line.
                    Cod_Banco_Arquivo = Mid(sLinha, 77, 3)

                    If Cod_Banco_Arquivo <> CStr(X_CD_Bacen) Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." + vbCrLf + vbCrLf + "Banco do Arquivo Retorno: " + Mid(sLinha, 80, 15), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Me.Cursor = Cursors.Default
                        Me.txt_Convenio.Focus()
                        objReader.Close()
                        Exit Sub
                    End If
                End If


                ' Only lines beginning with "1" are detail records; any other record type is
                ' skipped straight to the next ReadLine.
                If Mid(sLinha, 1, 1) = "1" Then

                    ' Dates arrive as day, month and two-digit year; due date is in columns 147 to
                    ' 152 and credit date in 296 to 301, later joined in year-month-day order for
                    ' the INSERT.
                    Dia_Vencimento = Mid(sLinha, 147, 2)
                    Mes_Vencimento = Mid(sLinha, 149, 2)
                    Ano_Vencimento = Mid(sLinha, 151, 2)

                    Dia_Credito = Mid(sLinha, 296, 2)
                    Mes_Credito = Mid(sLinha, 298, 2)
                    Ano_Credito = Mid(sLinha, 300, 2)


                    ' Columns 40 to 45 and 46 to 51 hold the receivable entry and instalment
                    ' numbers, and 63 to 70 the bank's own number.
                    X_Cd_Lancamento = Mid(sLinha, 40, 6)
                    CD_Nr_Parcela = Mid(sLinha, 46, 6)
                    X_Nr_Nosso_Numero = Mid(sLinha, 63, 8)


                    ' A non-numeric document number becomes "0" so the numeric NR_DOCUMENTO column
                    ' still receives a value.
                    If IsNumeric(Mid(sLinha, 117, 10)) Then
                        X_Nr_Documento = Mid(sLinha, 117, 10)
                    Else
                        X_Nr_Documento = 0
                    End If


                    ' Columns 109 and 110 hold the occurrence code; the same two characters,
                    ' converted with CLng, are stored as CD_RETORNO_BANCO.
                    X_Ds_Identificacao_Ocorrencia = Boleto.Get_Ocorrencia_AutBank(Mid(sLinha, 109, 2))

                    ' Only the first motive comes from the file, taken from columns 302 to 305;
                    ' the other four motive columns are written as empty strings.
                    Ds_Mot_Ocorrencia_Hum = Boleto.Get_Motivo_Ocorrencia_AutBank(Mid(sLinha, 109, 2), Trim(Mid(sLinha, 302, 4)))


                    'Buscando Saldo Aberto do Título
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " + X_Cd_Lancamento + " ]"
                    Application.DoEvents()

                    ' The same recordset is reused for every line, so it is closed after each
                    ' lookup before the next line opens it again.
                    With rs
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' When both entry and instalment numbers are numeric the instalment is
                        ' found directly; otherwise the search falls back to the bank's own
                        ' number, using 0 when that is not numeric. Both filters are limited to
                        ' the selected agreement.
                        If IsNumeric(X_Cd_Lancamento) And IsNumeric(CD_Nr_Parcela) Then
                            Ds_Busca = "SELECT " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " + _
                                        "FROM " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " + _
                                        "WHERE " + _
                                            "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " + X_Cd_Lancamento + ") AND " + _
                                            "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " + CD_Nr_Parcela + ") AND " + _
                                            "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " + Me.txt_Convenio.Text + ")"
                        Else
                            Ds_Busca = "SELECT " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " + _
                                        "FROM " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " + _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " + _
                                        "WHERE " + _
                                            "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(Not IsNumeric(X_Nr_Nosso_Numero), 0, X_Nr_Nosso_Numero) & ") AND " & _
                                            "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & Me.txt_Convenio.Text & ")"
                        End If

                        ' Abrir_RecordSet opens rs with the query built above; its RecordCount is
                        ' then used to tell a found instalment from an unknown one.
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, Ds_Busca)

                        Ds_Busca = String.Empty

                        ' On a match, the database values replace those read from the file, so a
                        ' line found by its bank number still gets its real entry and instalment
                        ' numbers. When nothing matches, the balance is left empty, which the next
                        ' check turns into an unlocated record.
                        If .RecordCount > 0 Then
                            X_Cd_Lancamento = .Fields("CD_LANCAMENTO").Value
                            If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                                X_Cd_Nota_Faturamento = .Fields("CD_NOTA_FATURAMENTO").Value
                            End If
                            X_Cd_Cliente = .Fields("CD_CLIENTE").Value
                            X_Vl_Parcela_Original_Titulo_Agrupado = .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value.ToString
                            VL_Saldo_Titulo = .Fields("VL_SALDO").Value
                            CD_Nr_Parcela = .Fields("NR_PARCELA").Value

                            ' A grouped-boleto instalment sets the flag that is written to
                            ' X_BOLETO_AGRUPADO and shown on the form's label.
                            If .Fields("X_BOLETO_AGRUPADO").Value = True Then X_Boleto_Agrupado_CR = 1
                        Else
                            VL_Saldo_Titulo = ""
                            X_Vl_Parcela_Original_Titulo_Agrupado = ""
                            X_Cd_Lancamento = 0
                            CD_Nr_Parcela = 0
                        End If

                        .Close()
                    End With

                    ' A missing or non-numeric balance zeroes the client and instalment and sets
                    ' X_Possui_Saldo to 0, which becomes X_LOCALIZADO '0' for this row; any
                    ' numeric balance, including 0, counts as located.
                    If Not IsNumeric(VL_Saldo_Titulo) Then
                        VL_Saldo_Titulo = 0
                        X_Cd_Cliente = 0
                        X_Possui_Saldo = 0
                        CD_Nr_Parcela = 0
                    Else
                        X_Possui_Saldo = 1
                    End If

                    ' Each amount is 13 digits with two implied decimals, rebuilt with a comma
                    ' before the last two. For example, "00000012345" and "67" give
                    ' "00000012345,67", which CDbl reads as 12345.67 when the current culture uses
                    ' a comma decimal separator.
                    X_Vl_Titulo = Mid(sLinha, 153, 11) + "," + Mid(sLinha, 164, 2)
                    X_Vl_Pago = Mid(sLinha, 254, 11) + "," + Mid(sLinha, 265, 2)
                    Vl_Outros_Creditos = Mid(sLinha, 280, 11) + "," + Mid(sLinha, 291, 2)
                    X_Vl_Desconto = Mid(sLinha, 241, 11) + "," + Mid(sLinha, 252, 2)
                    Vl_Juros = Mid(sLinha, 267, 11) + "," + Mid(sLinha, 278, 2)
                    X_Vl_Despesas = Mid(sLinha, 176, 11) + "," + Mid(sLinha, 187, 2)

                    ' Other credits are folded into interest, so VL_JURO holds both. For example,
                    ' juros 1,50 and other credits 0,25 store 1.75.
                    Vl_Juros = CDbl(Vl_Juros) + CDbl(Vl_Outros_Creditos)


                    ' Whenever the bank reports any payment, the paid value stored is the title's
                    ' face value from columns 153 to 165, not the paid field itself.
                    If CDbl(X_Vl_Pago) > 0 Then
                        X_Vl_Pago = X_Vl_Titulo
                    End If

                    ' The expenses parsed from columns 176 to 188 are overwritten here, so
                    ' VL_DESPESAS is written as zero.
                    X_Vl_Despesas = "0,00"

                    ' Receivables with no invoice keep an empty value from the lookup and are
                    ' stored as invoice 0.
                    If Not IsNumeric(X_Cd_Nota_Faturamento) Then
                        X_Cd_Nota_Faturamento = 0
                    End If

                    ' The label is only ever set to "Sim" here, so one grouped instalment anywhere
                    ' in the file marks the whole import.
                    If X_Boleto_Agrupado_CR = 1 Then
                        Me.lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If Not IsNumeric(X_Vl_Parcela_Original_Titulo_Agrupado) Then
                        X_Vl_Parcela_Original_Titulo_Agrupado = "0"
                    End If

                    If X_Lancar_Tarfica_Desconto = False Then
                        X_Vl_Despesas = 0
                    End If

                    ' A blank at columns 393 and 394 forces the credit year to "00", which makes
                    ' the INSERT write NULL for DT_CREDITO.
                    If Trim(Mid(sLinha, 393, 2)) = "" Then
                        Ano_Credito = "00"
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " + Mid(sLinha, 117, 8) + " ]"
                    Application.DoEvents()

                    ' Numbers are formatted with CDbl and CStr, then their comma is replaced by a
                    ' dot to form SQL literals; for example, 12345.67 becomes "12345,67" and then
                    ' "12345.67". Text values have apostrophes doubled, and a date whose year is
                    ' "00" is sent as NULL instead of going through CONVERT.
                    CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO " + _
                                            "(    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " + _
                                             "                 CD_LANCAMENTO, " + _
                                             "         X_BOLETO_AGRUPADO, " + _
                                             "           NR_PARCELA, " + _
                                             "        CD_NOTA_FATURAMENTO, " + _
                                             "                    CD_CLIENTE, " + _
                                             "         CD_USUARIO, " + _
                                             "      CD_RETORNO_BANCO, " + _
                                             "           NR_DOCUMENTO, " + _
                                             "                                             DS_IDENTIFICACAO_TITULO, " + _
                                             "          NR_NOSSO_NUMERO, " + _
                                             "         DT_VENCIMENTO, " + _
                                             "                                                                           DT_CREDITO, " + _
                                             "                                                                                          VL_DESPESAS, " + _
                                             "                           VL_TITULO, " + _
                                             "                           VL_PAGO, " + _
                                             "                               VL_DESCONTO, " + _
                                             "                           VL_JURO, " + _
                                             "                            VL_SALDO, " + _
                                             "                                  X_LOCALIZADO, " + _
                                             "          DS_IDENTIFICACAO_OCORRENCIA, " + _
                                             "          DS_MOTIVO_OCORRENCIA_HUM, " + _
                                             "          DS_MOTIVO_OCORRENCIA_DOIS, " + _
                                             "          DS_MOTIVO_OCORRENCIA_TRES, " + _
                                             "          DS_MOTIVO_OCORRENCIA_QUATRO, " + _
                                             "          DS_MOTIVO_OCORRENCIA_CINCO) " + _
                                             "VALUES                                         (" + _
                                              Strings.Replace(CDbl(X_Vl_Parcela_Original_Titulo_Agrupado), ",", ".") + ", " + CStr(X_Cd_Lancamento) + ", " + CStr(X_Boleto_Agrupado_CR) + ", " + CStr(CD_Nr_Parcela) + ", " + CStr(X_Cd_Nota_Faturamento) + ", " + _
                                              CStr(X_Cd_Cliente) + ", " + CStr(Codigo_Usuario) + ", " + CStr(CLng(Mid(sLinha, 109, 2))) + ", " & _
                                              IIf(Trim(X_Nr_Documento) = "", 0, X_Nr_Documento) & ", '" & _
                                              Strings.Replace(Mid(sLinha, 127, 20), "'", "''") & "', '" & _
                                              Strings.Replace(X_Nr_Nosso_Numero, "'", "''") & "', " & _
                                              IIf(Trim(Ano_Vencimento) <> "00", " CONVERT(DATETIME, '" + Strings.Replace(Ano_Vencimento + Mes_Vencimento + Dia_Vencimento, "'", "''") + "', 102), ", "NULL,") & _
                                              IIf(Trim(Ano_Credito) <> "00", " CONVERT(DATETIME, '" + Strings.Replace(Ano_Credito + Mes_Credito + Dia_Credito, "'", "''") + "', 102), ", "NULL,") & _
                                              Strings.Replace(CStr(CDbl(X_Vl_Despesas)), ",", ".") & ", " & _
                                              Strings.Replace(CStr(CDbl(X_Vl_Titulo)), ",", ".") & ", " & _
                                              Strings.Replace(CStr(CDbl(X_Vl_Pago)), ",", ".") & ", " & _
                                              Strings.Replace(CStr(CDbl(X_Vl_Desconto)), ",", ".") & ", " & _
                                              Strings.Replace(CStr(CDbl(Vl_Juros)), ",", ".") & ", " & _
                                              Strings.Replace(CDbl(VL_Saldo_Titulo), ",", ".") & ", '" & _
                                              CStr(X_Possui_Saldo) & "', '" & _
                                              Strings.Replace(X_Ds_Identificacao_Ocorrencia, "'", "''") & "', '" & _
                                              Strings.Replace(Ds_Mot_Ocorrencia_Hum, "'", "''") & "', '" & _
                                              Ds_Mot_Ocorrencia_Dois & "', '" & _
                                              Ds_Mot_Ocorrencia_Tres & "', '" & _
                                              Ds_Mot_Ocorrencia_Quatro & "', '" & _
                                              Ds_Mot_Ocorrencia_Cinco & "')")

                End If

                ' Lê a próxima linha
                sLinha = objReader.ReadLine

            End While

            ' This line is reached only after ReadLine returns Nothing at the end of the file, so
            ' every detail line has already been inserted.
            Me.Cursor = Cursors.Default

            objReader.Close()

            ' The grid reload happens once, after all rows for this user are in the temporary
            ' table.
            Carrega_Grid()

            rs = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Any exception from a query, conversion or insert ends the whole import. The reader
            ' is closed and the cursor restored, and Trata_Erros receives the message along with
            ' this method's name.
            objReader.Close()
            Me.Cursor = Cursors.Default
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub


#End Region

End Class
