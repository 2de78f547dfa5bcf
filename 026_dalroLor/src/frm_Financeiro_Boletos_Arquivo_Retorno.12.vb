' Imports a bank return file in a fixed-width layout of 400-character records into a per-user
' temporary table, then refreshes the form's grid. After the agreement field and the first line's
' length pass validation, the agreement's configured bank code is read. The temporary rows for the
' current user are cleared, and the file is read line by line. Lines starting with "02" must carry
' that bank code, and each line starting with "1" is parsed by position. Its receivable
' installment is looked up by nosso número and agreement, and one row is inserted. The database
' connection, user code, grouped-boleto flag and discount flag come from the surrounding program.
Imports jalneMex

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

#Region "Ler_Retorno_SulCredi_Correspondente_Bradesco"
    ''' <summary>
    ''' Ds_Arquivo is the path of the return file. All work runs on the UI thread, so
    ''' Application.DoEvents after each status change lets the status bar repaint during long
    ''' imports.
    ''' </summary>
    Public Sub Ler_Retorno_SulCredi_Correspondente_Bradesco(ByVal Ds_Arquivo As String)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        ' A non-numeric agreement only registers an error on the provider. The check below reports
        ' it together with any other pending field errors. The agreement text is later
        ' concatenated directly into SQL filters, so it must be numeric before any query runs.
        If Not IsNumeric(txt_Convenio.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Convenio, _
                               "O Código do Convênio é Obrigatório.", _
                               ErrorIconAlignment.MiddleLeft)
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", _
                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, _
                   My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        ' The reader is opened before the remaining checks, so every early exit below closes it
        ' first. The first line read here serves both as the layout probe and as the first record
        ' of the loop.
        Dim objReader As System.IO.StreamReader = System.IO.File.OpenText(Ds_Arquivo)

        Dim NpRegistro As String = objReader.ReadLine()

        ' A first line shorter than 400 characters rejects the file, for example a 240-character
        ' layout. An empty file makes ReadLine return Nothing, Len gives 0, and it is rejected
        ' here too.
        If Len(NpRegistro) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" & vbCrLf & _
                   "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbCrLf & _
                   "Não foi Possível Importar o Arquivo Retorno.", _
                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, _
                   My.Application.Info.Title)
            objReader.Close()
            objReader = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If

        Dim NR_DIA_DATA_GERACAO_ARQUIVO As String = ""
        Dim NR_MES_DATA_GERACAO_ARQUIVO As String = ""
        Dim NR_ANO_DATA_GERACAO_ARQUIVO As String = ""

        Dim DT_CREDITO_DIA As String = ""
        Dim DT_CREDITO_MES As String = ""
        Dim DT_CREDITO_ANO As String = ""

        Dim DT_DATA_BAIXA_TITULO_ARQUIVO_RETORNO As Long
        Dim Nr_Banco As String

        Dim Rst_Titulos_Receber As New ADODB.Recordset
        Dim Sql_Titulos_Receber As String

        Dim CD_LANCAMENTO As String = ""
        Dim CD_NOTA_FATURAMENTO As String = ""
        Dim CD_CLIENTE As String = ""
        Dim VL_SALDO As String = ""
        Dim VL_PARCELA_ORIGINAL_TITULO_AGRUPADO As String = ""
        Dim NR_PARCELA As String = ""
        Dim NR_CNPJ_CLIENTE As String = ""

        Dim CD_RETORNO_BANCO As String = ""
        Dim X_LOCALIZADO As Long = 0

        Dim DS_MOTIVO_OCORRENCIA_HUM As String = ""
        Dim DS_MOTIVO_OCORRENCIA_DOIS As String = ""
        Dim DS_MOTIVO_OCORRENCIA_TRES As String = ""
        Dim DS_MOTIVO_OCORRENCIA_QUATRO As String = ""
        Dim DS_MOTIVO_OCORRENCIA_CINCO As String = ""

        Dim VL_DESCONTO_CONCEDIDO As String = ""
        Dim VL_DESPESA_NAO_TRATADO As String = ""
        Dim VL_DESPESA_BOLETOS As String = ""
        Dim VL_JUROS_MULTA_RECEBIDA As String = ""
        Dim VL_DESCONTO_BAIXA_ARQUIVO_RETORNO_VALOR As String = ""
        Dim VL_JUROS_MULTA_RECEBIDA_NAO_TRATADO As String = ""

        ' Hands the session values, connection and main-form UI handles to the Boleto helper,
        ' which is used below only to turn occurrence and reason codes into text.
        Dim Conexao_Arquivos         As New jalneMex.Conexao
        Conexao_Arquivos.Ds_Usuario               = frm_Principal.st_Usuario.Text
        Conexao_Arquivos.Ds_Periodo               = frm_Principal.st_Periodo.Text
        Conexao_Arquivos.Ds_UF                    = frm_Principal.st_UF.Text
        Conexao_Arquivos.st_Status_Principal      = frm_Principal.st_Status
        Conexao_Arquivos.Tag_Exportacao           = ""
        Conexao_Arquivos.frm_Pai_Principal        = frm_Principal
        Conexao_Arquivos.CnBanco_Principal        = CnBanco
        Conexao_Arquivos.Codigo_Empresa_Principal = Codigo_Empresa
        Conexao_Arquivos.Codigo_Filial_Principal  = Codigo_Filial
        Conexao_Arquivos.Codigo_Usuario_Principal = Codigo_Usuario
        Conexao_Arquivos.ErrorProvider_Principal  = frm_Principal.ErrorProvider
        Conexao_Arquivos.img_Menus_Principal      = frm_Principal.img_Menus
        Conexao_Arquivos.sta_Menu_Principal       = frm_Principal.sta_Menu
        Conexao_Arquivos.Loading_Principal        = frm_Principal.Loading
        Conexao_Arquivos.User_DB_Principal                    = User_DB
        Conexao_Arquivos.Senha_DB_Principal                    = Senha_DB
        Conexao_Arquivos.Ds_Database_Name_Principal           = Variaveis.Ds_DatabaseName_Relatorio
        Conexao_Arquivos.Ds_Server_Name_Principal             = Variaveis.Ds_ServerName_Relatorio
        Conexao_Arquivos.frm_Chamou_Principal     = Variaveis.frm_Chamou

        Dim Cls_Boleto As New jalneMex.Boleto(Conexao_Arquivos)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()

        DT_DATA_BAIXA_TITULO_ARQUIVO_RETORNO = Val(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, _
                                                                  "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", _
                                                                  "SEL_FINANCEIRO_BOLETOS_CONVENIOS", _
                                                                  "CD_CONVENIO = " & Me.txt_Convenio.Text, "", ""))

        'BUSCA CODIGO DO BACEN DO CONVENIO.

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()

        ' This bank code is compared against characters 77-79 of each line that starts with "02".
        ' A non-numeric or missing value stops the import before the temporary table is touched.
        Nr_Banco = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, _
                                      "NR_BANCO", _
                                      "SEL_FINANCEIRO_BOLETOS_CONVENIOS", _
                                      "CD_CONVENIO = " & Me.txt_Convenio.Text, "", "")

        If Not IsNumeric(Nr_Banco) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", _
                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, _
                   My.Application.Info.Title)
            objReader.Close()
            txt_Convenio.Focus()
            Exit Sub
        End If

        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Only the current user's rows are removed, so the table ends up holding just this
            ' file's records for this user, and other users' imports are left alone.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' The loop ends when ReadLine returns Nothing at end of file. The next record is read
            ' at the end of the body, so the first line read above is processed here as well.
            While Not NpRegistro Is Nothing

            Me.Cursor = Cursors.WaitCursor
            CD_NOTA_FATURAMENTO = ""
            VL_PARCELA_ORIGINAL_TITULO_AGRUPADO = ""
            NR_CNPJ_CLIENTE = ""

            ' Reset for every record so a grouped flag from the previous record is not carried
            ' into this row. The label set further down is never cleared back, though.
            X_Boleto_Agrupado_CR = 0

            ' A mismatch aborts the whole import. Rows already inserted stay in the temporary
            ' table, and the grid is not reloaded.
            If Mid(NpRegistro, 1, 2) = "02" Then
                Cod_Banco_Arquivo = Mid(NpRegistro, 77, 3)
                If Cod_Banco_Arquivo <> Nr_Banco Then
                    MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbCrLf & vbCrLf & _
                           "Banco do Arquivo Retorno: " & Mid(NpRegistro, 80, 15), _
                           MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, _
                           My.Application.Info.Title)
                    objReader.Close()
                    Me.Cursor = Cursors.Default
                    txt_Convenio.Focus()
                    Exit Sub
                End If
            End If

            ' Only lines whose type character is "1" produce a row. Any other line just advances
            ' to the next read.
            If Mid(NpRegistro, 1, 1) = "1" Then

                'DATA DE GERACAO DO ARQUIVO RETORNO
                NR_DIA_DATA_GERACAO_ARQUIVO = Mid(NpRegistro, 147, 2)
                NR_MES_DATA_GERACAO_ARQUIVO = Mid(NpRegistro, 149, 2)
                NR_ANO_DATA_GERACAO_ARQUIVO = Mid(NpRegistro, 151, 2)

                DT_CREDITO_DIA = Mid(NpRegistro, 296, 2)
                DT_CREDITO_MES = Mid(NpRegistro, 298, 2)
                DT_CREDITO_ANO = Mid(NpRegistro, 300, 2)

                ' These file values appear only in the status message below. Every path after the
                ' lookup replaces both, with the database values when found or with 0 otherwise.
                CD_LANCAMENTO = Mid(NpRegistro, 40, 6)
                NR_PARCELA = Mid(NpRegistro, 46, 6)

                ' The two-digit occurrence code at 109-110 is translated to text for
                ' DS_IDENTIFICACAO_OCORRENCIA. The raw code is stored separately through CLng in
                ' the insert. Five reason codes of two characters each follow from 319 to 328.
                CD_RETORNO_BANCO = Cls_Boleto.Get_Ocorrencia_Bradesco(Mid(NpRegistro, 109, 2))
                DS_MOTIVO_OCORRENCIA_HUM = Cls_Boleto.Get_Motivo_Ocorrencia_Bradesco(Mid(NpRegistro, 319, 2))
                DS_MOTIVO_OCORRENCIA_DOIS = Cls_Boleto.Get_Motivo_Ocorrencia_Bradesco(Mid(NpRegistro, 321, 2))
                DS_MOTIVO_OCORRENCIA_TRES = Cls_Boleto.Get_Motivo_Ocorrencia_Bradesco(Mid(NpRegistro, 323, 2))
                DS_MOTIVO_OCORRENCIA_QUATRO = Cls_Boleto.Get_Motivo_Ocorrencia_Bradesco(Mid(NpRegistro, 325, 2))
                DS_MOTIVO_OCORRENCIA_CINCO = Cls_Boleto.Get_Motivo_Ocorrencia_Bradesco(Mid(NpRegistro, 327, 2))

                'Verifico Quanto Está Saldo do Título Ainda.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & CD_LANCAMENTO & " ]"
                Application.DoEvents()

                ' The lookup runs only when the 11-character nosso número at 71-81 is numeric. An
                ' all-blank field fails IsNumeric and goes to the not-found branch.
                If IsNumeric(Mid(NpRegistro, 71, 11)) Then
                    With Rst_Titulos_Receber
                        ' A client-side cursor makes RecordCount return the real row count instead
                        ' of -1, which the found/not-found test relies on.
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        Sql_Titulos_Receber = "" & _
                               "SELECT " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                               "FROM " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON " & _
                                    "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                               "WHERE " & _
                                    "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(Trim(Mid(NpRegistro, 71, 11)) = "", 0, Mid(NpRegistro, 71, 11)) & ") AND " & _
                                    "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & Me.txt_Convenio.Text & ")"

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Titulos_Receber, Sql_Titulos_Receber)
                        Sql_Titulos_Receber = String.Empty
                        ' When several installments match, only the first row's values are used.
                        If .RecordCount > 0 Then
                            CD_LANCAMENTO = .Fields("CD_LANCAMENTO").Value

                            If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                                CD_NOTA_FATURAMENTO = .Fields("CD_NOTA_FATURAMENTO").Value
                            End If

                            CD_CLIENTE = .Fields("CD_CLIENTE").Value
                            ' ToString turns a database Null into an empty string, which the
                            ' IsNumeric check further down then forces to "0".
                            VL_PARCELA_ORIGINAL_TITULO_AGRUPADO = .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value.ToString
                            VL_SALDO = .Fields("VL_SALDO").Value
                            NR_PARCELA = .Fields("NR_PARCELA").Value

                            If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                X_Boleto_Agrupado_CR = 1
                            End If

                        Else
                            VL_SALDO = ""
                            CD_LANCAMENTO = 0
                            NR_PARCELA = 0
                        End If
                        .Close()
                    End With
                Else
                    VL_SALDO = ""
                    CD_LANCAMENTO = 0
                    NR_PARCELA = 0
                End If

                ' A non-numeric balance means no installment was matched (or its balance is Null).
                ' The row is then stored with X_LOCALIZADO 0 and zero client, installment and
                ' balance, so unmatched records still appear in the table.
                If Not IsNumeric(VL_SALDO) Then
                    VL_SALDO = 0
                    CD_CLIENTE = 0
                    X_LOCALIZADO = 0
                    NR_PARCELA = 0
                Else
                    X_LOCALIZADO = 1
                End If

                'PARA BOLETOS AVULSOS
                VL_DESPESA_NAO_TRATADO = Mid(NpRegistro, 153, 11) & "," & Mid(NpRegistro, 164, 2)
                VL_JUROS_MULTA_RECEBIDA = Mid(NpRegistro, 254, 11) & "," & Mid(NpRegistro, 265, 2)

                'PARA BOLETOS AGRUPADOS CONTRATO
                VL_JUROS_MULTA_RECEBIDA_NAO_TRATADO = Mid(NpRegistro, 241, 11) & "," & Mid(NpRegistro, 252, 2)
                VL_DESCONTO_BAIXA_ARQUIVO_RETORNO_VALOR = Mid(NpRegistro, 267, 11) & "," & Mid(NpRegistro, 278, 2)
                VL_DESPESA_BOLETOS = Mid(NpRegistro, 280, 11) & "," & Mid(NpRegistro, 291, 2)

                VL_DESCONTO_CONCEDIDO = Mid(NpRegistro, 176, 11) & "," & Mid(NpRegistro, 187, 2)
                ' The value stored in the VL_JURO column is the sum of the amounts at 267-279 and
                ' 280-292. For example, 1,50 plus 2,00 is stored back into the string as 3,5.
                VL_DESCONTO_BAIXA_ARQUIVO_RETORNO_VALOR = CDbl(VL_DESCONTO_BAIXA_ARQUIVO_RETORNO_VALOR) + CDbl(VL_DESPESA_BOLETOS)

                ' When the amount at 254-266 is positive, the VL_PAGO column receives the amount
                ' from 153-165, the same value written to VL_TITULO. Otherwise it keeps the zero
                ' read from the file.
                If CDbl(VL_JUROS_MULTA_RECEBIDA) > 0 Then
                    VL_JUROS_MULTA_RECEBIDA = VL_DESPESA_NAO_TRATADO
                End If

                If Not IsNumeric(CD_NOTA_FATURAMENTO) Then
                    CD_NOTA_FATURAMENTO = 0
                End If

                ' The label only ever switches to "Sim". Once one grouped record is seen, it stays
                ' that way for the rest of the file.
                If X_Boleto_Agrupado_CR = 1 Then
                    lbl_Boleto_Agrupado.Text = "Sim"
                End If

                If Not IsNumeric(VL_PARCELA_ORIGINAL_TITULO_AGRUPADO) Then
                    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO = "0"
                End If

                ' When the discount flag is off, the amount from 176-188 is dropped, and the
                ' VL_DESPESAS column receives 0.
                If Not X_Lancar_Tarfica_Desconto Then
                    VL_DESCONTO_CONCEDIDO = 0
                End If

                'PEGA O CNPJ DO PAGADOR
                If Trim(Mid(NpRegistro, 117, 8)) <> "" Then
                    NR_CNPJ_CLIENTE = Replace(Mid(NpRegistro, 117, 8), "-", "", 1, -1, CompareMethod.Binary)   'REMOVE TRACO DO CPF/CNPJ
                    NR_CNPJ_CLIENTE = Replace(NR_CNPJ_CLIENTE, "/", "", 1, -1, CompareMethod.Binary)   'REMOVE BARRA DO CNPJ
                    NR_CNPJ_CLIENTE = Replace(NR_CNPJ_CLIENTE, ".", "", 1, -1, CompareMethod.Binary)   'REMOVE PONTO DO CNPJ
                End If

                If Not IsNumeric(NR_CNPJ_CLIENTE) Then
                    NR_CNPJ_CLIENTE = 0
                End If

                frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(NpRegistro, 117, 10) & " ]"
                Application.DoEvents()

                ' Columns and values are listed in the same order. Each CDbl result has its comma
                ' swapped for a dot so SQL Server reads a decimal point. Dates are assembled as
                ' year, month and day digits and become NULL when the year is "00". A blank credit
                ' year also gives NULL. A non-numeric occurrence code makes CLng throw, which
                ' jumps to the Catch and leaves earlier rows inserted.
                CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO " & _
                                "(    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO,                  CD_LANCAMENTO,          X_BOLETO_AGRUPADO,            NR_PARCELA,         CD_NOTA_FATURAMENTO,                     CD_CLIENTE,          CD_USUARIO,             CD_RETORNO_BANCO,              NR_DOCUMENTO,          DS_IDENTIFICACAO_TITULO,          NR_NOSSO_NUMERO,                DT_VENCIMENTO,                                                                                DT_CREDITO,                                                                                                                      VL_DESPESAS,                            VL_TITULO,                            VL_PAGO,                                VL_DESCONTO,                            VL_JURO,                             VL_SALDO,                                   X_LOCALIZADO,           DS_IDENTIFICACAO_OCORRENCIA,           DS_MOTIVO_OCORRENCIA_HUM,           DS_MOTIVO_OCORRENCIA_DOIS,           DS_MOTIVO_OCORRENCIA_TRES,           DS_MOTIVO_OCORRENCIA_QUATRO,           DS_MOTIVO_OCORRENCIA_CINCO)" & _
                                "VALUES                                         (" & Replace(CDbl(VL_PARCELA_ORIGINAL_TITULO_AGRUPADO), ",", ".", 1, -1, CompareMethod.Binary) & ", " & CD_LANCAMENTO & ", " & X_Boleto_Agrupado_CR & ", " & NR_PARCELA & ", " & CD_NOTA_FATURAMENTO & ", " & CD_CLIENTE & ", " & Codigo_Usuario & ", " & CLng(Mid(NpRegistro, 109, 2)) & ", " & NR_CNPJ_CLIENTE & ", '" & Replace(Mid(NpRegistro, 127, 20), "'", "''") & "', '" & Replace(Mid(NpRegistro, 71, 11), "'", "''") & "', " & _
                                           IIf(Trim(NR_ANO_DATA_GERACAO_ARQUIVO) <> "00", " CONVERT(DATETIME, '" & Replace(NR_ANO_DATA_GERACAO_ARQUIVO & NR_MES_DATA_GERACAO_ARQUIVO & NR_DIA_DATA_GERACAO_ARQUIVO, "'", "''") & "', 102)", "NULL") & ", " & _
                                           IIf(Trim(DT_CREDITO_ANO) <> "00" And Trim(DT_CREDITO_ANO) <> "", " CONVERT(DATETIME, '" & Replace(DT_CREDITO_ANO & DT_CREDITO_MES & DT_CREDITO_DIA, "'", "''") & "', 102)", "NULL") & ", " & _
                                           Replace(CDbl(VL_DESCONTO_CONCEDIDO), ",", ".", 1, -1, CompareMethod.Binary) & ", " & Replace(CDbl(VL_DESPESA_NAO_TRATADO), ",", ".", 1, -1, CompareMethod.Binary) & ", " & Replace(CDbl(VL_JUROS_MULTA_RECEBIDA), ",", ".", 1, -1, CompareMethod.Binary) & ", " & Replace(CDbl(VL_JUROS_MULTA_RECEBIDA_NAO_TRATADO), ",", ".", 1, -1, CompareMethod.Binary) & ", " & Replace(CDbl(VL_DESCONTO_BAIXA_ARQUIVO_RETORNO_VALOR), ",", ".", 1, -1, CompareMethod.Binary) & ", " & Replace(CDbl(VL_SALDO), ",", ".", 1, -1, CompareMethod.Binary) & ", '" & X_LOCALIZADO & "', '" & Replace(CD_RETORNO_BANCO, "'", "''") & "', '" & Replace(DS_MOTIVO_OCORRENCIA_HUM, "'", "''") & "', '" & Replace(DS_MOTIVO_OCORRENCIA_DOIS, "'", "''") & "', '" & Replace(DS_MOTIVO_OCORRENCIA_TRES, "'", "''") & "', '" & Replace(DS_MOTIVO_OCORRENCIA_QUATRO, "'", "''") & "', '" & Replace(DS_MOTIVO_OCORRENCIA_CINCO, "'", "''") & "')")

            End If

            ' Reading at the end of the body lets the While condition see Nothing right after the
            ' last line.
            NpRegistro = objReader.ReadLine()

            ' The wait cursor is set and cleared once per line, so non-detail lines also toggle it
            ' briefly.
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        End While

        objReader.Close()

        ' The grid is reloaded only after the whole file has been processed without an exception.
        Call Carrega_Grid()

        Rst_Titulos_Receber = Nothing

        frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On any failure the reader is closed and the cursor restored, but the status text
            ' keeps its last progress message. Trata_Erros receives the message together with this
            ' method's name.
            objReader.Close()
            Me.Cursor = Cursors.Default
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
