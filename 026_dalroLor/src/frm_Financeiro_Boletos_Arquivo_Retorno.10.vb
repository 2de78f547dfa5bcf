' Imports a bank return file in the fixed-width 400-column layout, matches each detail record to a
' receivable installment, and stages the results in a temporary table for the current user before
' the grid is reloaded. Ler_Retorno_Daycoval does the work in a fixed order: it validates the
' convenio, checks the width of the first line, looks up the convenio's bank code, and clears this
' user's staging rows. It then reads the file line by line, checking the header bank code and
' turning each detail record into one positional INSERT. Parametro_Numero and Parametro_Texto
' build the ADO parameters for those inserts. The form-level flag X_Boleto_Agrupado_CR is reset
' for every line and set again from the matched installment.
Imports ADODB
Imports System.IO
Imports jalneMex
Imports System.Drawing.Printing

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Ds_Arquivo is the path of the return file. The method keeps one StreamReader open across the
    ''' whole loop, and every exit path closes it: the width check, the bank-code check, the header
    ''' mismatch, normal completion and the Catch block.
    ''' </summary>
    Sub Ler_Retorno_Daycoval(ByVal Ds_Arquivo As String)
        Dim Objeto As StreamReader
        Dim Linha As String

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        ' The convenio code is concatenated straight into later SQL, so a non-numeric value is
        ' flagged on the shared ErrorProvider. The check that follows aborts the method while any
        ' flag is still pending.
        If Not IsNumeric(txt_Convenio.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        ' Only the first line is read here, and it doubles as the width sample. The loop below
        ' starts from this same line, so the header is still processed.
        Objeto = File.OpenText(Ds_Arquivo)
        Linha = Objeto.ReadLine()

        ' For an empty file ReadLine returns Nothing and Len(Nothing) is 0, so an empty file is
        ' rejected here as well.
        If Len(Linha) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" & vbNewLine & "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbNewLine & "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Objeto.Close()
            Objeto = Nothing

            txt_Convenio.Focus()

            Exit Sub
        End If

        Dim Ds_Dia_Baixa As String = ""
        Dim Ds_Mes_Baixa As String = ""
        Dim Ds_Ano_Baixa As String = ""
        Dim Ds_Dia_Deposito As String = ""
        Dim Ds_Mes_Deposito As String = ""
        Dim Ds_Ano_Deposito As String = ""
        Dim Rs_Selecao As Recordset = New Recordset
        Dim Select_Sql As String
        Dim Cd_Lancamento As String = ""
        Dim Cd_Nota_Faturamento As String = ""
        Dim Cd_Cliente As String = ""
        Dim Nr_Parcela As String = ""
        Dim Nr_NossoNumero_Arquivo As String = ""
        Dim Vl_Titulo As String = ""
        Dim Vl_Titulo_Arquivo As String = ""
        Dim Vl_Pago As String = ""
        Dim Vl_Desconto As String = ""
        Dim Vl_Juro As String = ""
        Dim Vl_Despesas As String = ""
        Dim Vl_Saldo As String = ""
        Dim Vl_Tarifa As String = ""
        Dim X_Localizado As Long = 0
        Dim Ds_Identificacao_Ocorrencia As String = ""
        Dim Ds_Motivo_Ocorrencia As String = ""
        Dim Ds_Motivo_Ocorrencia_2 As String = ""
        Dim Ds_Motivo_Ocorrencia_3 As String = ""
        Dim Ds_Motivo_Ocorrencia_4 As String = ""
        Dim Ds_Motivo_Ocorrencia_5 As String = ""
        Dim Vl_Parcela_Original_Titulo_Agrupado As String = ""

        ' The Conexao instance only carries the main form's session, connection and UI references
        ' into Boleto. Boleto is then used solely to translate occurrence and reason codes into
        ' text.
        Dim Objetos As New Conexao

        With Objetos
            .Ds_Usuario = frm_Principal.st_Usuario.Text
            .Ds_Periodo = frm_Principal.st_Periodo.Text
            .Ds_UF = frm_Principal.st_UF.Text
            .st_Status_Principal = frm_Principal.st_Status
            .Tag_Exportacao = ""
            .frm_Pai_Principal = frm_Principal
            .CnBanco_Principal = ConexaoBd.CnBanco
            .Codigo_Empresa_Principal = Codigo_Empresa
            .Codigo_Filial_Principal = Codigo_Filial
            .Codigo_Usuario_Principal = Codigo_Usuario
            .ErrorProvider_Principal = frm_Principal.ErrorProvider
            .img_Menus_Principal = frm_Principal.img_Menus
            .sta_Menu_Principal = frm_Principal.sta_Menu
            .Loading_Principal = frm_Principal.Loading
            .User_DB_Principal = ConexaoBd.User_DB
            .Senha_DB_Principal = ConexaoBd.Senha_DB
            .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
            .Ds_Server_Name_Principal = Ds_ServerName_Relatorio
            .frm_Chamou_Principal = frm_Chamou
        End With

        Dim Boleto As New Boleto(Objetos)


        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()

        Dim Nr_Data_Baixa_Titulo As Long = Val(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()

        ' The convenio's bank number must be numeric because it is later compared, as text, with
        ' the three-character bank code taken from the file header.
        Dim Cd_Bacen As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        If Not IsNumeric(Cd_Bacen) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            ' The wait cursor has not been set yet, so only the reader needs closing on this exit.
            Objeto.Close()
            txt_Convenio.Focus()

            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Staging rows are scoped by CD_USUARIO. Deleting only this user's rows lets other
            ' users import at the same time while stopping rows from an earlier import of this
            ' user from mixing into the grid.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)
            Do While Not Linha Is Nothing
                Cd_Nota_Faturamento = ""
                ' X_Boleto_Agrupado_CR lives outside this method. It is cleared for every line so
                ' that a grouped installment does not mark the following records.
                X_Boleto_Agrupado_CR = 0
                ' Records starting with "02" are treated as the header. Columns 77-79 hold the
                ' bank code, and a mismatch stops the import before any detail line of that file
                ' is inserted.
                If Mid(Linha, 1, 2) = "02" Then
                    Cod_Banco_Arquivo = Mid(Linha, 77, 3)
                    If Cod_Banco_Arquivo <> Cd_Bacen Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbNewLine & vbNewLine & "Banco do Arquivo Retorno: " & Mid(Linha, 80, 15), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Cursor = Cursors.Default
                        Objeto.Close()
                        txt_Convenio.Focus()

                        Exit Sub
                    End If
                End If

                ' Only records starting with "1" are detail lines; any other line is skipped.
                ' Dates are split into two-digit day, month and year fields; the deposit date
                ' starts at column 111 and the settlement date at column 147.
                If Mid(Linha, 1, 1) = "1" Then
                    Ds_Dia_Baixa = Mid(Linha, 147, 2)
                    Ds_Mes_Baixa = Mid(Linha, 149, 2)
                    Ds_Ano_Baixa = Mid(Linha, 151, 2)
                    Ds_Dia_Deposito = Mid(Linha, 111, 2)
                    Ds_Mes_Deposito = Mid(Linha, 113, 2)
                    Ds_Ano_Deposito = Mid(Linha, 115, 2)
                    Cd_Lancamento = Mid(Linha, 40, 6)
                    Nr_Parcela = Mid(Linha, 46, 6)
                    Nr_NossoNumero_Arquivo = Mid(Linha, 63, 8)
                    ' Columns 117-126 are kept as the document number. A non-numeric value becomes
                    ' "0" so the later CDbl on it cannot fail.
                    If IsNumeric(Mid(Linha, 117, 10)) Then
                        Vl_Titulo_Arquivo = Mid(Linha, 117, 10)
                    Else
                        Vl_Titulo_Arquivo = 0
                    End If
                    Ds_Identificacao_Ocorrencia = Boleto.Get_Ocorrencia_Daycoval(Mid(Linha, 109, 2))
                    ' The reason text depends on both the occurrence code (columns 109-110) and
                    ' the trimmed reason code at columns 302-305.
                    Ds_Motivo_Ocorrencia = Boleto.Get_Motivo_Ocorrencia_Daycoval(Mid(Linha, 109, 2), Trim(Mid(Linha, 302, 4)))

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & Cd_Lancamento & " ]"
                    Application.DoEvents()

                    With Rs_Selecao
                        ' Rs_Selecao is reused for every detail line, which is why it is closed at
                        ' the end of each pass.
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The lookup prefers the launch code plus installment taken from columns
                        ' 40-51. When either part is not numeric it falls back to the nosso
                        ' número, using 0 when that is not numeric either. Both paths are
                        ' restricted to the selected convenio.
                        If IsNumeric(Cd_Lancamento) And IsNumeric(Nr_Parcela) Then
                            Select_Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                        "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                        "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & _
                                                Cd_Lancamento & ") AND " & _
                                               "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & _
                                                Nr_Parcela & ") AND " & _
                                               "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & _
                                                txt_Convenio.Text & ")"
                        Else
                            Select_Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                        "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = " & _
                                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                        "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & _
                                                IIf(Not IsNumeric(Nr_NossoNumero_Arquivo), 0, Nr_NossoNumero_Arquivo) & ") AND " & _
                                               "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & _
                                               txt_Convenio.Text & ")"
                        End If


                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rs_Selecao, Select_Sql)

                        Select_Sql = String.Empty

                        ' A match overwrites Cd_Lancamento and Nr_Parcela with the database
                        ' values. A miss sets them to 0 and empties the balance, so the row is
                        ' still staged as not located.
                        If .RecordCount > 0 Then
                            Cd_Lancamento = .Fields("CD_LANCAMENTO").Value
                            If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then Cd_Nota_Faturamento = .Fields("CD_NOTA_FATURAMENTO").Value
                            Cd_Cliente = .Fields("CD_CLIENTE").Value
                            Vl_Parcela_Original_Titulo_Agrupado = .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value.ToString
                            Vl_Saldo = .Fields("VL_SALDO").Value
                            Nr_Parcela = .Fields("NR_PARCELA").Value
                            ' This is the only place the grouped flag is raised. It feeds both the
                            ' inserted X_BOLETO_AGRUPADO value and the label shown below.
                            If .Fields("X_BOLETO_AGRUPADO").Value = True Then X_Boleto_Agrupado_CR = 1
                        Else
                            Vl_Saldo = ""
                            Vl_Parcela_Original_Titulo_Agrupado = ""
                            Cd_Lancamento = 0
                            Nr_Parcela = 0
                        End If
                        .Close()
                    End With

                    ' X_Localizado is decided by whether a numeric balance was obtained, not by
                    ' RecordCount alone. When it is 0, client, installment and balance are all
                    ' forced to 0 so that the numeric parameters below can convert.
                    If Not IsNumeric(Vl_Saldo) Then
                        Vl_Saldo = 0
                        Cd_Cliente = 0
                        X_Localizado = 0
                        Nr_Parcela = 0
                    Else
                        X_Localizado = 1
                    End If

                    ' Each amount is 11 integer digits plus 2 decimals joined with a comma. For
                    ' example, "00000012345" and "67" give "00000012345,67", which CDbl reads as
                    ' 12345.67 only when the current culture uses a comma as its decimal
                    ' separator.
                    Vl_Juro = Mid(Linha, 153, 11) & "," & Mid(Linha, 164, 2)
                    Vl_Pago = Mid(Linha, 254, 11) & "," & Mid(Linha, 265, 2)
                    Vl_Despesas = Mid(Linha, 280, 11) & "," & Mid(Linha, 291, 2)
                    Vl_Desconto = Mid(Linha, 241, 11) & "," & Mid(Linha, 252, 2)
                    Vl_Titulo = Mid(Linha, 267, 11) & "," & Mid(Linha, 278, 2)
                    Vl_Tarifa = Mid(Linha, 176, 11) & "," & Mid(Linha, 187, 2)
                    ' The stored title amount is the face value plus expenses; for example, 100,00
                    ' plus 2,50 gives 102.5. The result goes back into a string and is converted
                    ' again when the parameters are built.
                    Vl_Titulo = CDbl(Vl_Titulo) + CDbl(Vl_Despesas)
                    ' The text is compared numerically. When the paid field is zero, the interest
                    ' field is used as the paid amount instead.
                    If Vl_Pago <= 0 Then Vl_Pago = Vl_Juro

                    Vl_Tarifa = "0,00"

                    If Not IsNumeric(Cd_Nota_Faturamento) Then Cd_Nota_Faturamento = 0

                    ' The label is only ever set to "Sim" here and never cleared inside the
                    ' method, so one grouped record anywhere in the file leaves it showing "Sim".
                    If X_Boleto_Agrupado_CR = 1 Then
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If Not IsNumeric(Vl_Parcela_Original_Titulo_Agrupado) Then
                        Vl_Parcela_Original_Titulo_Agrupado = "0"
                    End If

                    If Not X_Lancar_Tarfica_Desconto Then
                        Vl_Tarifa = 0
                    End If

                    ' When columns 393-394 are blank, the deposit year is forced to "00". This
                    ' switches DT_CREDITO to NULL in both the SQL text and the parameter list.
                    If Trim(Mid(Linha, 393, 2)) = "" Then
                        Ds_Ano_Deposito = "00"
                    End If


                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(Linha, 117, 8) & " ]"
                    Application.DoEvents()


                    ' A new Command is built for every detail line because the number of "?"
                    ' placeholders changes with the two date fields.
                    Dim Cmd_Insert As New ADODB.Command
                    Cmd_Insert.ActiveConnection = CnBanco
                    Cmd_Insert.CommandType = CommandTypeEnum.adCmdText
                    ' Parameters are bound by position, not by name. The 26 listed columns take 11
                    ' fixed placeholders, then two date slots that are either CONVERT(...) with a
                    ' placeholder or a literal NULL, then 13 more placeholders.
                    Cmd_Insert.CommandText = "INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO " & _
                                           "(    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                                 "CD_LANCAMENTO, " & _
                                                 "X_BOLETO_AGRUPADO, " & _
                                                 "NR_PARCELA, " & _
                                                 "CD_NOTA_FATURAMENTO, " & _
                                                 "CD_CLIENTE, " & _
                                                 "CD_USUARIO, " & _
                                                 "CD_RETORNO_BANCO, " & _
                                                 "NR_DOCUMENTO, " & _
                                                 "DS_IDENTIFICACAO_TITULO, " & _
                                                 "NR_NOSSO_NUMERO, " & _
                                                 "DT_VENCIMENTO, " & _
                                                 "DT_CREDITO, " & _
                                                 "VL_DESPESAS, " & _
                                                 "VL_TITULO, " & _
                                                 "VL_PAGO, " & _
                                                 "VL_DESCONTO, " & _
                                                 "VL_JURO, " & _
                                                 "VL_SALDO, " & _
                                                 "X_LOCALIZADO, " & _
                                                 "DS_IDENTIFICACAO_OCORRENCIA, " & _
                                                 "DS_MOTIVO_OCORRENCIA_HUM, " & _
                                                 "DS_MOTIVO_OCORRENCIA_DOIS, " & _
                                                 "DS_MOTIVO_OCORRENCIA_TRES, " & _
                                                 "DS_MOTIVO_OCORRENCIA_QUATRO, " & _
                                                 "DS_MOTIVO_OCORRENCIA_CINCO)" & _
                                              "VALUES                                         (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, " & _
                                                  IIf(Trim(Ds_Ano_Baixa) <> "00", " CONVERT(DATETIME, ?, 102), ", "NULL,") & _
                                                  IIf(Trim(Ds_Ano_Deposito) <> "00", " CONVERT(DATETIME, ?, 102), ", "NULL,") & _
                                                  "?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"

                    ' The order of Append calls must match the placeholder order exactly.
                    ' Reordering or adding a value shifts every later parameter into the wrong
                    ' column.
                    With Cmd_Insert.Parameters
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Vl_Parcela_Original_Titulo_Agrupado)))
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Cd_Lancamento)))
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(X_Boleto_Agrupado_CR)))
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Nr_Parcela)))
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Cd_Nota_Faturamento)))
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Cd_Cliente)))
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Codigo_Usuario)))
                        ' The two-digit occurrence code at columns 109-110 is stored numerically.
                        ' A non-numeric code makes CDbl throw, which ends the import through the
                        ' Catch block.
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Mid(Linha, 109, 2))))
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(IIf(Trim(Vl_Titulo_Arquivo) = "", 0, Vl_Titulo_Arquivo))))
                        .Append(Parametro_Texto(Cmd_Insert, Mid(Linha, 127, 20)))
                        .Append(Parametro_Texto(Cmd_Insert, Nr_NossoNumero_Arquivo))
                        ' These two conditions must mirror the IIf tests in the command text. A
                        ' date parameter is appended only when its placeholder exists; otherwise
                        ' the column gets NULL and nothing is appended. Each string is year, month
                        ' and day, two digits each.
                        If Trim(Ds_Ano_Baixa) <> "00" Then .Append(Parametro_Texto(Cmd_Insert, Ds_Ano_Baixa & Ds_Mes_Baixa & Ds_Dia_Baixa))
                        If Trim(Ds_Ano_Deposito) <> "00" Then .Append(Parametro_Texto(Cmd_Insert, Ds_Ano_Deposito & Ds_Mes_Deposito & Ds_Dia_Deposito))
                        ' Vl_Tarifa is the value bound to the VL_DESPESAS column position.
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Vl_Tarifa)))
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Vl_Juro)))
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Vl_Pago)))
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Vl_Desconto)))
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Vl_Titulo)))
                        .Append(Parametro_Numero(Cmd_Insert, CDbl(Vl_Saldo)))
                        ' X_Localizado is sent as text, "1" for matched and "0" for not matched.
                        .Append(Parametro_Texto(Cmd_Insert, CStr(X_Localizado)))
                        .Append(Parametro_Texto(Cmd_Insert, Ds_Identificacao_Ocorrencia))
                        .Append(Parametro_Texto(Cmd_Insert, Ds_Motivo_Ocorrencia))
                        ' The second to fifth reason fields are never filled in this method, so
                        ' they are inserted as empty strings.
                        .Append(Parametro_Texto(Cmd_Insert, Ds_Motivo_Ocorrencia_2))
                        .Append(Parametro_Texto(Cmd_Insert, Ds_Motivo_Ocorrencia_3))
                        .Append(Parametro_Texto(Cmd_Insert, Ds_Motivo_Ocorrencia_4))
                        .Append(Parametro_Texto(Cmd_Insert, Ds_Motivo_Ocorrencia_5))
                    End With

                    Cmd_Insert.Execute()

                End If

                ' Reading continues until ReadLine returns Nothing at end of file; the Do While
                ' test relies on that.
                Linha = Objeto.ReadLine()
            Loop
            Cursor = Cursors.Default
            Objeto.Close()

            ' The grid is reloaded only after every line has been staged and the reader has been
            ' closed.
            Carrega_Grid()


            Rs_Selecao = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any failure while reading, looking up, converting or inserting lands here. Rows
            ' already inserted for this user stay in the staging table until the next import
            ' clears them.
            Objeto.Close()
            Cursor = Cursors.Default
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Creates an anonymous double input parameter. Size 0 is passed because adDouble has a fixed
    ''' size.
    ''' </summary>
    Private Function Parametro_Numero(ByVal Cmd As ADODB.Command, ByVal Valor As Double) As ADODB.Parameter
        Return Cmd.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, Valor)
    End Function

    ''' <summary>
    ''' A Nothing value becomes an empty string. The declared size is at least 1 so that an empty
    ''' value still has a non-zero size for a variable-length adVarChar; for example, "" is sent
    ''' with size 1 and "ABC" with size 3.
    ''' </summary>
    Private Function Parametro_Texto(ByVal Cmd As ADODB.Command, ByVal Valor As String) As ADODB.Parameter
        If Valor Is Nothing Then Valor = ""
        Return Cmd.CreateParameter("", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Valor)), Valor)
    End Function

End Class
