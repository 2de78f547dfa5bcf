' Imports a bank return file with fixed 400-character lines for the boleto agreement typed on the
' form, and stages one row per detail line in a temporary table. Ler_Retorno_Itau validates the
' agreement, checks the layout and the bank code, then clears this user's staged rows. It then
' walks the file line by line, matching each detail line to a receivable instalment and inserting
' the result. After the loop it reloads the grid. The per-user temp table is the state shared with
' the grid; its rows are removed only at the start of the next import by the same user.
Imports ADODB
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

#Region "Propriedades e Variáveis"

#End Region

#Region "Procedimento Ler Arquivo Retorno"

    ''' <summary>
    ''' Reads the file at Ds_Arquivo with the ADO connection from ConexaoBd. Lines starting with
    ''' "02" are only checked for the bank code, lines starting with "1" become staged rows, and all
    ''' other lines are skipped. Any exception inside the Try closes the file, restores the cursor
    ''' and goes to Trata_Erros; rows already inserted for earlier lines stay in the temp table.
    ''' </summary>
    Public Sub Ler_Retorno_Itau(ByVal Ds_Arquivo As String)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        ' DoEvents lets the status bar repaint while the import runs on the UI thread; the same
        ' pattern repeats before each long step.
        Application.DoEvents()

        '''+ Validações
        If Not IsNumeric(txt_Convenio.Text) Then
            ' A non-numeric agreement code only flags the control here; the error-provider check
            ' below is what stops the import.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        '''+ Verifica se Existe Erro no ErroProvider
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If
        ' Agreement setting read once per import; a value of 1 keeps a blank credit date on
        ' occurrence 06 lines instead of falling back to the date at positions 111-116.
        Dim X_Baixa_Data_Parcela_CR As Integer = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {txt_Convenio.Text}")
        ' The line read here serves two purposes: the length check uses it, and the loop then
        ' processes it as the first line.
        Dim Arquivo As IO.StreamReader = IO.File.OpenText(Ds_Arquivo)
        Dim Linha As String = Arquivo.ReadLine
        ' A first line shorter than 400 characters means the file is not in the 400-column layout
        ' that all the Mid positions below assume, so the import stops before anything is deleted
        ' or inserted.
        If Len(Linha) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" & Chr(13) & Chr(10) & "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & Chr(13) & Chr(10) & "Não foi Possível Importar o Arquivo Retorno.", vbExclamation,
                My.Application.Info.Title)
            Arquivo.Close()
            Arquivo = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If
        Dim Dia As String = ""
        Dim Mes As String = ""
        Dim Ano As String = ""
        Dim Dia_Credito As String = ""
        Dim Mes_Credito As String = ""
        Dim Ano_Credito As String = ""
        ' A single Recordset is reused for every detail line; it is closed after each lookup so it
        ' can be reopened for the next one.
        Dim Rs_Titulo_Parcela_CR As New Recordset
        Dim CnBanco As Connection
        Dim Sql_Titulo_Parcela_CR As String
        Dim Cd_Lancamento_CR As String = ""
        Dim Cd_Nota_Fiscal_CR As String = ""
        Dim Nr_Carteira_ITU As String = ""
        Dim Cd_Parcela_CR As String = ""
        Dim Cd_Titulo_Banco_Cliente_CR As String

        Dim VL_Valor_Titulo_ITU As String = ""
        Dim VL_Saldo_Titulo_CR As String = ""
        Dim VL_Despesas_Cobranca_ITU As String = ""
        Dim VL_Pago_Titulo_ITU As String = ""
        Dim VL_Abatimento_Titulo_ITU As String = ""
        Dim VL_Mora_Titulo_ITU As String = ""
        Dim Nr_Nosso_Numero_ITU As String = ""
        Dim Nr_Titulo_Banco_Cliente_ITU As String = ""
        Dim Ds_Ocorrencia_CB As String = ""
        Dim Ds_Motivo_Ocorrencia_CNAB_Hum As String = ""
        Dim Ds_Motivo_Ocorrencia_CNAB_Dois As String = ""
        Dim Ds_Motivo_Ocorrencia_CNAB_Tres As String = ""
        Dim Ds_Motivo_Ocorrencia_CNAB_Quatro As String = ""
        Dim Ds_Motivo_Ocorrencia_CNAB_Cinco As String = ""
        Dim Id_Titulo_Localizado As Long = 0
        Dim VL_Parcela_Original_Titulo_Agrupado As String = ""
        Dim X_Cod_Fixo As String = String.Empty

        ' Context handed to the Boleto routine, which is used only to turn occurrence and reason
        ' codes into descriptions.
        Dim Conexoes = New jalneMex.Conexao() With {
                .Ds_Usuario = frm_Principal.st_Usuario.Text,
                .Ds_Periodo = frm_Principal.st_Periodo.Text,
                .Ds_UF = frm_Principal.st_UF.Text,
                .st_Status_Principal = frm_Principal.st_Status,
                .Tag_Exportacao = "",
                .frm_Pai_Principal = frm_Principal,
                .CnBanco_Principal = ConexaoBd.CnBanco,
                .Codigo_Empresa_Principal = Codigo_Empresa,
                .Codigo_Filial_Principal = Codigo_Filial,
                .Codigo_Usuario_Principal = Codigo_Usuario,
                .ErrorProvider_Principal = frm_Principal.ErrorProvider,
                .img_Menus_Principal = frm_Principal.img_Menus,
                .sta_Menu_Principal = frm_Principal.sta_Menu,
                .Loading_Principal = frm_Principal.Loading,
                .User_DB_Principal = ConexaoBd.User_DB,
                .Senha_DB_Principal = ConexaoBd.Senha_DB,
                .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio,
                .Ds_Server_Name_Principal = Ds_ServerName_Relatorio,
                .frm_Chamou_Principal = frm_Chamou
            }

        Dim Boleto_Rotina = New jalneMex.Boleto(Conexoes)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()
        Dim Tp_Baixa_Data_Parcela_CR As Long = Val(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()
        ' The bank code is compared as text with positions 77-79 of the "02" line, so leading
        ' zeros matter: a configured "1" would not match "001" in the file.
        Dim Boleto_Nr_Banco_CR As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")
        If Not IsNumeric(Boleto_Nr_Banco_CR) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", vbExclamation, My.Application.Info.Title)
            Arquivo.Close()
            txt_Convenio.Focus()
            Exit Sub
        End If

        ' The wait cursor is restored on every exit path after this point: the bank mismatch, the
        ' normal end and the Catch.
        Cursor = Cursors.WaitCursor
        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            CnBanco = ConexaoBd.CnBanco

            ' Removes only this user's staged rows, so the grid shows just the file being imported
            ' and other users' imports are left alone.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

            Do Until Linha Is Nothing

                Cd_Nota_Fiscal_CR = ""
                ' Reset for each line so that a grouped flag or invoice number from the previous
                ' title does not carry into this row.
                X_Boleto_Agrupado_CR = 0

                If Mid(Linha, 1, 2) = "02" Then
                    Cod_Banco_Arquivo = Mid(Linha, 77, 3)
                    If Cod_Banco_Arquivo <> Boleto_Nr_Banco_CR Then
                        ' The message shows the 15 characters after the bank code so the user can
                        ' see which bank produced the file.
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Banco do Arquivo Retorno: " & Mid(Linha, 80, 15), vbExclamation, My.Application.Info.Title)
                        Cursor = Cursors.Default
                        Arquivo.Close()
                        txt_Convenio.Focus()
                        Exit Sub
                    End If
                End If

                If Mid(Linha, 1, 1) = "1" Then
                    ' Due date as day, month and two-digit year at positions 147-152; a year of
                    ' "00" later becomes a NULL due date.
                    Dia = Mid(Linha, 147, 2)
                    Mes = Mid(Linha, 149, 2)
                    Ano = Mid(Linha, 151, 2)
                    Dia_Credito = Mid(Linha, 296, 2)
                    Mes_Credito = Mid(Linha, 298, 2)
                    Ano_Credito = Mid(Linha, 300, 2)
                    ' For occurrence 06 with blank credit-date positions, the date at 111-116 is
                    ' used as the credit date unless the agreement setting is 1.
                    If Mid(Linha, 109, 2) = "06" Then
                        If Dia_Credito = "  " Then
                            If X_Baixa_Data_Parcela_CR <> 1 Then
                                Dia_Credito = Mid(Linha, 111, 2)
                                Mes_Credito = Mid(Linha, 113, 2)
                                Ano_Credito = Mid(Linha, 115, 2)
                            End If
                        End If
                    End If

                    ' The title key at positions 40-57 is split by its trimmed length: 12
                    ' characters means a 6-digit entry code plus a 6-digit instalment, e.g.
                    ' "000123000004" gives "000123" and "000004"; any other length is read as 7
                    ' plus 7.
                    If Len(Trim(Mid(Linha, 40, 18))) = 12 Then
                        Cd_Lancamento_CR = Mid(Linha, 40, 6)
                        Cd_Parcela_CR = Mid(Linha, 46, 6)
                    Else
                        Cd_Lancamento_CR = Mid(Linha, 40, 7)
                        Cd_Parcela_CR = Mid(Linha, 47, 7)
                    End If

                    Cd_Titulo_Banco_Cliente_CR = String.Empty
                    Nr_Nosso_Numero_ITU = Mid(Linha, 63, 8)
                    ' A non-numeric document number at 117-126 is stored as 0 so it can be
                    ' inserted unquoted.
                    If IsNumeric(Mid(Linha, 117, 10)) Then
                        Nr_Titulo_Banco_Cliente_ITU = Mid(Linha, 117, 10)
                    Else
                        Nr_Titulo_Banco_Cliente_ITU = 0
                    End If

                    Ds_Ocorrencia_CB = Boleto_Rotina.Get_Ocorrencia_Itau(Mid(Linha, 109, 2))
                    ' Reason text comes from the occurrence code together with positions 302-305;
                    ' the other four reason fields stay empty.
                    Ds_Motivo_Ocorrencia_CNAB_Hum = Boleto_Rotina.Get_Motivo_Ocorrencia_Itau(Mid(Linha, 109, 2), Trim(Mid(Linha, 302, 4)))

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & Cd_Lancamento_CR & " ]"
                    Application.DoEvents()

                    With Rs_Titulo_Parcela_CR
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' A client-side cursor makes RecordCount reliable, which the
                        ' found/not-found test below depends on.
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Preferred lookup is by entry code and instalment within the agreement.
                        ' If either is non-numeric, the lookup falls back to the nosso número
                        ' instead; a blank one searches for 0, and non-digit text makes Long.Parse
                        ' throw into the Catch.
                        If IsNumeric(Cd_Lancamento_CR) And IsNumeric(Cd_Parcela_CR) Then
                            Sql_Titulo_Parcela_CR = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                                    "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER " & _
                                                    "INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & _
                                                    "ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                                    "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Cd_Lancamento_CR & ") " &
                                                    "AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Cd_Parcela_CR & ") " &
                                                    "AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                        Else
                            Sql_Titulo_Parcela_CR = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                                           "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                                    "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER " & _
                                                    "INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " & _
                                                    "ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                                    "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & If(Trim(Nr_Nosso_Numero_ITU) = "", 0L, Long.Parse(Nr_Nosso_Numero_ITU, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)) & ") " &
                                                    "AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                        End If

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_Titulo_Parcela_CR, Sql_Titulo_Parcela_CR)
                        Sql_Titulo_Parcela_CR = String.Empty
                        ' On a match, the database values replace the codes read from the file, so
                        ' a match made through the nosso número still stages the real entry and
                        ' instalment.
                        If .RecordCount > 0 Then
                            Cd_Lancamento_CR = .Fields("CD_LANCAMENTO").Value
                            If Not (IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value)) Then
                                Cd_Nota_Fiscal_CR = .Fields("CD_NOTA_FATURAMENTO").Value
                            End If
                            Nr_Carteira_ITU = .Fields("CD_CLIENTE").Value
                            VL_Parcela_Original_Titulo_Agrupado = If(IsDBNull(.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), "0", .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)
                            VL_Saldo_Titulo_CR = .Fields("VL_SALDO").Value
                            Cd_Parcela_CR = .Fields("NR_PARCELA").Value
                            If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                X_Boleto_Agrupado_CR = 1
                            End If
                        Else
                            ' An empty balance is what marks the title as not found in the check
                            ' below.
                            VL_Saldo_Titulo_CR = ""
                            VL_Parcela_Original_Titulo_Agrupado = "0"
                            Cd_Lancamento_CR = 0
                            Cd_Parcela_CR = 0
                        End If
                        .Close()
                    End With

                    ' X_LOCALIZADO is 1 only when a numeric balance came back. Otherwise the
                    ' client, instalment and balance are zeroed so the insert still has numeric
                    ' values.
                    If Not IsNumeric(VL_Saldo_Titulo_CR) Then
                        VL_Saldo_Titulo_CR = 0
                        Nr_Carteira_ITU = 0
                        Id_Titulo_Localizado = 0
                        Cd_Parcela_CR = 0
                    Else
                        Id_Titulo_Localizado = 1
                    End If

                    ' Each amount is 11 integer digits plus 2 decimals joined with a comma, e.g.
                    ' "00000001234" and "56" give "00000001234,56". CDbl reads this as 1234.56
                    ' only when the current culture uses a comma as its decimal separator.
                    VL_Abatimento_Titulo_ITU = Mid(Linha, 153, 11) & "," & Mid(Linha, 164, 2)
                    Dim VL_Other_Creditis As String = Mid(Linha, 254, 11) & "," & Mid(Linha, 265, 2)
                    VL_Pago_Titulo_ITU = Mid(Linha, 280, 11) & "," & Mid(Linha, 291, 2)
                    VL_Despesas_Cobranca_ITU = Mid(Linha, 241, 11) & "," & Mid(Linha, 252, 2)
                    VL_Valor_Titulo_ITU = Mid(Linha, 267, 11) & "," & Mid(Linha, 278, 2)
                    VL_Mora_Titulo_ITU = Mid(Linha, 176, 11) & "," & Mid(Linha, 187, 2)
                    ' The title value is replaced by title value plus paid value; other credits
                    ' are summed with interest into a separate Double.
                    VL_Valor_Titulo_ITU = CDbl(VL_Valor_Titulo_ITU) + CDbl(VL_Pago_Titulo_ITU)
                    Dim VL_Other_Creditis_Dbl As Double = CDbl(VL_Other_Creditis) + CDbl(VL_Mora_Titulo_ITU)

                    ' Defaults to 0 because the invoice code is inserted unquoted and may be
                    ' missing or null.
                    If Not IsNumeric(Cd_Nota_Fiscal_CR) Then
                        Cd_Nota_Fiscal_CR = 0
                    End If

                    ' The label is set but never cleared here, so it reads "Sim" if any line in
                    ' the file was a grouped boleto.
                    If X_Boleto_Agrupado_CR = 1 Then
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If Not IsNumeric(VL_Parcela_Original_Titulo_Agrupado) Then
                        VL_Parcela_Original_Titulo_Agrupado = "0"
                    End If

                    ' Only occurrence 06 keeps a credit date; forcing the year to "00" makes the
                    ' insert write NULL for DT_CREDITO.
                    If Trim(Mid(Linha, 109, 2)) <> "06" Then
                        Ano_Credito = "00"
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(Linha, 117, 8) & " ]"
                    Application.DoEvents()

                    Dim CnBanco_Ins As Connection
                    CnBanco_Ins = ConexaoBd.CnBanco
                    ' Values are positional, so the VALUES list must stay in the same order as the
                    ' column list. Numbers are converted with CDbl and their comma swapped for a
                    ' point for SQL. Dates are built as year, month and day text and become NULL
                    ' when the year is "00".
                    Dim Sql_Ins As String = "INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (" &
                                       "    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                       "                 CD_LANCAMENTO, " &
                                       "         X_BOLETO_AGRUPADO, " &
                                       "           NR_PARCELA, " &
                                       "        CD_NOTA_FATURAMENTO, " &
                                       "                    CD_CLIENTE, " &
                                       "         CD_USUARIO, " &
                                       "            CD_RETORNO_BANCO, " &
                                       "             NR_DOCUMENTO, " &
                                       "         DS_IDENTIFICACAO_TITULO, " &
                                       "          NR_NOSSO_NUMERO, " &
                                       "         DT_VENCIMENTO, " &
                                       "                                                                           DT_CREDITO, " &
                                       "                                                                           VL_DESPESAS, " &
                                       "                           VL_TITULO, " &
                                       "                           VL_PAGO, " &
                                       "                               VL_DESCONTO, " &
                                       "                                                                           VL_JURO, " &
                                       "                                                                            VL_SALDO, " &
                                       "                                 X_LOCALIZADO, " &
                                       "          DS_IDENTIFICACAO_OCORRENCIA, " &
                                       "          DS_MOTIVO_OCORRENCIA_HUM, " &
                                       "          DS_MOTIVO_OCORRENCIA_DOIS, " &
                                       "          DS_MOTIVO_OCORRENCIA_TRES, " &
                                       "          DS_MOTIVO_OCORRENCIA_QUATRO, " &
                                       "          DS_MOTIVO_OCORRENCIA_CINCO)" &
                                       "VALUES  " & _
                                       "                                         (" & _
                                       Replace(CDbl(VL_Parcela_Original_Titulo_Agrupado), ",", ".") & ", " & _
                                       Cd_Lancamento_CR & ", " & _
                                       X_Boleto_Agrupado_CR & ", " & _
                                       Cd_Parcela_CR & ", " & _
                                       Cd_Nota_Fiscal_CR & ", " & _
                                       Nr_Carteira_ITU & ", " & _
                                       Codigo_Usuario & ", " & _
                                       Integer.Parse(Mid(Linha, 109, 2), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture) & ", " & _
                     IIf(Trim(Nr_Titulo_Banco_Cliente_ITU) = "", 0, Nr_Titulo_Banco_Cliente_ITU) & ", '" & _
                                       Replace(Mid(Linha, 127, 20), "'", "''") & "', '" & _
                                       Replace(Nr_Nosso_Numero_ITU, "'", "''") & "', " & _
                     IIf(Trim(Ano) <> "00", " CONVERT(DATETIME, '" & Replace(Ano & Mes & Dia, "'", "''") & "', 102), ", "NULL,") & _
                     IIf(Trim(Ano_Credito) <> "00", " CONVERT(DATETIME, '" & Replace(Ano_Credito & Mes_Credito & Dia_Credito, "'", "''") & "', 102), ", "NULL,") & _
                                       Replace(CDbl(VL_Mora_Titulo_ITU), ",", ".") & ", " & _
                                       Replace(CDbl(VL_Abatimento_Titulo_ITU), ",", ".") & ", " & _
                                       Replace(CStr(VL_Other_Creditis_Dbl), ",", ".") & ", " & _
                                       Replace(CDbl(VL_Despesas_Cobranca_ITU), ",", ".") & ", " & _
                                       Replace(VL_Valor_Titulo_ITU, ",", ".") & ", " & _
                                       Replace(CDbl(VL_Saldo_Titulo_CR), ",", ".") & ", '" & _
                                       Id_Titulo_Localizado & "', '" & _
                                       Replace(Ds_Ocorrencia_CB, "'", "''") & "', '" & _
                                       Replace(Ds_Motivo_Ocorrencia_CNAB_Hum, "'", "''") & "', '" & _
                                       Ds_Motivo_Ocorrencia_CNAB_Dois & "', '" & _
                                       Ds_Motivo_Ocorrencia_CNAB_Tres & "', '" & _
                                       Ds_Motivo_Ocorrencia_CNAB_Quatro & "', '" & _
                     Ds_Motivo_Ocorrencia_CNAB_Cinco & "')"

                    ' Each detail line is inserted as soon as it is parsed; lines are not batched.
                    CnBanco_Ins.Execute(Sql_Ins)
                End If

                ' ReadLine returns Nothing at end of file, which ends the loop.
                Linha = Arquivo.ReadLine

            Loop

            Cursor = Cursors.Default

            ' The file is closed before the grid reload so it is released even if the reload takes
            ' time.
            Arquivo.Close()

            'Carrega Grid.
            Carrega_Grid()

            Rs_Titulo_Parcela_CR = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Whatever line failed, the file handle and cursor are released before the error is
            ' reported.
            Arquivo.Close()
            Cursor = Cursors.Default
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
