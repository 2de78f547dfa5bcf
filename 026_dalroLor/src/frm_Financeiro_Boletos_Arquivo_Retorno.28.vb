' Imports a fixed-width bank return file for the selected agreement into a per-user temporary
' table and then refreshes the form's grid. The method validates the agreement code and checks
' that the first line is at least 400 characters long. It then reads the agreement's bank code,
' portfolio and write-off date mode through Busca_Campo_Tabela and clears the user's earlier rows
' from TMP_FINANCEIRO_BOLETOS_RETORNO. Lines are read in file order: a line starting with 02 must
' carry the configured bank code, and each line starting with 1 is matched to a receivable
' installment and inserted as one row. Carrega_Grid runs only after the whole file is processed;
' an exception inside the loop instead closes the file and goes to Trata_Erros.
Imports System.IO
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ds_Arquivo is the path of the return file. The validation exits run before the file is
    ''' opened, and each explicit exit after opening closes the reader first.
    ''' </summary>
    Public Sub Ler_Retorno_Cresol(ByVal Ds_Arquivo As String)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        ' DoEvents lets the status bar repaint before the blocking work; the same pattern is
        ' repeated before each lookup and after each processed line.
        Application.DoEvents()

        ' The agreement code must be numeric because it is concatenated unquoted into every WHERE
        ' clause below. A failure here only flags the text box; the ErrorProvider check that
        ' follows turns the flag into an early exit.
        If Not IsNumeric(txt_Convenio.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.",
                          ErrorIconAlignment.MiddleLeft)
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation,
                   My.Application.Info.Title)

            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            Exit Sub
        End If

        ' The reader stays open for the rest of the method, so every later exit must close it
        ' before returning.
        Dim objLeitura As StreamReader = File.OpenText(Ds_Arquivo)

        Dim strLinha As String = objLeitura.ReadLine

        ' Only the first line's length is checked, so a 240-character first line rejects the file
        ' while later lines are never measured. An empty file also lands here, because Len of
        ' Nothing is 0.
        If Len(strLinha) < 400 Then
            MsgBox(
                "Layout do Convênio deve ser de CNAB400!" & vbNewLine &
                "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbNewLine &
                "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            objLeitura.Close()

            objLeitura = Nothing

            txt_Convenio.Focus()

            Exit Sub
        End If

        ' Two-character date parts. Each line starting with 1 overwrites them, so they never carry
        ' a value from one detail line into the next row.
        Dim Ds_Dia_Ocorrencia As String = ""
        Dim Ds_Mes_Ocorrencia As String = ""
        Dim Ds_Ano_Ocorrencia As String = ""

        Dim Ds_Dia_Credito As String = ""
        Dim Ds_Mes_Credito As String = ""
        Dim Ds_Ano_Credito As String = ""

        ' One recordset is reused for every detail line, and it is closed after each lookup so the
        ' next open starts clean.
        Dim rst As New Recordset
        Dim Ds_SQL As String

        Dim Cod_Lancamento As String = ""
        Dim Cod_Nota_Faturamento As String = ""
        Dim Cod_Cliente As String = ""
        Dim Nr_Parcela As String = ""
        Dim Cod_Ocorrencia As String = ""
        Dim Ds_Msg_Ocorrencia As String = ""
        Dim Ds_Msg_Ocorrencia_1 As String = ""
        Dim Ds_Msg_Ocorrencia_2 As String = ""
        Dim Ds_Msg_Ocorrencia_3 As String = ""
        Dim Ds_Msg_Ocorrencia_4 As String = ""
        Dim Ds_Saldo_Titulo As String = ""
        ' Becomes 1 when the installment lookup yields a numeric balance and 0 otherwise; its
        ' value is written to X_LOCALIZADO.
        Dim X_Localizado As Int64 = 0
        Dim Vl_Juros_Retorno As String = ""
        Dim Vl_Desconto_Retorno As String = ""
        Dim Vl_Despesas_Retorno As String = ""
        Dim Vl_Abatimento_Retorno As String = ""
        Dim VL_PAGO_TITULO As String = ""
        Dim DT_CREDITO_TITULO As String = ""
        Dim Nr_Nosso_Numero As String
        Dim Vl_Tarifa As String = ""

        ' The connection settings are copied from the main form and from values such as CnBanco
        ' and Codigo_Empresa; in this method the object is only used to build Cls_Boleto.
        Dim Cls_Conexao As New jalneMex.Conexao

        With Cls_Conexao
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

        ' Used here only to obtain Cod_Ocorrencia from positions 109-110 of each detail line.
        Dim Cls_Boleto As New jalneMex.Boleto(Cls_Conexao)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()
        ' Val turns a missing or non-numeric result into 0. Such an agreement takes the fallback
        ' at positions 111-116 rather than the value-2 branch.
        Dim Tp_Data_Baixa_Titulo_Arquivo_Retorno As Long = Val(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()
        ' Kept as a string because it is later compared as text with positions 77-79 of the 02
        ' line. The stored value must therefore match those three characters exactly, so 85 and
        ' 085 would not be equal.
        Dim Bacen_Convenio As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira do Convênio."
        Application.DoEvents()
        ' Chooses which Nosso Numero positions are used for the lookup and for the stored value
        ' when position 105 of a detail line is blank.
        Dim Carteira_Convenio As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CARTEIRA", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        ' Checked before the temporary table is touched, so a misconfigured agreement leaves the
        ' user's earlier import rows in place.
        If Not IsNumeric(Bacen_Convenio) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            objLeitura.Close()

            txt_Convenio.Focus()

            Exit Sub
        End If

        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Clears only the current user's rows, leaving other users' imports in the same table
            ' untouched. Each line starting with 1 then adds exactly one row under Codigo_Usuario.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' ReadLine returns Nothing at end of file, which ends the loop. The first line was
            ' already read above, so it is also processed here, including the 02 bank check.
            Do While Not strLinha Is Nothing
                Me.Cursor = Cursors.WaitCursor

                ' Reset per line so a title without CD_NOTA_FATURAMENTO does not inherit the
                ' previous title's value; an empty value becomes 0 before the insert.
                Cod_Nota_Faturamento = ""

                ' X_Boleto_Agrupado_CR is not declared in this method, so its value survives the
                ' call. It is reset on every line so that only a grouped installment found for
                ' this line sets it to 1.
                X_Boleto_Agrupado_CR = 0

                ' A line starting with 02 is the only one whose bank code is checked. Lines that
                ' start with neither 02 nor 1 are read and skipped.
                If Mid(strLinha, 1, 2) = "02" Then

                    ' Cod_Banco_Arquivo is not a local either, so the last bank code read stays
                    ' available after the method returns.
                    Cod_Banco_Arquivo = Mid(strLinha, 77, 3)

                    ' A mismatch stops the import mid-file. Rows already inserted for earlier
                    ' lines stay in the temporary table, and Carrega_Grid is not called.
                    If Cod_Banco_Arquivo <> Bacen_Convenio Then

                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbNewLine &
                               "" & vbNewLine &
                               "Banco do Arquivo Retorno: " & Mid(strLinha, 80, 15),
                               MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        objLeitura.Close()

                        Me.Cursor = Cursors.Default

                        txt_Convenio.Focus()

                        Exit Sub

                    End If

                End If

                If Mid(strLinha, 1, 1) = "1" Then
                    ' Credit date parts come from positions 147-152, in day, month, year order,
                    ' two characters each.
                    Ds_Dia_Credito = Mid(strLinha, 147, 2)
                    Ds_Mes_Credito = Mid(strLinha, 149, 2)
                    Ds_Ano_Credito = Mid(strLinha, 151, 2)

                    Ds_Dia_Ocorrencia = Mid(strLinha, 176, 2)
                    Ds_Mes_Ocorrencia = Mid(strLinha, 178, 2)
                    Ds_Ano_Ocorrencia = Mid(strLinha, 180, 2)

                    ' When the occurrence day is 00, the date is taken from another place chosen
                    ' by NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO: value 2 reads positions 296-301,
                    ' and any other value reads 111-116. Only the day is tested, so a day of 00
                    ' switches the source even if the month is filled.
                    If Ds_Dia_Ocorrencia = "00" Then
                        If Tp_Data_Baixa_Titulo_Arquivo_Retorno = 2 Then
                            Ds_Dia_Ocorrencia = Mid(strLinha, 296, 2)
                            Ds_Mes_Ocorrencia = Mid(strLinha, 298, 2)
                            Ds_Ano_Ocorrencia = Mid(strLinha, 300, 2)
                        Else
                            Ds_Dia_Ocorrencia = Mid(strLinha, 111, 2)
                            Ds_Mes_Ocorrencia = Mid(strLinha, 113, 2)
                            Ds_Ano_Ocorrencia = Mid(strLinha, 115, 2)
                        End If
                    End If

                    ' When positions 38-39 read CR, positions 40-45 and 46-51 supply the
                    ' CD_LANCAMENTO and NR_PARCELA values for a direct lookup. Otherwise both are
                    ' blank, and the lookup uses the Nosso Numero instead.
                    If Mid(strLinha, 38, 2) = "CR" Then
                        Cod_Lancamento = Mid(strLinha, 40, 6)

                        Nr_Parcela = Mid(strLinha, 46, 6)

                    Else
                        Cod_Lancamento = ""
                        Nr_Parcela = ""

                    End If

                    ' The raw two characters at 109-110 go to the Boleto helper, and its result is
                    ' stored in DS_IDENTIFICACAO_OCORRENCIA. The digits of the same positions are
                    ' written separately to CD_RETORNO_BANCO.
                    Cod_Ocorrencia = Cls_Boleto.Get_Ocorrencia_Cresol(Mid(strLinha, 109, 2))

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & Cod_Lancamento & " ]"
                    Application.DoEvents()

                    With rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Both values must be numeric. For example, 000123 and 000002 are
                        ' concatenated as numeric literals, which the query compares as launch
                        ' 123, installment 2, under the current agreement.
                        If IsNumeric(Cod_Lancamento) And IsNumeric(Nr_Parcela) Then
                            Ds_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                                     "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " &
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                                     "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Cod_Lancamento & ") " &
                                     "AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Nr_Parcela & ") " &
                                     "AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                        Else

                            ' A blank position 105 selects the portfolio-specific Nosso Numero
                            ' layout. A non-blank position 105 always uses positions 63-73, which
                            ' is also the layout for any portfolio other than 1 or 9.
                            If Trim(Mid(strLinha, 105, 1)) = "" Then

                                Select Case Carteira_Convenio
                                    Case 1
                                        ' A blank field becomes 0. When the twelfth character is
                                        ' P, it is replaced by 1 on the first eleven, so
                                        ' 12345678901P becomes 123456789011.
                                        Nr_Nosso_Numero = IIf( _
                                          Trim(Mid(strLinha, 71, 12)) = "",
                                          0,
                                          Mid(strLinha, 71, 12))

                                        If Mid(Nr_Nosso_Numero, Nr_Nosso_Numero.Length, 1) = "P" Then
                                            Nr_Nosso_Numero = Mid(strLinha, 71, 11) & 1
                                        End If

                                        ' Non-digits are stripped before the value is placed
                                        ' unquoted in the WHERE clause. Cases 1 and 9 read the
                                        ' same twelve positions and build the same query; they
                                        ' differ only in how the stored value is trimmed further
                                        ' down.
                                        Ds_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                                                 "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                                                 "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & System.Text.RegularExpressions.Regex.Replace(Nr_Nosso_Numero, "[^\d]", "") & ") " &
                                                 "AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                                    Case 9
                                        Nr_Nosso_Numero = IIf( _
                                          Trim(Mid(strLinha, 71, 12)) = "",
                                          0,
                                          Mid(strLinha, 71, 12))

                                        If Mid(Nr_Nosso_Numero, Nr_Nosso_Numero.Length, 1) = "P" Then
                                            Nr_Nosso_Numero = Mid(strLinha, 71, 11) & 1
                                        End If

                                        Ds_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                                                 "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                                                 "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & System.Text.RegularExpressions.Regex.Replace(Nr_Nosso_Numero, "[^\d]", "") & ") " &
                                                 "AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                                    ' Other portfolios read eleven characters from position 63. A
                                    ' trailing P is replaced by 1 in the same way, appended to the
                                    ' first ten characters.
                                    Case Else
                                        Nr_Nosso_Numero = IIf( _
                                          Trim(Mid(strLinha, 63, 11)) = "",
                                          0,
                                          Mid(strLinha, 63, 11))

                                        If Mid(Nr_Nosso_Numero, Nr_Nosso_Numero.Length, 1) = "P" Then
                                            Nr_Nosso_Numero = Mid(strLinha, 63, 10) & 1
                                        End If

                                        Ds_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                                                 "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " &
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                                                 "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & System.Text.RegularExpressions.Regex.Replace(Nr_Nosso_Numero, "[^\d]", "") & ") " &
                                                 "AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                                End Select
                            Else
                                ' This is the same 63-73 layout as the Case Else branch, used
                                ' whenever position 105 is filled, whatever the portfolio.
                                Nr_Nosso_Numero = IIf( _
                                  Trim(Mid(strLinha, 63, 11)) = "",
                                  0,
                                  Mid(strLinha, 63, 11))

                                If Mid(Nr_Nosso_Numero, Nr_Nosso_Numero.Length, 1) = "P" Then
                                    Nr_Nosso_Numero = Mid(strLinha, 63, 10) & 1
                                End If

                                Ds_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " &
                                         "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " &
                                         "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " &
                                         "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " &
                                         "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                         "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " &
                                         "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                                         "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " &
                                         "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " &
                                         "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                                         "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & System.Text.RegularExpressions.Regex.Replace(Nr_Nosso_Numero, "[^\d]", "") & ") " &
                                         "AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                            End If

                        End If

                        ' Every lookup path selects the same seven columns, so the field reads
                        ' below do not depend on which query was built.
                        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Ds_SQL)

                        Ds_SQL = String.Empty

                        ' Only the first matching row is read. If several installments under the
                        ' agreement share the same Nosso Numero, the others are ignored.
                        If .RecordCount > 0 Then
                            Cod_Lancamento = rst.Fields("CD_LANCAMENTO").Value

                            If Not IsDBNull(rst.Fields("CD_NOTA_FATURAMENTO").Value) Then
                                Cod_Nota_Faturamento = rst.Fields("CD_NOTA_FATURAMENTO").Value
                            End If

                            Cod_Cliente = rst.Fields("CD_CLIENTE").Value

                            ' The grouped-installment original value is kept as text, with null
                            ' read as 0. It is written back to
                            ' VL_PARCELA_ORIGINAL_TITULO_AGRUPADO.
                            Vl_Tarifa = If(IsDBNull(rst.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), "0", rst.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)

                            Ds_Saldo_Titulo = rst.Fields("VL_SALDO").Value

                            Nr_Parcela = rst.Fields("NR_PARCELA").Value

                            ' Only an explicit True marks the line as grouped.
                            ' X_Boleto_Agrupado_CR then goes to X_BOLETO_AGRUPADO and also drives
                            ' the label further down.
                            If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                X_Boleto_Agrupado_CR = 1
                            End If

                        Else

                            ' With no match, the keys are zeroed so the insert still receives
                            ' numeric values. The empty balance makes the next check mark the line
                            ' as not located.
                            Ds_Saldo_Titulo = ""
                            Vl_Tarifa = ""
                            Cod_Lancamento = 0
                            Nr_Parcela = 0

                        End If

                        rst.Close()
                    End With

                    ' A missing match and a non-numeric balance both end here: balance, client and
                    ' installment become 0, and X_LOCALIZADO is 0, so the line is still stored for
                    ' display. Cod_Lancamento is not reset here, so a found title with a
                    ' non-numeric balance keeps its code.
                    If Not IsNumeric(Ds_Saldo_Titulo) Then

                        Ds_Saldo_Titulo = 0
                        Cod_Cliente = 0
                        X_Localizado = 0
                        Nr_Parcela = 0
                    Else

                        X_Localizado = 1

                    End If

                    ' The stored Nosso Numero is rebuilt from the file, trimmed and without the P
                    ' substitution. Portfolio 1 keeps only eight characters from position 71,
                    ' whereas the lookup above used twelve.
                    If Trim(Mid(strLinha, 105, 1)) = "" Then

                        Select Case Carteira_Convenio
                            Case 1
                                If Trim(Mid(strLinha, 71, 8)) <> "" Then
                                    Nr_Nosso_Numero = Trim(Mid(strLinha, 71, 8))
                                Else
                                    Nr_Nosso_Numero = 0
                                End If
                            Case 9
                                If Trim(Mid(strLinha, 71, 12)) <> "" Then
                                    Nr_Nosso_Numero = Trim(Mid(strLinha, 71, 12))
                                Else
                                    Nr_Nosso_Numero = 0
                                End If
                            Case Else
                                If Trim(Mid(strLinha, 63, 11)) <> "" Then
                                    Nr_Nosso_Numero = Trim(Mid(strLinha, 63, 11))
                                Else
                                    Nr_Nosso_Numero = 0
                                End If
                        End Select

                    Else
                        If Trim(Mid(strLinha, 63, 11)) <> "" Then
                            Nr_Nosso_Numero = Trim(Mid(strLinha, 63, 11))
                        Else
                            Nr_Nosso_Numero = 0
                        End If
                    End If

                    ' Each amount is eleven integer characters plus two decimals joined by a
                    ' comma. For example, 00000001234 and 56 give 00000001234,56, which CDbl reads
                    ' as 1234.56 under a comma-decimal culture. DT_CREDITO_TITULO holds positions
                    ' 153-165 and is written to VL_TITULO.
                    DT_CREDITO_TITULO = Mid(strLinha, 153, 11) & "," & Mid(strLinha, 164, 2)
                    VL_PAGO_TITULO = Mid(strLinha, 254, 11) & "," & Mid(strLinha, 265, 2)
                    Vl_Abatimento_Retorno = Mid(strLinha, 241, 11) & "," & Mid(strLinha, 252, 2)
                    Vl_Juros_Retorno = Mid(strLinha, 267, 11) & "," & Mid(strLinha, 278, 2)
                    Vl_Desconto_Retorno = Mid(strLinha, 280, 11) & "," & Mid(strLinha, 291, 2)
                    Vl_Despesas_Retorno = Mid(strLinha, 189, 11) & "," & Mid(strLinha, 200, 2)
                    ' Interest and discount are summed into one amount, so 2,50 plus 1,00 gives
                    ' 3,5. The Double is converted back to text and later written to VL_JURO.
                    Vl_Juros_Retorno = CDbl(Vl_Juros_Retorno) + CDbl(Vl_Desconto_Retorno)

                    ' A null or blank note code is stored as 0.
                    If Not IsNumeric(Cod_Nota_Faturamento) Then
                        Cod_Nota_Faturamento = 0
                    End If

                    ' The label is only ever set to Sim here and never cleared, so one grouped
                    ' line anywhere in the file leaves it showing Sim.
                    If X_Boleto_Agrupado_CR = 1 Then
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    ' Replaces the empty text left when no installment was found, so the CDbl in
                    ' the insert receives 0.
                    If Not IsNumeric(Vl_Tarifa) Then
                        Vl_Tarifa = "0"
                    End If

                    ' X_Lancar_Tarfica_Desconto is not a local. When it is False, the expenses
                    ' from positions 189-201 are written as 0.
                    If X_Lancar_Tarfica_Desconto = False Then
                        Vl_Despesas_Retorno = 0
                    End If

                    ' The status text shows positions 117-124, the same field whose digits are
                    ' written to NR_DOCUMENTO.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(strLinha, 117, 8) & " ]"
                    Application.DoEvents()

                    ' Values are positional: the Credito date parts fill DT_VENCIMENTO, the
                    ' occurrence date fills DT_CREDITO, and the abatement fills VL_DESCONTO. Each
                    ' CDbl result has its comma swapped for a dot, and text fields double
                    ' apostrophes. CD_RETORNO_BANCO and NR_DOCUMENTO keep only digits, falling
                    ' back to 0; splitting 12/3 45 on non-digits and joining the pieces gives
                    ' 12345. A year of 00 writes NULL; otherwise the year, month and day
                    ' characters go to CONVERT with style 102.
                    CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO " &
                                    "(    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                    "                 CD_LANCAMENTO, " &
                                    "         X_BOLETO_AGRUPADO, " &
                                    "           NR_PARCELA, " &
                                    "        CD_NOTA_FATURAMENTO, " &
                                    "                    CD_CLIENTE, " &
                                    "         CD_USUARIO, " &
                                    "            CD_RETORNO_BANCO, " &
                                    "             NR_DOCUMENTO, " &
                                    "                                                                                                              DS_IDENTIFICACAO_TITULO, " &
                                    "          NR_NOSSO_NUMERO, " &
                                    "         DT_VENCIMENTO, " &
                                    "                                        DT_CREDITO, " &
                                    "                                                          VL_DESPESAS, " &
                                    "                           VL_TITULO, " &
                                    "                           VL_PAGO, " &
                                    "                           VL_DESCONTO, " &
                                    "                           VL_JURO, " &
                                    "                            VL_SALDO, " &
                                    "                                  X_LOCALIZADO, " &
                                    "          DS_IDENTIFICACAO_OCORRENCIA, " &
                                    "          DS_MOTIVO_OCORRENCIA_HUM, " &
                                    "           DS_MOTIVO_OCORRENCIA_DOIS, " &
                                    "                   DS_MOTIVO_OCORRENCIA_TRES, " &
                                    "                  DS_MOTIVO_OCORRENCIA_QUATRO, " &
                                    "          DS_MOTIVO_OCORRENCIA_CINCO)" &
                                    "VALUES                                         (" &
                                    Replace(CDbl(Vl_Tarifa), ",", ".") & ", " &
                                    Cod_Lancamento & ", " & X_Boleto_Agrupado_CR & ", " & Nr_Parcela & ", " & Cod_Nota_Faturamento & ", " & Cod_Cliente & ", " & Codigo_Usuario & ", " &
                                    IIf(System.Text.RegularExpressions.Regex.Replace(Mid(strLinha, 109, 2), "[^\d]", "") = "",
                                        0,
                                        System.Text.RegularExpressions.Regex.Replace(Mid(strLinha, 109, 2), "[^\d]", "")) & ", " &
                                    IIf(System.Text.RegularExpressions.Regex.Replace(Mid(strLinha, 117, 8), "[^\d]", "") = "",
                                        0,
                                        String.Join(Nothing, System.Text.RegularExpressions.Regex.Split(Mid(strLinha, 117, 8), "[^\d]"))) & ", '" & Replace(Mid(strLinha, 127, 20), "'", "''") & "', '" & Replace(Nr_Nosso_Numero, "'", "''") & "', " &
                                    IIf(Trim(Ds_Ano_Credito) <> "00",
                                        " CONVERT(DATETIME, '" & Replace(Ds_Ano_Credito & Ds_Mes_Credito & Ds_Dia_Credito, "'", "''") & "', 102), ",
                                        "NULL,") &
                                    IIf(Trim(Ds_Ano_Ocorrencia) <> "00",
                                        " CONVERT(DATETIME, '" & Replace(Ds_Ano_Ocorrencia & Ds_Mes_Ocorrencia & Ds_Dia_Ocorrencia, "'", "''") & "', 102), ",
                                        "NULL,") & Replace(CDbl(Vl_Despesas_Retorno), ",", ".") & ", " & Replace(CDbl(DT_CREDITO_TITULO), ",", ".") & ", " & Replace(CDbl(VL_PAGO_TITULO), ",", ".") & ", " & Replace(CDbl(Vl_Abatimento_Retorno), ",", ".") & ", " & Replace(Vl_Juros_Retorno, ",", ".") & ", " & Replace(CDbl(Ds_Saldo_Titulo), ",", ".") & ", '" & X_Localizado & "', '" & Replace(Cod_Ocorrencia, "'", "''") & "', '" & Ds_Msg_Ocorrencia & "', " &
                                    "'" & Ds_Msg_Ocorrencia_1 & "', " &
                                    "'" & Ds_Msg_Ocorrencia_2 & "', " &
                                    "'" & Ds_Msg_Ocorrencia_3 & "', " &
                                    "'" & Ds_Msg_Ocorrencia_4 & "')")

                End If

                ' Reading the next line here is what advances the loop. Header, trailer and any
                ' other line types all pass through this point.
                strLinha = objLeitura.ReadLine

                Me.Cursor = Cursors.Default

                Application.DoEvents()

            Loop

            ' The reader is closed before Carrega_Grid, so the grid refresh runs only after every
            ' row of this import is in the temporary table.
            objLeitura.Close()

            Carrega_Grid()

            rst = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Rows inserted before the failing line remain in the temporary table and Carrega_Grid
            ' is not called. The status bar keeps its last progress message.
            objLeitura.Close()
            Me.Cursor = Cursors.Default
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
