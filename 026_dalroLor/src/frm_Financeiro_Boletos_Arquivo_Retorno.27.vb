' Reads a bank return file with 400-column lines and fills the current user's rows in
' DBO.TMP_FINANCEIRO_BOLETOS_RETORNO, one row per detail line, then reloads the grid. The convênio
' typed in txt_Convenio drives everything: it must be numeric, it supplies the bank code, the
' carteira and the due-date rule read from SEL_FINANCEIRO_BOLETOS_CONVENIOS, and it restricts
' every title lookup. Each detail line is matched to a receivable installment, either by the
' lancamento and parcela codes it carries or by its nosso número. The line's fixed-position
' amounts and dates are then converted and inserted with literal SQL through CnBanco. The reader
' and recordset are opened before the loop and released in the Finally block, so every exit inside
' the Try still closes them.
Imports System.IO
Imports System.Text
Imports ADODB

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the path of the return file and returns nothing; results are visible only through the
    ''' temporary table, the grid reload and lbl_Boleto_Agrupado.
    ''' </summary>
    Private Sub LerArquivoRetornoBRB(Arquivo As String)

        frm_Principal.St_Status.Text = ("Aguarde... Pesquisando Gerando Filtros.")
        Application.DoEvents()

        ' Flags the convênio box when its text is not numeric, so the check on the next statement
        ' stops the import before the text is used inside SQL filters.
        If Not IsNumeric(txt_Convenio.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        ' Any pending error on the form, including the one just set, aborts before the file is
        ' opened.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                   MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        Dim VAR_OBJ_LEITOR As StreamReader, VAR_LINHA_ARQUIVO As String

        ' These early exits run before the Try, so they close the reader themselves instead of
        ' relying on Finally.
        VAR_OBJ_LEITOR = File.OpenText(Arquivo)
        VAR_LINHA_ARQUIVO = VAR_OBJ_LEITOR.ReadLine()

        ' The first line decides the layout for the whole file: a first line shorter than 400
        ' characters rejects it. An empty file also lands here, because ReadLine gives Nothing and
        ' Len(Nothing) is 0.
        If Len(VAR_LINHA_ARQUIVO) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" & vbNewLine &
                   "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbNewLine &
                   "Não foi Possível Importar o Arquivo Retorno.",
                   MsgBoxStyle.Exclamation, My.Application.Info.Title)
            VAR_OBJ_LEITOR.Close()
            VAR_OBJ_LEITOR = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If

        Dim DbAberto As New Recordset, VAR_CMD_SQL As New StringBuilder

        Dim X_Motivo_Hum As String = String.Empty
        Dim X_Motivo_Dois As String = String.Empty
        Dim X_Motivo_Tres As String = String.Empty
        Dim X_Motivo_Quatro As String = String.Empty
        Dim X_Motivo_Cinco As String = String.Empty

        Dim X_Parametro_Retorno As String = String.Empty
        Dim X_Despesas As String = String.Empty
        Dim X_Valor_Titulo As String = String.Empty
        Dim X_Valor_Pago As String = String.Empty
        Dim X_Valor_Desconto As String = String.Empty
        Dim X_Valor_Juro As String = String.Empty
        Dim X_Saldo_Titulo As String = String.Empty
        Dim X_Credito_Conta As String = String.Empty
        Dim X_Numero_Documento As String = String.Empty
        Dim X_Valor_Parcela_Agrupadade As String = String.Empty

        frm_Principal.St_Status.Text = ("Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno.") : Application.DoEvents()
        ' Val turns a missing or non-numeric setting into 0, so only the value 1 enables the
        ' due-date fallback applied to detail lines.
        Dim X_Nr_Data_Baixa_Titulo_Arquivo_Retorno As Long = Val(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
        Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

        frm_Principal.St_Status.Text = ("Aguarde... Pesquisando Código Bacen do Convênio.") : Application.DoEvents()
        Dim X_Cod_Bacen As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
        Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        frm_Principal.St_Status.Text = ("Aguarde... Pesquisando Carteira do Convênio.") : Application.DoEvents()
        Dim X_Cod_Carteira As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
        Me.Name, "CD_CARTEIRA", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        ' The bank code is compared as text with columns 77 to 79 of the header line, so it must
        ' be stored with exactly those three characters.
        If Not IsNumeric(X_Cod_Bacen) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.",
                   MsgBoxStyle.Exclamation, My.Application.Info.Title) : VAR_OBJ_LEITOR.Close() : txt_Convenio.Focus() : Exit Sub
        End If

        Dim X_Localizado As Boolean

        Try

            frm_Principal.St_Status.Text = ("Aguarde... Limpando Tabela Temporária.") : Application.DoEvents()

            ' Clears only this user's earlier import, so the grid shows just the file being read
            ' and other users' rows stay untouched.
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = {0}", Codigo_Usuario))

            Do While VAR_LINHA_ARQUIVO IsNot Nothing

                Me.Cursor = Cursors.WaitCursor

                X_Parametro_Retorno = String.Empty

                ' The flag is reset on every line because it is kept outside this method and would
                ' otherwise carry a grouped-boleto mark into the next title.
                X_Boleto_Agrupado_CR = 0

                ' Lines starting with 02 are header lines; they are checked but not inserted.
                If Mid(VAR_LINHA_ARQUIVO, 1, 2) = "02" Then

                    Cod_Banco_Arquivo = Mid(VAR_LINHA_ARQUIVO, 77, 3)

                    ' A mismatch leaves through Exit Sub inside the Try, so Finally still closes
                    ' the reader and resets the cursor. Detail rows already inserted before this
                    ' line stay in the temporary table, and the grid is not reloaded.
                    If Not Cod_Banco_Arquivo = X_Cod_Bacen Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbNewLine &
                               vbNewLine & "Banco do Arquivo Retorno: " & Mid(VAR_LINHA_ARQUIVO, 80, 15),
                               MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        txt_Convenio.Focus()
                        Exit Sub
                    End If
                End If

                Dim X_Data_Credito As String = String.Empty
                Dim X_Data_Vencimento As String = String.Empty

                ' Only lines starting with 1 are detail lines; every other line is skipped and the
                ' next one is read.
                If Mid(VAR_LINHA_ARQUIVO, 1, 1) = "1" Then

                    X_Data_Credito = Mid(VAR_LINHA_ARQUIVO, 149, 8)
                    ' Turns DDMMYYYY into DD/MM/YYYY by inserting at position 4 first and then at
                    ' 2, so the first insert does not shift the second: 15032024 becomes 1503/2024
                    ' and then 15/03/2024.
                    X_Data_Credito = X_Data_Credito.ToString().Insert(4, "/").Insert(2, "/")

                    X_Data_Vencimento = Mid(VAR_LINHA_ARQUIVO, 111, 8)
                    X_Data_Vencimento = X_Data_Vencimento.ToString().Insert(4, "/").Insert(2, "/")

                    ' When the due date's day part is 00 and the convênio setting is 1, the eight
                    ' raw characters from column 300 are used instead, without the slashes added
                    ' above.
                    If X_Data_Vencimento.Substring(0, 2).Equals("00") And X_Nr_Data_Baixa_Titulo_Arquivo_Retorno = 1 Then
                        X_Data_Vencimento = Mid(VAR_LINHA_ARQUIVO, 300, 8)
                    End If

                    Dim Numero_Documento As String, Cod_Ocorrencia As String, Cod_Erro As String

                    ' Numero_Documento is a String, so a blank field leaves the text 0 and the
                    ' lookup below then searches for nosso número 0.
                    Numero_Documento = 0 : If Not String.IsNullOrWhiteSpace(Mid(VAR_LINHA_ARQUIVO, 72, 11)) Then Numero_Documento = ToLong(Mid(VAR_LINHA_ARQUIVO, 72, 11), 0)
                    Cod_Erro = String.Empty : If Not String.IsNullOrWhiteSpace(Mid(VAR_LINHA_ARQUIVO, 109, 2)) Then Cod_Erro = Mid(VAR_LINHA_ARQUIVO, 109, 2).Trim
                    Cod_Ocorrencia = String.Empty : If Not String.IsNullOrWhiteSpace(Mid(VAR_LINHA_ARQUIVO, 109, 2)) Then Cod_Ocorrencia = Mid(VAR_LINHA_ARQUIVO, 93, 13).Trim

                    Dim Seu_Numero As String = String.Empty
                    Dim Parcela As String = String.Empty

                    ' Only lines whose columns 93 and 94 read CR carry the lancamento and parcela
                    ' codes at columns 40 and 46; on all other lines both stay empty.
                    If Mid(VAR_LINHA_ARQUIVO, 93, 2) = "CR" Then

                        Seu_Numero = Mid(VAR_LINHA_ARQUIVO, 40, 6)
                        Parcela = Mid(VAR_LINHA_ARQUIVO, 46, 6)

                        frm_Principal.St_Status.Text = String.Format("Aguarde... Pesquisando Saldo Título Código [ {0} ]", Seu_Numero) : Application.DoEvents()

                    End If

                    ' The same Recordset object is reused for every line, so it must be closed
                    ' before Abrir_RecordSet opens it again.
                    If DbAberto.State = 1 Then DbAberto.Close()

                    DbAberto.ActiveConnection = CnBanco
                    DbAberto.CursorLocation = CursorLocationEnum.adUseClient

                    ' Both codes must be numeric to search by lancamento and parcela. Empty
                    ' strings fail IsNumeric, so lines that are not CR fall through to a search by
                    ' nosso número.
                    If IsNumeric(Seu_Numero) And IsNumeric(Parcela) Then

                        VAR_CMD_SQL.Append("SELECT DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, ")
                        VAR_CMD_SQL.Append("DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, ")
                        VAR_CMD_SQL.Append("DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, ")
                        VAR_CMD_SQL.Append("DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER ")
                        VAR_CMD_SQL.Append("INNER JOIN DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO ")
                        VAR_CMD_SQL.Append(String.Format("WHERE(DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = {0}) ", Seu_Numero))
                        VAR_CMD_SQL.Append(String.Format("And (DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = {0}) ", Parcela))
                        VAR_CMD_SQL.Append(String.Format("And (DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = {0})", txt_Convenio.Text))

                    ElseIf Not String.IsNullOrWhiteSpace(Mid(VAR_LINHA_ARQUIVO, 71, 1).ToString().Trim()) Then

                        ' The Select Case compares the carteira text with integers through VB
                        ' conversion. Every branch, and the final Else, builds the same filter:
                        ' nosso número taken from columns 72 to 82, restricted to the convênio.
                        Select Case X_Cod_Carteira

                            Case 1

                                VAR_CMD_SQL.Append("SELECT DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, ")
                                VAR_CMD_SQL.Append("DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, ")
                                VAR_CMD_SQL.Append("DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER ")
                                VAR_CMD_SQL.Append("INNER JOIN DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO ")
                                VAR_CMD_SQL.Append(String.Format("WHERE(DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = {0}) ", Numero_Documento))
                                VAR_CMD_SQL.Append(String.Format("And (DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = {0})", txt_Convenio.Text))

                            Case 2

                                VAR_CMD_SQL.Append("SELECT DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, ")
                                VAR_CMD_SQL.Append("DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, ")
                                VAR_CMD_SQL.Append("DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER ")
                                VAR_CMD_SQL.Append("INNER JOIN DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO ")
                                VAR_CMD_SQL.Append(String.Format("WHERE(DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = {0}) And (DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = {1})", Numero_Documento, txt_Convenio.Text))

                            Case Else

                                VAR_CMD_SQL.Append("SELECT DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, ")
                                VAR_CMD_SQL.Append("DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA ")
                                VAR_CMD_SQL.Append("FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO ")
                                VAR_CMD_SQL.Append(String.Format("WHERE(DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = {0}) And (DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = {1})", Numero_Documento, txt_Convenio.Text))

                        End Select

                    Else

                        VAR_CMD_SQL.Append("SELECT DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, ")
                        VAR_CMD_SQL.Append("DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, ")
                        VAR_CMD_SQL.Append("DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER ")
                        VAR_CMD_SQL.Append("INNER JOIN DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON DBO.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO ")
                        VAR_CMD_SQL.Append(String.Format("WHERE(DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = {0}) ", Numero_Documento))
                        VAR_CMD_SQL.Append(String.Format("And (DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = {0})", txt_Convenio.Text))

                    End If

                    ' The builder is cleared right after the query runs because it is shared
                    ' across loop passes; without Clear the next line's SELECT would be appended
                    ' to this one.
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                    Me.Name, 0, DbAberto, VAR_CMD_SQL.ToString()) : VAR_CMD_SQL.Clear()

                    Dim VAR_CODIGO_CLIENTE As String = String.Empty

                    ' Only the first matching row is read; if several installments match, the rest
                    ' are ignored.
                    If DbAberto.RecordCount > 0 Then

                        ' The database values replace whatever the line supplied, so a title found
                        ' by nosso número also gets its lancamento and parcela for the insert.
                        Seu_Numero = DbAberto.Fields("CD_LANCAMENTO").Value
                        If Not IsDBNull(DbAberto.Fields("CD_NOTA_FATURAMENTO").Value) Then X_Parametro_Retorno = DbAberto.Fields("CD_NOTA_FATURAMENTO").Value
                        VAR_CODIGO_CLIENTE = DbAberto.Fields("CD_CLIENTE").Value
                        X_Valor_Parcela_Agrupadade = If(IsDBNull(DbAberto.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), "0", DbAberto.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)
                        X_Saldo_Titulo = DbAberto.Fields("VL_SALDO").Value
                        Parcela = DbAberto.Fields("NR_PARCELA").Value

                        ' The grouped-boleto column is used directly as a Boolean condition.
                        If DbAberto.Fields("X_BOLETO_AGRUPADO").Value Then X_Boleto_Agrupado_CR = 1

                        X_Localizado = True

                    Else

                        ' Not found gives empty saldo and grouped value, zero codes and
                        ' X_Localizado False; the row is still inserted so the grid can show it.
                        X_Saldo_Titulo = ""
                        X_Valor_Parcela_Agrupadade = ""
                        Seu_Numero = 0
                        Parcela = 0
                        X_Localizado = False

                    End If

                    ' In a single-line If, all three colon-separated statements belong to the
                    ' Then, so the client and parcela are zeroed only when the saldo is not
                    ' numeric.
                    If Not IsNumeric(X_Saldo_Titulo) Then X_Saldo_Titulo = 0 : VAR_CODIGO_CLIENTE = 0 : Parcela = 0

                    X_Valor_Titulo = ToDouble(Mid(VAR_LINHA_ARQUIVO, 157, 13).Insert(11, ","), 0.0)
                    X_Valor_Pago = ToDouble(Mid(VAR_LINHA_ARQUIVO, 258, 13).Insert(11, ","), 0.0)
                    X_Valor_Juro = ToDouble(Mid(VAR_LINHA_ARQUIVO, 245, 13).Insert(11, ","), 0.0)
                    X_Despesas = ToDouble(Mid(VAR_LINHA_ARQUIVO, 206, 13).Insert(11, ","), 0.0)
                    X_Credito_Conta = ToDouble(Mid(VAR_LINHA_ARQUIVO, 193, 13).Insert(11, ","), 0.0)
                    ' Discount and credit-to-account are both read from columns 193 to 205.
                    X_Valor_Desconto = ToDouble(Mid(VAR_LINHA_ARQUIVO, 193, 13).Insert(11, ","), 0.0)

                    ' The stored expense value is the sum of the expense field and that credit
                    ' field.
                    X_Despesas = ToDouble(X_Despesas, 0.0) + ToDouble(X_Credito_Conta, 0.0)

                    ' Any positive paid amount is replaced by the title's face value, so the
                    ' inserted VL_PAGO is either 0 or the title value.
                    If CDbl(X_Valor_Pago) > 0.0 Then
                        X_Valor_Pago = ToDouble(X_Valor_Titulo, 0.0)
                    End If

                    If Not IsNumeric(X_Parametro_Retorno) Then X_Parametro_Retorno = 0

                    ' The label is only ever set to Sim here, so it stays Sim for the rest of the
                    ' run once any title is grouped.
                    If X_Boleto_Agrupado_CR = 1 Then
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If Not IsNumeric(X_Valor_Parcela_Agrupadade) Then X_Valor_Parcela_Agrupadade = "0"

                    ' The discount is recorded only when the X_Lancar_Tarfica_Desconto flag is
                    ' set; otherwise zero is stored.
                    If X_Lancar_Tarfica_Desconto = False Then X_Valor_Desconto = "0"

                    frm_Principal.St_Status.Text = String.Format("Aguarde... Gerando Retorno Título [ {0} ]", ToLong(Cod_Ocorrencia, 0)) : Application.DoEvents()

                    Dim Qry As New StringBuilder

                    Qry.Append(" INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (           VL_PARCELA_ORIGINAL_TITULO_AGRUPADO,    CD_LANCAMENTO,      X_BOLETO_AGRUPADO,   Nr_Parcela,               CD_NOTA_FATURAMENTO,    CD_CLIENTE,       CD_USUARIO,     CD_RETORNO_BANCO, NR_DOCUMENTO, ")
                    Qry.Append(" DS_IDENTIFICACAO_TITULO,     Nr_Nosso_Numero,                                                                             DT_VENCIMENTO,                                                                                           DT_CREDITO,                     Vl_Despesas, ")
                    Qry.Append("                       Vl_Titulo,                         VL_PAGO,                       Vl_Desconto,                       VL_JURO,                            Vl_Saldo,     X_Localizado,     Ds_Identificacao_Ocorrencia,     Ds_Motivo_Ocorrencia_Hum,     Ds_Motivo_Ocorrencia_Dois, ")
                    Qry.Append("  Ds_Motivo_Ocorrencia_Tres,        Ds_Motivo_Ocorrencia_Quatro,      Ds_Motivo_Ocorrencia_Cinco) ")
                    ' Numbers are written as SQL literals with a dot as the decimal mark, which is
                    ' why the comma in each formatted amount is replaced. Text values have single
                    ' quotes doubled so they stay inside their quoted literals.
                    Qry.Append(String.Format("VALUES                                         ({0}, {1}, {2}, {3}, {4}, {5}, {6}, '{7}', '{8}', ",
                    Replace(CDbl(X_Valor_Parcela_Agrupadade), ",", "."), Seu_Numero, X_Boleto_Agrupado_CR, Parcela, X_Parametro_Retorno, VAR_CODIGO_CLIENTE, Codigo_Usuario, Replace(Cod_Erro, "'", "''"), Replace(Cod_Ocorrencia, "'", "''")))
                    ' Non-blank dates are sent as CONVERT with style 103, which reads them as
                    ' dd/mm/yyyy; blank dates become NULL.
                    Qry.Append(String.Format("'{0}', '{1}', {2},{3}, {4}, ",
                    Replace(Mid(VAR_LINHA_ARQUIVO, 127, 20), "'", "''"), Numero_Documento, IIf(Not String.IsNullOrWhiteSpace(X_Data_Credito), " CONVERT(DATETIME, '" & Replace(X_Data_Credito, "'", "''") & "', 103)", "NULL"), IIf(Not String.IsNullOrWhiteSpace(X_Data_Vencimento), " CONVERT(DATETIME, '" & Replace(X_Data_Vencimento, "'", "''") & "', 103)", "NULL"), Replace(X_Valor_Desconto, ",", ".")))
                    Qry.Append(String.Format(" {0}, {1}, {2}, {3}, {4}, '{5}', '{6}', '{7}', '{8}', ",
                    Replace(X_Valor_Titulo, ",", "."), Replace(X_Valor_Pago, ",", "."), Replace(X_Valor_Juro, ",", "."), Replace(X_Despesas, ",", "."), Replace(CDbl(X_Saldo_Titulo), ",", "."), X_Localizado, X_Numero_Documento, X_Motivo_Hum, X_Motivo_Dois))
                    Qry.Append(String.Format("'{0}', '{1}', '{2}') ", X_Motivo_Tres, X_Motivo_Quatro, X_Motivo_Cinco))

                    ' Each detail line is inserted right away, so rows written before an error
                    ' stay in the table.
                    CnBanco.Execute(Qry.ToString())

                    Qry.Clear()

                End If

                ' Reading at the bottom of the loop means the first line, already read for the
                ' layout check, is processed too; Nothing ends the loop.
                VAR_LINHA_ARQUIVO = VAR_OBJ_LEITOR.ReadLine()

                ' DoEvents on every line keeps the form repainting and shows the status text
                ' during long files.
                Application.DoEvents()

            Loop

            ' The grid is reloaded only after the whole file is read without error.
            Carrega_Grid()

            frm_Principal.St_Status.Text = ("Pronto.")

        Catch ex As Exception

            ' The message handed to Trata_Erros is the exception text plus this method's name; the
            ' grid is not reloaded on this path.
            Dim Mensagem_Erro As String = (ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name)
            Trata_Erros(Mensagem_Erro, Me.Name, Nothing)

        Finally

            ' Runs on success, on error and on the bank-mismatch exit, so the file is always
            ' closed and the wait cursor removed.
            VAR_OBJ_LEITOR.Close()

            Me.Cursor = Cursors.Default

            ' State 1 means the recordset is open; it is closed only in that case, then released.
            If DbAberto.State = 1 Then DbAberto.Close()
            DbAberto = Nothing

        End Try

    End Sub
End Class
