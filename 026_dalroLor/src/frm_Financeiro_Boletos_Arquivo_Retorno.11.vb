' Imports a 400-column bank return file for the convenio typed in txt_Convenio and turns each
' detail line into a row of the temporary table TMP_FINANCEIRO_BOLETOS_RETORNO, keyed by the
' current user. Before reading the lines, Ler_Retorno_Sofisa checks the form and the first line of
' the file. It then reads two settings from the convenio view: which credit-date columns to use,
' and which bank code the file must carry. Inside the Try it clears the user's temporary rows and
' checks the header's bank code. For every line starting with "1" it looks up the matching
' receivable installment, cuts out the fixed-width amounts and dates, and inserts one row. Status
' texts followed by Application.DoEvents keep the window repainting during the long run.
Imports ADODB
Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ds_Arquivo is the path of the return file. Every exit taken after the file is opened closes
    ''' the reader first, including the Catch.
    ''' </summary>
    Public Sub Ler_Retorno_Sofisa(Ds_Arquivo As String)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        ' The convenio text is later joined directly into several SQL filters, so it has to be
        ' numeric before any query runs.
        If Not IsNumeric(Me.txt_Convenio.Text) Then

            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            Exit Sub

        End If

        Dim Arquivos As System.IO.StreamReader

        Arquivos = System.IO.File.OpenText(Ds_Arquivo)

        Dim Campo As String

        ' This first line is only read once. It is measured here and is also the first line
        ' handled by the loop below.
        Campo = Arquivos.ReadLine()

        ' An empty file makes ReadLine return Nothing, whose Len is 0, so it is rejected here too.
        ' Only the first line's length is checked. A first line of 240 characters, for example,
        ' stops the import.
        If Len(Campo) < 400 Then

            MsgBox("Layout do Convênio deve ser de CNAB400!" & Chr(13) & Chr(10) & "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & Chr(13) & Chr(10) & "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Arquivos.Close()

            Arquivos = Nothing

            Me.txt_Convenio.Focus()

            Exit Sub

        End If

        Dim Ano As String, Mes As String, Dia As String, Ano_Credito As String, Mes_Credito As String, Dia_Credito As String,
            Rs_Baixa_Arquivo_Retorno As New ADODB.Recordset, Cd_Lancamento As String, Sql As String, Cd_Nota_Faturamento As String = "", Cd_Cliente As String = "",
            Nr_Parcela As String = "", Codigo_Movimentacao As String = "",
            Nosso_Numero As String = "", Valor_Nominal_Titulo As String = "", Valor_Desconto_Concedido As String = "",
            Valor_Juro_Mora As String = "", Valor_Saldo_Titulo As String = "", Titulo_Localizado As Long = Nothing, Texto_Complementar As String = Nothing, Valor_Pago As String = "",
            Identificacao_Ocorrencia As String = Nothing, Valor_Titulo As String = "", Valor_Despesas As String = Nothing, Cd_Retorno_Banco As String = Nothing,
            Valor_Parcela_Original As String = ""

        Dim Cls_Conexao As New jalneMex.Conexao

        Cls_Conexao.Ds_Usuario = frm_Principal.st_Usuario.Text
        Cls_Conexao.Ds_Periodo = frm_Principal.st_Periodo.Text
        Cls_Conexao.Ds_UF = frm_Principal.st_UF.Text
        Cls_Conexao.st_Status_Principal = frm_Principal.st_Status
        Cls_Conexao.Tag_Exportacao = ""
        Cls_Conexao.frm_Pai_Principal = frm_Principal
        Cls_Conexao.CnBanco_Principal = CnBanco
        Cls_Conexao.Codigo_Empresa_Principal = Codigo_Empresa
        Cls_Conexao.Codigo_Filial_Principal = Codigo_Filial
        Cls_Conexao.Codigo_Usuario_Principal = Codigo_Usuario
        Cls_Conexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
        Cls_Conexao.img_Menus_Principal = frm_Principal.img_Menus
        Cls_Conexao.sta_Menu_Principal = frm_Principal.sta_Menu
        Cls_Conexao.Loading_Principal = frm_Principal.Loading
        Cls_Conexao.User_DB_Principal = User_DB
        Cls_Conexao.Senha_DB_Principal = Senha_DB
        Cls_Conexao.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
        Cls_Conexao.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
        Cls_Conexao.frm_Chamou_Principal = frm_Chamou

        Dim Cls_Boleto As New jalneMex.Boleto(Cls_Conexao)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()

        ' Val turns an empty or non-numeric result into 0, so any setting other than 2 takes the
        ' credit date from column 111.
        Dim Tipo_Data_Baixa_Titulo_Arquivo_Retorno As Long = Val(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Me.txt_Convenio.Text, "", ""))

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()

        Dim Codigo_Bacen As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Me.txt_Convenio.Text, "", "")

        ' The header's three-character bank code is later compared with this value as a string, so
        ' both must match exactly: "001" does not equal "1".
        If Not IsNumeric(Codigo_Bacen) = True Then

            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Arquivos.Close()

            Me.txt_Convenio.Focus()

            Exit Sub

        End If

        Me.Cursor = Cursors.WaitCursor

        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Only the current user's rows are deleted, so one user's import leaves other users'
            ' rows untouched while replacing that user's previous results.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' ReadLine returns Nothing at end of file, which ends the loop. Lines starting with
            ' neither "02" nor "1" are read and skipped.
            While Not Campo Is Nothing

                ' These are reset for every line so that an invoice code or grouped-boleto flag
                ' found for an earlier title cannot carry over to a title that is not located.
                Cd_Nota_Faturamento = "" : X_Boleto_Agrupado_CR = Nothing

                ' On the header line, columns 77 to 79 hold the bank code. A mismatch ends the
                ' import before Carrega_Grid runs, leaving any rows already inserted in the
                ' temporary table.
                If Mid(Campo, 1, 2) = "02" Then

                    Cod_Banco_Arquivo = Mid(Campo, 77, 3)

                    If Cod_Banco_Arquivo <> Codigo_Bacen Then

                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & Chr(13) & Chr(10) & Chr(13) & Chr(10) &
                               "Banco do Arquivo Retorno: " & Mid(Campo, 80, 15), MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Arquivos.Close()

                        Me.Cursor = Cursors.Default

                        Me.txt_Convenio.Focus()

                        Exit Sub

                    End If

                End If

                ' Detail line. The due date comes from columns 147 to 152 as two-digit year, month
                ' and day, in that order.
                If Mid(Campo, 1, 1) = "1" Then

                    Ano = Mid(Campo, 147, 2)

                    Mes = Mid(Campo, 149, 2)

                    Dia = Mid(Campo, 151, 2)

                    ' Setting 2 takes the credit date from columns 386 to 391. Any other value
                    ' takes it from 111 to 116, in the same year, month, day order.
                    If Tipo_Data_Baixa_Titulo_Arquivo_Retorno = 2 Then

                        Ano_Credito = Mid(Campo, 386, 2)

                        Mes_Credito = Mid(Campo, 388, 2)

                        Dia_Credito = Mid(Campo, 390, 2)

                    Else

                        Ano_Credito = Mid(Campo, 111, 2)

                        Mes_Credito = Mid(Campo, 113, 2)

                        Dia_Credito = Mid(Campo, 115, 2)

                    End If

                    ' The launch code and installment come from six-character fields at 40 and 46,
                    ' and the nosso numero from eight characters at 63. All three may be replaced
                    ' by the lookup below.
                    Cd_Lancamento = Mid(Campo, 40, 6)

                    Nr_Parcela = Mid(Campo, 46, 6)

                    Nosso_Numero = Mid(Campo, 63, 8)

                    ' A non-numeric value in columns 117 to 126 is stored as 0.
                    If IsNumeric(Mid(Campo, 117, 10)) Then

                        Cd_Retorno_Banco = Mid(Campo, 117, 10)

                    Else

                        Cd_Retorno_Banco = 0

                    End If

                    Codigo_Movimentacao = Mid(Campo, 109, 2)

                    Identificacao_Ocorrencia = "Liquidação Normal"

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & Cd_Lancamento & " ]"
                    Application.DoEvents()

                    With Rs_Baixa_Arquivo_Retorno

                        .ActiveConnection = CnBanco

                        ' A client-side cursor makes RecordCount return the real row count, which
                        ' the test below depends on.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' When both file fields are numeric, the installment is found by launch
                        ' code and installment within the convenio. Otherwise it is found by nosso
                        ' numero, with a non-numeric value replaced by 0 so the SQL stays
                        ' well-formed.
                        If IsNumeric(Cd_Lancamento) And IsNumeric(Nr_Parcela) Then

                            Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " &
                          "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, " &
                          "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                          "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                          "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " &
                          "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                          "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Cd_Lancamento & ") AND " &
                          "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Nr_Parcela & ") AND " &
                          "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & Me.txt_Convenio.Text & ")"

                        Else

                            Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " &
                          "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, " &
                          "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                          "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                          "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " &
                          "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                          "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(Not IsNumeric(Nosso_Numero), 0, Nosso_Numero) & ") AND " &
                          "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & Me.txt_Convenio.Text & ")"

                        End If

                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs_Baixa_Arquivo_Retorno, Sql)

                        Sql = String.Empty

                        ' Only the first returned row is used. Its launch code and installment
                        ' overwrite the file's values, so a title found by nosso numero is still
                        ' written with its database keys.
                        If .RecordCount > 0 Then

                            Cd_Lancamento = .Fields("CD_LANCAMENTO").Value

                            If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) = True Then

                                Cd_Nota_Faturamento = .Fields("CD_NOTA_FATURAMENTO").Value

                            End If

                            Cd_Cliente = .Fields("CD_CLIENTE").Value

                            Valor_Parcela_Original = .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value.ToString

                            Valor_Saldo_Titulo = .Fields("VL_SALDO").Value

                            Nr_Parcela = .Fields("NR_PARCELA").Value

                            If .Fields("X_BOLETO_AGRUPADO").Value = True Then

                                X_Boleto_Agrupado_CR = 1

                            End If

                        Else

                            ' With no match, the launch code and installment become 0 and the
                            ' balance becomes empty, which the next check marks as not located.
                            Valor_Saldo_Titulo = ""

                            Valor_Parcela_Original = ""

                            Cd_Lancamento = 0

                            Nr_Parcela = 0

                        End If

                        ' Closing after each line lets the same Recordset object be reopened for
                        ' the next detail line.
                        .Close()

                    End With

                    ' The balance decides whether the title counts as found. A non-numeric balance
                    ' stores 0 for the balance, client and installment, and X_LOCALIZADO 0. Any
                    ' numeric balance, including 0, stores 1.
                    If IsNumeric(Valor_Saldo_Titulo) = False Then

                        Valor_Saldo_Titulo = 0

                        Cd_Cliente = 0

                        Titulo_Localizado = 0

                        Nr_Parcela = 0

                    Else

                        Titulo_Localizado = 1

                    End If

                    ' Each amount is eleven integer digits plus two decimal digits joined with a
                    ' comma. For example, "00000012345" and "67" give "00000012345,67", which CDbl
                    ' reads as 12345.67 under a comma-decimal culture. The insert later swaps the
                    ' comma for a dot.
                    Valor_Titulo = Mid(Campo, 153, 11) & "," & Mid(Campo, 164, 2)

                    Valor_Nominal_Titulo = Mid(Campo, 254, 11) & "," & Mid(Campo, 265, 2)

                    Valor_Desconto_Concedido = Mid(Campo, 280, 11) & "," & Mid(Campo, 291, 2)

                    Valor_Juro_Mora = Mid(Campo, 241, 11) & "," & Mid(Campo, 252, 2)

                    Valor_Pago = Mid(Campo, 267, 11) & "," & Mid(Campo, 278, 2)

                    Valor_Despesas = Mid(Campo, 176, 11) & "," & Mid(Campo, 187, 2)

                    ' The paid amount includes the granted discount: 90,00 paid plus 10,00
                    ' discount becomes 100. The sum is stored back as text.
                    Valor_Pago = CDbl(Valor_Pago) + CDbl(Valor_Desconto_Concedido)

                    ' When the nominal field is nonzero, it is replaced by the amount from column
                    ' 153. A zero nominal field is kept as read.
                    If Valor_Nominal_Titulo > 0 Then

                        Valor_Nominal_Titulo = Valor_Titulo

                    End If

                    ' The expense amount written is always zero: it is "0,00" here, or 0 when
                    ' X_Lancar_Tarfica_Desconto is False.
                    Valor_Despesas = "0,00"

                    If IsNumeric(Cd_Nota_Faturamento) = False Then

                        Cd_Nota_Faturamento = 0

                    End If

                    ' The label is only set to "Sim" in this method and never cleared, so one
                    ' grouped title in the file leaves it showing "Sim".
                    If X_Boleto_Agrupado_CR = 1 Then

                        lbl_Boleto_Agrupado.Text = "Sim"

                    End If

                    If IsNumeric(Valor_Parcela_Original) = False Then

                        Valor_Parcela_Original = "0"

                    End If

                    If X_Lancar_Tarfica_Desconto = False Then

                        Valor_Despesas = 0

                    End If

                    ' Blank columns 393 to 394 force the credit day to "00", which makes the
                    ' insert write NULL for the credit date.
                    If Trim(Mid(Campo, 393, 2)) = "" Then

                        Dia_Credito = "00"

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(Campo, 117, 8) & " ]"
                    Application.DoEvents()

                    ' Values match the column list by position. Text pieces have single quotes
                    ' doubled, and numbers pass through CDbl and a comma-to-dot Replace. A "00"
                    ' day writes NULL instead of a CONVERT call. Texto_Complementar is Nothing,
                    ' which concatenates as an empty string, so the last four text columns receive
                    ' ''. The code in columns 109 to 110 goes through CLng, so a non-numeric value
                    ' throws and ends in the Catch.
                    CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO " &
                    "(" &
                    "VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                    "CD_LANCAMENTO, X_BOLETO_AGRUPADO, NR_PARCELA, CD_NOTA_FATURAMENTO, CD_CLIENTE, CD_USUARIO, CD_RETORNO_BANCO, " &
                    "NR_DOCUMENTO, " &
                    "DS_IDENTIFICACAO_TITULO, NR_NOSSO_NUMERO, DT_VENCIMENTO, " &
                    "DT_CREDITO, " &
                    "VL_DESPESAS, VL_TITULO, VL_PAGO, VL_DESCONTO, VL_JURO, VL_SALDO, X_LOCALIZADO, " &
                    "DS_IDENTIFICACAO_OCORRENCIA, DS_MOTIVO_OCORRENCIA_HUM, DS_MOTIVO_OCORRENCIA_DOIS, " &
                    "DS_MOTIVO_OCORRENCIA_TRES, DS_MOTIVO_OCORRENCIA_QUATRO, DS_MOTIVO_OCORRENCIA_CINCO" &
                    ")" &
                    "VALUES " &
                    "(" &
                    Replace(CDbl(Valor_Parcela_Original), ",", ".") & ", " & Cd_Lancamento & ", " & X_Boleto_Agrupado_CR & ", " & Nr_Parcela & ", " &
                    Cd_Nota_Faturamento & ", " & Cd_Cliente & ", " & Codigo_Usuario & ", " &
                    CLng(Mid(Campo, 109, 2)) & ", " & IIf(Trim(Cd_Retorno_Banco) = "", 0, Cd_Retorno_Banco) & ", '" & Replace(Mid(Campo, 127, 20), "'", "''") & "', '" &
                    Replace(Nosso_Numero, "'", "''") & "', " & IIf(Trim(Dia) <> "00", " CONVERT(DATETIME, '" & Replace(Dia & Mes & Ano, "'", "''") & "', 102), ", "NULL,") &
                    IIf(Trim(Dia_Credito) <> "00", " CONVERT(DATETIME, '" & Replace(Dia_Credito & Mes_Credito & Ano_Credito, "'", "''") & "', 102), ", "NULL,") &
                    Replace(Valor_Despesas, ",", ".") & ", " &
                    Replace(CDbl(Valor_Titulo), ",", ".") & ", " &
                    Replace(CDbl(Valor_Nominal_Titulo), ",", ".") & ", " &
                    Replace(CDbl(Valor_Juro_Mora), ",", ".") & ", " &
                    Replace(Valor_Pago, ",", ".") & ", " &
                    Replace(CDbl(Valor_Saldo_Titulo), ",", ".") & ", '" & Titulo_Localizado & "', '" &
                    Replace(Codigo_Movimentacao, "'", "''") & "', '" & Identificacao_Ocorrencia & "', '" &
                    Texto_Complementar & "', '" & Texto_Complementar & "', '" &
                    Texto_Complementar & "', '" & Texto_Complementar & "')")

                End If

                Campo = Arquivos.ReadLine

            End While

            Me.Cursor = Cursors.Default

            Arquivos.Close()

            ' The grid is reloaded once, after every line of the file has been written to the
            ' temporary table.
            Carrega_Grid()

            Rs_Baixa_Arquivo_Retorno = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch Erro As Exception

            ' Any failure inside the loop stops the import at that line. Rows inserted before it
            ' stay in the temporary table, and the grid is not reloaded.
            Arquivos.Close()

            Me.Cursor = Cursors.Default

            Trata_Erros(Erro.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
