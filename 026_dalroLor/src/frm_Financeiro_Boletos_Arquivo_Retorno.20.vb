' Imports a bank return file in the 240-character CNAB layout for the convenio typed on the form.
' It first checks the convenio and the file's first line, then reads three settings of the
' convenio from the database, then walks the file pairing each T segment line with the line that
' follows it. For each T line it looks up the matching receivable parcel, either by lancamento and
' parcel number or by nosso número. When the following line is a U segment, it inserts one row
' into a per-user temporary table with the amounts, dates and occurrence code. The current user's
' temporary rows are deleted before the walk, and Carrega_Grid runs only after the loop finishes.
Imports System.IO

Imports jalneMex

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits Form

    ''' <summary>
    ''' Ds_Arquivo is the path of the return file. Every exit before the loop happens before the
    ''' temporary table is touched, but a bank-code mismatch inside the loop stops after rows for
    ''' earlier records may already be inserted.
    ''' </summary>
    Sub Ler_Retorno_BB_240(ByVal Ds_Arquivo As String)

        Dim Reader As StreamReader

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        ' The convenio code is concatenated straight into the SQL filters below, so a non-numeric
        ' value is flagged on the error provider and then stops the import at the next check.
        If Not IsNumeric(txt_Convenio.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' Any error still flagged on the form stops the import before the file is opened, so no
        ' reader needs closing on this path.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        ' The reader is opened before the header checks, so every later early exit closes it
        ' before Exit Sub.
        Reader = File.OpenText(Ds_Arquivo)

        Dim strLine As String

        strLine = Reader.ReadLine()

        ' Only the first line is measured; a CNAB240 line is exactly 240 characters, so a
        ' 400-character line is refused, and an empty file gives Nothing, whose Len is 0, and is
        ' refused the same way.
        If Len(strLine) <> 240 Then
            MsgBox("Layout do Convênio deve ser de CNAB240!" & vbCrLf _
                       & "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbCrLf _
                       & "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Reader.Close()
            Reader = Nothing
            txt_Convenio.Focus()

            Exit Sub

        End If

        ' Character 143 of the first line must be "2" for a return file; any other value stops the
        ' import and shows the value found.
        If Mid(strLine, 143, 1) <> "2" Then
            MsgBox("Arquivo Selecionado não é de Retorno!" & vbCrLf _
                       & "Posição 143 deve ser igual à Dois (2)." & vbCrLf _
                       & "Valor Encontrado: " & Mid(strLine, 143, 1), MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Reader.Close()
            Reader = Nothing
            txt_Convenio.Focus()

            Exit Sub

        End If

        Dim Cd_Ocorrencia_Retorno As String = ""
        Dim Dia As String = ""
        Dim Mes As String = ""
        Dim Ano As String = ""

        ' One recordset is reused for every T record: it is opened for each lookup and closed
        ' again before the next line is read.
        Dim rsLancamento As New ADODB.Recordset
        Dim sSQL As String
        Dim Cd_Lancamento As String = ""
        Dim Cd_Nota_Faturamento As String = ""
        Dim Cd_Cliente As String = ""
        Dim Parcela_Bancaria_CP As String = ""

        'Retorno
        Dim VL_PAGO As String = ""
        Dim VL_JURO As String = ""
        Dim VL_DESCONTO As String = ""
        Dim VL_TITULO As String = ""
        Dim VL_SALDO As String = ""
        Dim VL_DESPESAS As String = ""

        ' Written into the row as 1 when a parcel with a numeric balance was found for the T
        ' record, otherwise 0.
        Dim Existe_Titulo As Long = 0

        ' Set to 1 when character 81 of the U line is "4", and also written into the row.
        Dim Dados_Complete As Long = 0

        Dim DS_MOTIVO_OCORRENCIA_HUM As String = ""
        Dim DS_MOTIVO_OCORRENCIA_DOIS As String = ""
        Dim DS_MOTIVO_OCORRENCIA_TRES As String = ""
        Dim DS_MOTIVO_OCORRENCIA_QUATRO As String = ""
        Dim DS_MOTIVO_OCORRENCIA_CINCO As String = ""

        Dim Dias_LP As String = ""
        Dim Mes_LP As String = ""
        Dim Ano_LP As String = ""
        Dim CL_VL_BOLETO As String = ""

        ' NumTmp holds the 7-character nosso número from the T line, NumTmp2 the document number
        ' and NumTmp6 the parcel's original value as a grouped boleto.
        Dim NumTmp As String = ""
        Dim NumTmp2 As String = ""
        Dim NumTmp6 As String = ""

        ' The Boleto object is built with the form's connection context; in this method it only
        ' translates the T line's occurrence code through Get_Ocorrencia_BB_240.
        Dim Boleto As jalneMex.Boleto = New jalneMex.Boleto(New jalneMex.Conexao With {.Ds_Usuario = frm_Principal.st_Usuario.Text, .Ds_Periodo = frm_Principal.st_Periodo.Text, .Ds_UF = frm_Principal.st_UF.Text, .st_Status_Principal = frm_Principal.st_Status, .Tag_Exportacao = "", .frm_Pai_Principal = frm_Principal, .CnBanco_Principal = ConexaoBd.CnBanco, .Codigo_Empresa_Principal = Codigo_Empresa, .Codigo_Filial_Principal = Codigo_Filial, .Codigo_Usuario_Principal = Codigo_Usuario, .ErrorProvider_Principal = frm_Principal.ErrorProvider, .img_Menus_Principal = frm_Principal.img_Menus, .sta_Menu_Principal = frm_Principal.sta_Menu, .Loading_Principal = frm_Principal.Loading, .User_DB_Principal = ConexaoBd.User_DB, .Senha_DB_Principal = ConexaoBd.Senha_DB, .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio, .Ds_Server_Name_Principal = Ds_ServerName_Relatorio, .frm_Chamou_Principal = frm_Chamou})

        'Label - Tipo Data Baixa Título Arquivo Retorno
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        ' DoEvents lets the status label repaint before each blocking database call.
        Application.DoEvents()

        Dim Tipo_Data_Baixa_Titulo As Long

        ' Val turns empty or non-numeric text into 0, so every value other than 2 makes the later
        ' branch read the first of the two U-line dates.
        Tipo_Data_Baixa_Titulo = Val(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

        'Label - Código Bacen do Convênio
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()

        Dim Cd_Banco_Convenio As String

        ' NR_BANCO is later compared as text with the first three characters of each line, so it
        ' must match character for character: "1" would not equal "001".
        Cd_Banco_Convenio = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        'Label - Tipo Geração do Arquivo 
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Geração do Arquivo."
        Application.DoEvents()

        Dim Geranossonumero As String

        ' X_GERANOSSONUMERO is passed to CBool below and decides whether parcels are looked up by
        ' the file's lancamento and parcel numbers or by nosso número.
        Geranossonumero = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_GERANOSSONUMERO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        If Not IsNumeric(Cd_Banco_Convenio) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Reader.Close()
            Reader = Nothing
            txt_Convenio.Focus()

            Exit Sub

        End If

        ' The wait cursor is restored on every path out of the Try block, including the bank
        ' mismatch and the Catch.
        Me.Cursor = Cursors.WaitCursor

        Try

            'Label - Limpando Tabela Temporária. 
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Only this user's rows are cleared, so the temporary table ends up holding just this
            ' file's records for this user.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Caso tenha linhas a serem lidas.
            Do While Not (strLine Is Nothing)

                ' Only lines whose first character is "0" are examined. On those lines the first
                ' three characters are the bank code, so every such line is checked against the
                ' convenio's bank.
                If Mid(strLine, 1, 1) = "0" Then

                    Cd_Nota_Faturamento = ""
                    ' The note number and grouped-boleto flag are reset for every examined line,
                    ' so a value found for one T record never carries over to the next.
                    X_Boleto_Agrupado_CR = 0

                    Cod_Banco_Arquivo = Mid(strLine, 1, 3)

                    If Not Cod_Banco_Arquivo = Cd_Banco_Convenio Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbCrLf & vbCrLf & "Banco do Arquivo Retorno: " & Mid(strLine, 80, 15), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Me.Cursor = Cursors.Default
                        Reader.Close()
                        txt_Convenio.Focus()
                        Exit Sub
                    End If

                    ' Character 14 is the segment letter; a T line starts a record, and its U
                    ' companion is read inside this block.
                    If Mid(strLine, 14, 1) = "T" Then
                        'Tipo Movimento Transações de Crédito
                        Dia = Mid(strLine, 74, 2)
                        Mes = Mid(strLine, 76, 2)
                        Ano = Mid(strLine, 78, 4)

                        ' The lancamento is at 108-113 and the parcel at 114-119; a non-numeric
                        ' field becomes 0 so it can still be concatenated into SQL.
                        Cd_Lancamento = Mid(strLine, 108, 6)

                        Parcela_Bancaria_CP = Mid(strLine, 114, 6)
                        If Not IsNumeric(Cd_Lancamento) Then Cd_Lancamento = 0
                        If Not IsNumeric(Parcela_Bancaria_CP) Then Parcela_Bancaria_CP = 0

                        Cd_Ocorrencia_Retorno = Boleto.Get_Ocorrencia_BB_240(Mid(strLine, 16, 2))

                        ' Builds a decimal string with a comma mark, e.g. "0000000012345" & "," &
                        ' "67" gives "0000000012345,67", which CDbl later reads as 12345.67 where
                        ' the culture uses a comma.
                        CL_VL_BOLETO = Mid(strLine, 82, 13) & "," & Mid(strLine, 95, 2)

                        ' Trim does not shift the offsets here, because the line starts with "0"
                        ' and so has no leading spaces.
                        NumTmp = Mid(Trim(strLine), 48, 7)

                        If Trim(Mid(strLine, 59, 15)) <> "" Then

                            ' Dashes and slashes become zeros so the field can pass IsNumeric,
                            ' e.g. "123/4" becomes "12304".
                            NumTmp2 = Mid(Trim(strLine), 59, 13)
                            NumTmp2 = Replace(NumTmp2, "-", "0")
                            NumTmp2 = Replace(NumTmp2, "/", "0")

                        End If

                        ' NumTmp2 keeps the "0" set at the end of the previous iteration when
                        ' 59-73 is blank, so a blank field never inherits the last document
                        ' number.
                        If Not IsNumeric(NumTmp2) Then NumTmp2 = 0
                        If Not IsNumeric(NumTmp) Then NumTmp = 0

                        'Label - Pesquisando Saldo Título
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & Cd_Lancamento & " ]"
                        Application.DoEvents()
                        'Label Saldo Título

                        With rsLancamento

                            .ActiveConnection = ConexaoBd.CnBanco
                            ' A client-side cursor is used so that RecordCount gives the real row
                            ' count checked below.
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' When the setting is false and 108-113 is numeric, the parcel is
                            ' matched by lancamento, parcel and convenio; otherwise it is matched
                            ' by nosso número and convenio.
                            If Not CBool(Geranossonumero) Then
                                'Se o Parametro de Geração do Arquivo estiver False. Significa que Dado veio Correto. Pesquiso Sem Complementar
                                If IsNumeric(Mid(strLine, 108, 6)) Then
                                    sSQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.DT_VENCIMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                         "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " & _
                                         "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                         "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Cd_Lancamento & ") AND (NR_PARCELA = " & Parcela_Bancaria_CP & ")" & _
                                         " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                                Else
                                    sSQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.DT_VENCIMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                         "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " & _
                                         "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                         "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & NumTmp & ")" & _
                                         " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                                End If
                            Else
                                sSQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.DT_VENCIMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                     "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " & _
                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                     "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & NumTmp & ")" & _
                                     " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                            End If

                            ' Only the first returned row is read below, even if the filter
                            ' matches several.
                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsLancamento, sSQL)

                            sSQL = ""

                            ' With no match, the else branch zeroes the keys so the row is still
                            ' inserted but marked as not found.
                            If .RecordCount > 0 Then

                                'Se o Arquivo já Vem com o Número do Boleto correto
                                If Not CBool(Geranossonumero) Then

                                    'Label - Atualizando Nosso Número.
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Nosso Número [ " & Cd_Lancamento & " ]"
                                    ' When X_GERANOSSONUMERO is false, the nosso número from the
                                    ' file is then written back to the parcel named by the current
                                    ' lancamento and parcel numbers.
                                    Application.DoEvents()
                                    'Atualiza Nosso Número
                                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET NR_NOSSO_NUMERO = " & NumTmp & " WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Cd_Lancamento & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Parcela_Bancaria_CP & ")")
                                End If

                                ' Values from the database now replace those taken from the file
                                ' for the rest of this record.
                                Cd_Lancamento = .Fields("CD_LANCAMENTO").Value

                                If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                                    Cd_Nota_Faturamento = .Fields("CD_NOTA_FATURAMENTO").Value
                                End If

                                Cd_Cliente = .Fields("CD_CLIENTE").Value

                                ' A null original grouped value becomes "0" so that CDbl in the
                                ' insert does not fail.
                                NumTmp6 = If(IsDBNull(.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), "0", .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)

                                VL_SALDO = .Fields("VL_SALDO").Value

                                Parcela_Bancaria_CP = .Fields("NR_PARCELA").Value

                                ' This only ever sets the flag to 1; the reset to 0 happens at the
                                ' start of each examined line.
                                If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                    X_Boleto_Agrupado_CR = 1
                                End If

                                ' NumTmp2 is text, so "0" compared with 0 is numeric; when the
                                ' file gave no document number, NR_DOCUMENTO is used if it is
                                ' numeric.
                                If NumTmp2 = 0 Then
                                    If IsNumeric(.Fields("NR_DOCUMENTO").Value) Then
                                        NumTmp2 = .Fields("NR_DOCUMENTO").Value
                                    End If
                                End If

                                ' The substring positions expect the due date to be rendered as
                                ' dd/MM/yyyy text, giving day 1-2, month 4-5 and year 7-10.
                                If Ano = "0000" And Mes = "00" And Dia = "00" Then
                                    Dia = Mid(.Fields("DT_VENCIMENTO").Value, 1, 2)
                                    Mes = Mid(.Fields("DT_VENCIMENTO").Value, 4, 2)
                                    Ano = Mid(.Fields("DT_VENCIMENTO").Value, 7, 4)
                                End If

                            Else
                                ' An empty balance makes the IsNumeric check below treat the title
                                ' as not located.
                                VL_SALDO = ""
                                NumTmp6 = "0"
                                Cd_Lancamento = 0
                                Parcela_Bancaria_CP = 0
                            End If

                            .Close()

                        End With

                        ' A missing or non-numeric balance zeroes the client and parcel and marks
                        ' the title as not located; any numeric balance marks it located.
                        If Not IsNumeric(VL_SALDO) Then
                            VL_SALDO = 0
                            Cd_Cliente = 0
                            Existe_Titulo = 0
                            Parcela_Bancaria_CP = 0

                        Else
                            Existe_Titulo = 1
                        End If

                        ' The line after a T is consumed here. If it is not a U segment, no row is
                        ' written for that T, and the loop then reads past it, so that line is
                        ' never checked as a T itself.
                        strLine = Reader.ReadLine()
                        'Linha abaixo para não perder o registro que estou repetindo para geração de Retorno

                        If Mid(strLine, 14, 1) = "U" Then
                            'Tipo Movimento Transações de Crédito
                            VL_TITULO = Mid(strLine, 78, 13) & "," & Mid(strLine, 91, 2)
                            ' Each amount is 13 integer digits plus 2 decimals, joined with a
                            ' comma in the same way as the boleto value.
                            VL_JURO = Mid(strLine, 33, 13) & "," & Mid(strLine, 46, 2)
                            VL_PAGO = Mid(strLine, 18, 13) & "," & Mid(strLine, 31, 2)

                            VL_DESPESAS = Mid(strLine, 123, 13) & "," & Mid(strLine, 136, 2)
                            VL_DESCONTO = Mid(strLine, 108, 13) & "," & Mid(strLine, 121, 2)

                            ' The fee is added to the amount paid, e.g. 100,00 plus 2,50 gives
                            ' 102.5, stored back into the string in the current culture's format.
                            VL_PAGO = CDbl(VL_PAGO) + CDbl(VL_DESPESAS)

                            ' A title with no invoice note gets 0, so the unquoted SQL value is
                            ' never empty.
                            If Not IsNumeric(Cd_Nota_Faturamento) Then Cd_Nota_Faturamento = 0

                            'W_Agrupado
                            If Mid(strLine, 109, 2) = "03" Then VL_TITULO = "0,00"

                            ' When character 81 is "4", a title value of zero or less is replaced
                            ' by the boleto value from the T line; the string is compared with 0
                            ' numerically.
                            If Mid(strLine, 81, 1) = "4" Then
                                Dados_Complete = 1

                                If VL_TITULO <= 0 Then
                                    VL_TITULO = CL_VL_BOLETO
                                End If

                            Else
                                Dados_Complete = 0

                            End If

                            ' Characters 16-17 of the U line hold the occurrence code; only "06",
                            ' "09" and "17" keep the title value, and every other code zeroes it.
                            Select Case Trim(Mid(strLine, 16, 2))

                                Case "06"

                                Case "09"

                                Case "17"

                                Case Else
                                    VL_TITULO = "0"

                            End Select

                            ' Both dates are 8 characters as DDMMYYYY; setting 2 reads 146-153,
                            ' and any other value reads 138-145.
                            If Tipo_Data_Baixa_Titulo = 2 Then

                                Dias_LP = Mid(strLine, 146, 2)
                                Mes_LP = Mid(strLine, 148, 2)
                                Ano_LP = Mid(strLine, 150, 4)

                            Else

                                Dias_LP = Mid(strLine, 138, 2)
                                Mes_LP = Mid(strLine, 140, 2)
                                Ano_LP = Mid(strLine, 142, 4)

                            End If

                            ' The label is set to "Sim" as soon as any record is a grouped boleto,
                            ' and it is not set back within this method.
                            If X_Boleto_Agrupado_CR = 1 Then
                                lbl_Boleto_Agrupado.Text = "Sim"
                            End If

                            ' Guards CDbl in the insert against a non-numeric original grouped
                            ' value read from the database.
                            If Not IsNumeric(NumTmp6) Then NumTmp6 = "0"

                            ' Parametro de Faturamento "Plugar Tarifa como Desconto Automaticamente?"
                            ' (S)im - Não lê rodou novamente a tarifa já lançou uma vez e não lança nunca mais.
                            ' A Tarifa pode ser cobrada em posterior pode ser dois meses depois então em caso de posterior é lançado no cadastro de clientes.
                            If X_Lancar_Tarfica_Desconto = False Then
                                ' With the setting off, the discount goes into the insert as 0,
                                ' whatever the U line holds.
                                VL_DESCONTO = 0
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(strLine, 117, 10) & " ]"
                            Application.DoEvents()

                            ' Numbers pass through CDbl and then have the comma swapped for a dot,
                            ' e.g. "0000000012345,67" becomes 12345.67, so SQL Server reads them
                            ' as decimals. Dates use CONVERT style 102, and a year of "0000"
                            ' inserts NULL. Text taken from the file has its single quotes
                            ' doubled.
                            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (" &
                                            "    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO," &
                                            "                  CD_LANCAMENTO," &
                                            "          X_BOLETO_AGRUPADO," &
                                            "            NR_PARCELA," &
                                            "         CD_NOTA_FATURAMENTO," &
                                            "                     CD_CLIENTE," &
                                            "          CD_USUARIO," &
                                            "             CD_RETORNO_BANCO," &
                                            "             NR_DOCUMENTO," &
                                            "                                            DS_IDENTIFICACAO_TITULO," &
                                            "         NR_NOSSO_NUMERO," &
                                            "         DT_VENCIMENTO," &
                                            "                                                                                          DT_CREDITO," &
                                            "                                                                                                         VL_DESPESAS," &
                                            "                            VL_TITULO," &
                                            "                            VL_PAGO," &
                                            "                                VL_DESCONTO," &
                                            "                            VL_JURO," &
                                            "                             VL_SALDO," &
                                            "                                  X_DESCONTADO," &
                                            "          X_LOCALIZADO," &
                                            "           DS_IDENTIFICACAO_OCORRENCIA," &
                                            "           DS_MOTIVO_OCORRENCIA_HUM," &
                                            "           DS_MOTIVO_OCORRENCIA_DOIS," &
                                            "           DS_MOTIVO_OCORRENCIA_TRES," &
                                            "           DS_MOTIVO_OCORRENCIA_QUATRO," &
                                            "           DS_MOTIVO_OCORRENCIA_CINCO)" &
                                            "VALUES                                         (" & Replace(CDbl(NumTmp6), ",", ".") & ", " & _
                                            Cd_Lancamento & ", " & _
                                            X_Boleto_Agrupado_CR & ", " & _
                                            Parcela_Bancaria_CP & ", " & _
                                            Cd_Nota_Faturamento & ", " & _
                                            Cd_Cliente & ", " & _
                                            Codigo_Usuario & ", " & _
                                            CInt(Mid(strLine, 16, 2)) & ", " & _
                                            IIf(Trim(NumTmp2) <> "", NumTmp2, 0) & ", '" & _
                                            Replace(Mid(strLine, 38, 20), "'", "''") & "', '" & _
                                            NumTmp & "', " & _
                                            IIf(Trim(Ano) <> "0000", " CONVERT(DATETIME, '" & Replace(Ano, "'", "''") & "-" & Replace(Mes, "'", "''") & "-" & Replace(Dia, "'", "''") & "', 102), ", "NULL,") & _
                                            IIf(Trim(Ano_LP) <> "0000", " CONVERT(DATETIME, '" & Replace(Ano_LP, "'", "''") & "-" & Replace(Mes_LP, "'", "''") & "-" & Replace(Dias_LP, "'", "''") & "', 102), ", "NULL,") & _
                                            Replace(CDbl(VL_DESCONTO), ",", ".") & ", " & _
                                            Replace(CDbl(CL_VL_BOLETO), ",", ".") & ", " & _
                                            Replace(CDbl(VL_TITULO), ",", ".") & ", " & _
                                            Replace(CDbl(VL_JURO), ",", ".") & ", " & _
                                            Replace(CDbl(VL_PAGO), ",", ".") & ", " & _
                                            Replace(CDbl(VL_SALDO), ",", ".") & ", " & _
                                            Dados_Complete & ", '" & _
                                            Existe_Titulo & "', '" & _
                                            Replace(Cd_Ocorrencia_Retorno, "'", "''") & "', '" & _
                                            DS_MOTIVO_OCORRENCIA_HUM & "', '" & _
                                            DS_MOTIVO_OCORRENCIA_DOIS & "', '" & _
                                            DS_MOTIVO_OCORRENCIA_TRES & "', '" & _
                                            DS_MOTIVO_OCORRENCIA_QUATRO & "', '" & _
                                            DS_MOTIVO_OCORRENCIA_CINCO & "')")

                        End If
                    End If
                End If

                'limpeza
                NumTmp2 = "0"

                ' Reads the next line; when the file ends, ReadLine returns Nothing and the loop
                ' stops.
                strLine = Reader.ReadLine()

            Loop

            Me.Cursor = Cursors.Default

            Reader.Close()

            ' The grid is reloaded once, after every record of the file has been inserted.
            Carrega_Grid()

            rsLancamento = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure while reading or writing closes the file and restores the cursor before
            ' the error is reported; rows inserted before the failure stay in the temporary table.
            Reader.Close()
            Me.Cursor = Cursors.Default
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
