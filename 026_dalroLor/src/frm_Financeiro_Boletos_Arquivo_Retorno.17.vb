' Imports a fixed-width CNAB 400 bank return file for the agreement typed in txt_Convenio, turning
' each title record into a row of TMP_FINANCEIRO_BOLETOS_RETORNO for the current user, and then
' calls Carrega_Grid. The agreement number, the length of the file's first line and the bank code
' in the file header are checked first, and a failed check shows a message and stops the import.
' Each detail line is matched to a receivable installment by its nosso número and agreement. Its
' amounts, dates and occurrence codes are then sliced out by position, adjusted and inserted. The
' work uses the shared connection CnBanco and the non-local fields X_Boleto_Agrupado_CR,
' X_Lancar_Tarfica_Desconto and Cod_Banco_Arquivo.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Reflection

Imports System.IO.IsolatedStorage

Imports ADODB
Imports jalneMex

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ds_Arquivo is the full path of the return file. Nothing is written to the database until
    ''' every validation ahead of the Try block has passed.
    ''' </summary>
    Sub Ler_Retorno_Bradesco(ByVal Ds_Arquivo As String) 'Leitura do arquivo retorno da Bradesco - Pega titulos de Duplicatas

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        ' An agreement code that is not numeric gets an error icon here. The check on the next
        ' step then sees it and aborts, so the agreement text can later be concatenated into SQL
        ' as a number.
        If Not IsNumeric(txt_Convenio.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        ' When Verifica_ErrorProvider reports pending errors on the form, the import stops before
        ' the file is opened and focus moves to the offending control.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        ' This per-agreement setting later decides which positions of each detail line hold the
        ' credit date. A value of 2 selects positions 296 to 301, and any other value selects 111
        ' to 116.
        Dim Tp_NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO As Integer = retornarValorConsulta(Of Integer)(String.Format("SELECT NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {0}", txt_Convenio.Text), 0, False)

        Dim sReceb As StreamReader

        Dim Reg As String

        ' The first line read here is the header. It is also the first record the main loop
        ' processes, so it must not be read a second time.
        sReceb = File.OpenText(Ds_Arquivo)

        'Verifica se o Layout do Convênio é de 400 Posições 
        Reg = sReceb.ReadLine

        ' An empty file also ends here, because ReadLine returns Nothing and Len of Nothing is 0.
        If Len(Reg) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" + vbNewLine + "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." + vbNewLine + "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            sReceb.Close()
            sReceb = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If

        Dim Dia As String = ""
        Dim Mes As String = ""
        Dim ano As String = ""

        Dim Dia_Credito As String = ""
        Dim Mes_Credito As String = ""
        Dim Ano_Credito As String = ""

        Dim rs As New ADODB.Recordset
        Dim sSql As String

        Dim X_CD_LANCAMENTO As String = ""
        Dim X_CD_NOTA_FATURAMENTO As String = ""
        Dim X_CD_CLIENTE As String = ""
        Dim X_NR_PARCELA As String = ""
        Dim X_DS_IDENTIFICACAO_TITULO As String = ""
        Dim X_CD_RETORNO_BANCO As String = ""
        Dim X_DS_MOTIVO_OCORRENCIA_HUM As String = ""
        Dim X_DS_MOTIVO_OCORRENCIA_DOIS As String = ""
        Dim X_DS_MOTIVO_OCORRENCIA_TRES As String = ""
        Dim X_DS_MOTIVO_OCORRENCIA_QUATRO As String = ""
        Dim X_DS_MOTIVO_OCORRENCIA_CINCO As String = ""
        Dim X_LOCALIZADO As Int64 = 0
        Dim X_VL_SALDO As String = ""
        Dim X_VL_JURO As String = ""
        Dim X_VL_OUTROS_CREDITOS As String = ""
        Dim X_VL_PAGO As String = ""
        Dim X_VL_DESCONTO As String = ""
        Dim X_VL_DESPESAS As String = ""
        Dim X_VL_TITULO As String = ""
        Dim X_VL_PARCELA_ORIGINAL_TITULO_AGRUPADO As String = ""

        ' The connection object is filled from the main form and the global login state, and only
        ' serves to build the Boleto helper below.
        Dim Conexao As New jalneMex.Conexao
        With Conexao
            .Ds_Usuario = frm_Principal.st_Usuario.Text
            .Ds_Periodo = frm_Principal.st_Periodo.Text
            .Ds_UF = frm_Principal.st_UF.Text
            .st_Status_Principal = frm_Principal.st_Status
            .Tag_Exportacao = ""
            .frm_Pai_Principal = frm_Principal
            .CnBanco_Principal = CnBanco
            .Codigo_Empresa_Principal = Codigo_Empresa
            .Codigo_Filial_Principal = Codigo_Filial
            .Codigo_Usuario_Principal = Codigo_Usuario
            .ErrorProvider_Principal = frm_Principal.ErrorProvider
            .img_Menus_Principal = frm_Principal.img_Menus
            .sta_Menu_Principal = frm_Principal.sta_Menu
            .Loading_Principal = frm_Principal.Loading
            .User_DB_Principal = User_DB
            .Senha_DB_Principal = Senha_DB
            .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
            .Ds_Server_Name_Principal = Ds_ServerName_Relatorio
            .frm_Chamou_Principal = frm_Chamou
        End With
        ' Boleto translates the two-character occurrence and motive codes of each detail line, and
        ' its return values are stored in the DS_ text columns.
        Dim Boleto As New jalneMex.Boleto(Conexao)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()

        Dim Tp_Data_Baixa_Convenio As Long = Val(Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()

        ' The agreement's bank code is later compared as text with the three characters at
        ' positions 77 to 79 of the header. Leading zeros must therefore agree, so "37" would not
        ' match "037".
        Dim Cod_Banco_Convenio As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        ' This exit happens outside the Try block, so the reader opened above is closed by hand.
        If Not IsNumeric(Cod_Banco_Convenio) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            sReceb.Close()
            sReceb = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If

        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Only this user's earlier rows are removed, so other users' pending imports in the
            ' same table are left intact.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' The loop covers every line, header first. Lines starting with neither "02" nor "1"
            ' are read past without any action.
            Do While Reg IsNot Nothing
                Me.Cursor = Cursors.WaitCursor

                ' These are reset for every line so that a note number, grouped amount, bank
                ' return code or grouped flag from the previous record cannot carry over into this
                ' one.
                X_CD_NOTA_FATURAMENTO = ""
                X_VL_PARCELA_ORIGINAL_TITULO_AGRUPADO = ""
                X_CD_RETORNO_BANCO = ""
                X_Boleto_Agrupado_CR = 0

                If Mid(Reg, 1, 2) = "02" Then
                    ' Cod_Banco_Arquivo is not local, so the bank code of the last header read
                    ' remains visible outside this method.
                    Cod_Banco_Arquivo = Mid(Reg, 77, 3)

                    ' On a mismatch the import stops inside the Try block without reaching
                    ' Carrega_Grid. The temporary table has already been cleared at that point and
                    ' stays empty for this user.
                    If Cod_Banco_Arquivo <> Cod_Banco_Convenio Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbNewLine & vbNewLine & _
                           "Banco do Arquivo Retorno: " & Mid(Reg, 80, 15), MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        sReceb.Close()
                        Me.Cursor = Cursors.Default
                        txt_Convenio.Focus()
                        Exit Sub
                    End If


                End If

                ' Only lines starting with "1" are treated as title records, and only they produce
                ' an insert.
                If Mid(Reg, 1, 1) = "1" Then

                    ' The due date comes from positions 147 to 152 as two-digit day, month and
                    ' year. These become DT_VENCIMENTO.
                    Dia = Mid(Reg, 147, 2)
                    Mes = Mid(Reg, 149, 2)
                    ano = Mid(Reg, 151, 2)

                    If Tp_NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO = 2 Then 'Verifica tipo Dt Credito em 295/300

                        Dia_Credito = Mid(Reg, 296, 2)
                        Mes_Credito = Mid(Reg, 298, 2)
                        Ano_Credito = Mid(Reg, 300, 2)

                    Else

                        Dia_Credito = Mid(Reg, 111, 2)
                        Mes_Credito = Mid(Reg, 113, 2)
                        Ano_Credito = Mid(Reg, 115, 2)

                    End If

                    ' These provisional values from positions 40 to 45 and 46 to 51 only feed the
                    ' status message. The lookup below replaces them with database values, or with
                    ' 0 when no installment is found.
                    X_CD_LANCAMENTO = Mid(Reg, 40, 6)
                    X_NR_PARCELA = Mid(Reg, 46, 6)
                    ' The occurrence code at positions 109 to 110 is translated here. The same raw
                    ' code is also tested for "06" in the adjustments and is stored as an integer
                    ' in CD_RETORNO_BANCO.
                    X_DS_IDENTIFICACAO_TITULO = Boleto.Get_Ocorrencia_Bradesco(Mid(Reg, 109, 2))
                    ' Five motive codes of two characters each are read back to back, from
                    ' position 319 through 328.
                    X_DS_MOTIVO_OCORRENCIA_HUM = Boleto.Get_Motivo_Ocorrencia_Bradesco(Mid(Reg, 319, 2))
                    X_DS_MOTIVO_OCORRENCIA_DOIS = Boleto.Get_Motivo_Ocorrencia_Bradesco(Mid(Reg, 321, 2))
                    X_DS_MOTIVO_OCORRENCIA_TRES = Boleto.Get_Motivo_Ocorrencia_Bradesco(Mid(Reg, 323, 2))
                    X_DS_MOTIVO_OCORRENCIA_QUATRO = Boleto.Get_Motivo_Ocorrencia_Bradesco(Mid(Reg, 325, 2))
                    X_DS_MOTIVO_OCORRENCIA_CINCO = Boleto.Get_Motivo_Ocorrencia_Bradesco(Mid(Reg, 327, 2))

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & X_CD_LANCAMENTO & " ]"
                    Application.DoEvents()

                    ' The nosso número at positions 71 to 81 must be numeric before it is used in
                    ' the query. A blank or non-numeric value counts as not found.
                    If IsNumeric(Mid(Reg, 71, 11)) Then

                        With rs
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            sSql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                                    "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " & _
                                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                                    "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(Trim(Mid(Reg, 71, 11)) = "", 0, Mid(Reg, 71, 11)) & ") " & _
                                                    "AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                            ' If several installments share the nosso número and agreement, only
                            ' the first row returned is used.
                            Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, sSql)

                            sSql = String.Empty

                            If .RecordCount > 0 Then
                                X_CD_LANCAMENTO = .Fields("CD_LANCAMENTO").Value
                                If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then X_CD_NOTA_FATURAMENTO = .Fields("CD_NOTA_FATURAMENTO").Value
                                X_CD_CLIENTE = .Fields("CD_CLIENTE").Value
                                ' A NULL grouped original amount becomes "0", so it can always be
                                ' passed through CDbl at insert time.
                                X_VL_PARCELA_ORIGINAL_TITULO_AGRUPADO = If(IsDBNull(.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), "0", .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)
                                X_VL_SALDO = .Fields("VL_SALDO").Value
                                X_NR_PARCELA = .Fields("NR_PARCELA").Value

                                ' Setting the flag to 1 also makes the label further down show
                                ' "Sim".
                                If .Fields("X_BOLETO_AGRUPADO").Value = True Then X_Boleto_Agrupado_CR = 1
                            Else
                                X_VL_SALDO = ""
                                X_CD_LANCAMENTO = 0
                                X_NR_PARCELA = 0
                            End If

                            .Close()

                        End With

                    Else
                        X_VL_SALDO = ""
                        X_CD_LANCAMENTO = 0
                        X_NR_PARCELA = 0
                    End If

                    ' A blank balance means the title was not found. The client, installment and
                    ' balance are then stored as 0, and X_LOCALIZADO records whether a match
                    ' existed (1) or not (0).
                    If Not IsNumeric(X_VL_SALDO) Then
                        X_VL_SALDO = 0
                        X_CD_CLIENTE = 0
                        X_LOCALIZADO = 0
                        X_NR_PARCELA = 0
                    Else
                        X_LOCALIZADO = 1
                    End If

                    ' Each amount is 11 integer digits followed by 2 decimals, joined with a
                    ' comma. For example "00000010000" and "50" give "00000010000,50", which CDbl
                    ' reads as 10000.5. That reading relies on a culture whose decimal separator
                    ' is a comma.
                    X_VL_TITULO = Mid(Reg, 153, 11) & "," & Mid(Reg, 164, 2)
                    X_VL_PAGO = Mid(Reg, 254, 11) & "," & Mid(Reg, 265, 2)
                    X_VL_DESCONTO = Mid(Reg, 241, 11) & "," & Mid(Reg, 252, 2)
                    X_VL_JURO = Mid(Reg, 267, 11) & "," & Mid(Reg, 278, 2)
                    X_VL_OUTROS_CREDITOS = Mid(Reg, 280, 11) & "," & Mid(Reg, 291, 2)
                    X_VL_DESPESAS = Mid(Reg, 176, 11) & "," & Mid(Reg, 187, 2)
                    ' Other credits are folded into interest, so VL_JURO stores their sum and no
                    ' separate column receives other credits.
                    X_VL_JURO = CDbl(X_VL_JURO) + CDbl(X_VL_OUTROS_CREDITOS)


                    ' For occurrence "06" with no interest reported, any overpayment is booked as
                    ' interest and the paid value is reset to the face value. For example, a title
                    ' of 100,00 paid with 102,50 stores interest 2.5 and paid 100.
                    If X_VL_PAGO > X_VL_TITULO AndAlso X_VL_JURO = "0" AndAlso Mid(Reg, 109, 2) = "06" Then

                        X_VL_JURO = CDbl(X_VL_JURO) + (CDbl(X_VL_PAGO) - CDbl(X_VL_TITULO))

                        If CDbl(X_VL_PAGO) > 0 Then
                            X_VL_PAGO = X_VL_TITULO
                        End If

                    ElseIf X_VL_PAGO < X_VL_TITULO And X_VL_DESCONTO = 0 AndAlso Mid(Reg, 109, 2) = "06" Then

                        X_VL_DESCONTO = CDbl(X_VL_DESCONTO) + (CDbl(X_VL_TITULO) - CDbl(X_VL_PAGO))

                        If CDbl(X_VL_PAGO) > 0 Then
                            X_VL_PAGO = X_VL_TITULO
                        End If

                    End If

                    If Not IsNumeric(X_CD_NOTA_FATURAMENTO) Then
                        X_CD_NOTA_FATURAMENTO = 0
                    End If

                    ' The label is only ever set to "Sim" here and is never cleared in this
                    ' method. Once any grouped title appears, it keeps showing "Sim" for the rest
                    ' of the file.
                    If X_Boleto_Agrupado_CR = 1 Then
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If Not IsNumeric(X_VL_PARCELA_ORIGINAL_TITULO_AGRUPADO) Then
                        X_VL_PARCELA_ORIGINAL_TITULO_AGRUPADO = "0"
                    End If

                    ' When the form-level flag is off, bank expenses are stored as zero instead of
                    ' the value from positions 176 to 188.
                    If X_Lancar_Tarfica_Desconto = False Then
                        X_VL_DESPESAS = 0
                    End If

                    ' Separators are stripped from positions 117 to 124 so that the value can go
                    ' into SQL unquoted. For example, "123-4/5." becomes "12345", and anything
                    ' still not numeric is stored as 0.
                    If Trim(Mid(Reg, 117, 8)) <> "" Then
                        X_CD_RETORNO_BANCO = Replace(Mid(Reg, 117, 8), "-", "")
                        X_CD_RETORNO_BANCO = Replace(X_CD_RETORNO_BANCO, "/", "")
                        X_CD_RETORNO_BANCO = Replace(X_CD_RETORNO_BANCO, ".", "")
                    End If

                    If Not IsNumeric(X_CD_RETORNO_BANCO) Then
                        X_CD_RETORNO_BANCO = 0
                    End If
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(Reg, 117, 10) & " ]"
                    Application.DoEvents()

                    ' Numbers pass through CDbl and then have their comma swapped for a dot, so
                    ' SQL Server always receives dot-decimal literals. Text fields have single
                    ' quotes doubled. Both dates are assembled as year, month and day digits, and
                    ' a year of "00" (or a blank credit year) inserts NULL. The values map by
                    ' position: the occurrence code fills CD_RETORNO_BANCO, the cleaned digits
                    ' from positions 117 to 124 fill NR_DOCUMENTO, and positions 127 to 146 fill
                    ' DS_IDENTIFICACAO_TITULO.
                    CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (" & _
                                    "    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO," & _
                                    "                 CD_LANCAMENTO," & _
                                    "         X_BOLETO_AGRUPADO," & _
                                    "           NR_PARCELA," & _
                                    "        CD_NOTA_FATURAMENTO," & _
                                    "                    CD_CLIENTE," & _
                                    "         CD_USUARIO," & _
                                    "            CD_RETORNO_BANCO," & _
                                    "             NR_DOCUMENTO," & _
                                    "         DS_IDENTIFICACAO_TITULO," & _
                                    "         NR_NOSSO_NUMERO," & _
                                    "               DT_VENCIMENTO," & _
                                    "                                                                DT_CREDITO," & _
                                    "                                                                                                                                   VL_DESPESAS," & _
                                    "                           VL_TITULO," & _
                                    "                           VL_PAGO," & _
                                    "                               VL_DESCONTO," & _
                                    "                           VL_JURO," & _
                                    "                           VL_SALDO," & _
                                    "                                  X_LOCALIZADO," & _
                                    "           DS_IDENTIFICACAO_OCORRENCIA," & _
                                    "           DS_MOTIVO_OCORRENCIA_HUM," & _
                                    "           DS_MOTIVO_OCORRENCIA_DOIS," & _
                                    "           DS_MOTIVO_OCORRENCIA_TRES," & _
                                    "           DS_MOTIVO_OCORRENCIA_QUATRO," & _
                                    "           DS_MOTIVO_OCORRENCIA_CINCO)" & _
                                    "VALUES                                         (" & Replace(CDbl(X_VL_PARCELA_ORIGINAL_TITULO_AGRUPADO), ",", ".") & ", " & X_CD_LANCAMENTO & ", " & X_Boleto_Agrupado_CR & ", " & X_NR_PARCELA & ", " & X_CD_NOTA_FATURAMENTO & ", " & X_CD_CLIENTE & ", " & Codigo_Usuario & ", " & CInt(Mid(Reg, 109, 2)) & ", " & X_CD_RETORNO_BANCO & ", " & _
                                    "'" & Replace(Mid(Reg, 127, 20), "'", "''") & "', " & _
                                    "'" & Replace(Mid(Reg, 71, 11), "'", "''") & "', " & _
                                    IIf(Trim(ano) <> "00", " CONVERT(DATETIME, '" & Replace(ano & Mes & Dia, "'", "''") & "', 102)", "NULL") & ", " & _
                                    IIf(Trim(Ano_Credito) <> "00" And Trim(Ano_Credito) <> "", " CONVERT(DATETIME, '" & Replace(Ano_Credito & Mes_Credito & Dia_Credito, "'", "''") & "', 102)", "NULL") & ", " & _
                                    Replace(CDbl(X_VL_DESPESAS), ",", ".") & ", " & Replace(CDbl(X_VL_TITULO), ",", ".") & ", " & Replace(CDbl(X_VL_PAGO), ",", ".") & ", " & Replace(CDbl(X_VL_DESCONTO), ",", ".") & ", " & Replace(CDbl(X_VL_JURO), ",", ".") & ", " & Replace(CDbl(X_VL_SALDO), ",", ".") & ", '" & _
                                    X_LOCALIZADO & "', '" & Replace(X_DS_IDENTIFICACAO_TITULO, "'", "''") & "', '" & Replace(X_DS_MOTIVO_OCORRENCIA_HUM, "'", "''") & "', '" & Replace(X_DS_MOTIVO_OCORRENCIA_DOIS, "'", "''") & "', '" & Replace(X_DS_MOTIVO_OCORRENCIA_TRES, "'", "''") & "', '" & Replace(X_DS_MOTIVO_OCORRENCIA_QUATRO, "'", "''") & "', '" & Replace(X_DS_MOTIVO_OCORRENCIA_CINCO, "'", "''") & "')")
                End If

                ' When the end of the file is reached, ReadLine returns Nothing and the loop ends
                ' after this pass.
                Reg = sReceb.ReadLine

                Me.Cursor = Cursors.Default

                Application.DoEvents()
            Loop

            sReceb.Close()

            ' Carrega_Grid runs only after every line has been inserted.
            Call Carrega_Grid()

            rs = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure inside the loop leaves the rows already inserted in the temporary table.
            ' The reader is closed and the cursor restored before the error is reported.
            sReceb.Close()
            Me.Cursor = Cursors.Default
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
