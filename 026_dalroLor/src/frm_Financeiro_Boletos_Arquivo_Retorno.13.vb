' Imports a CNAB400 bank return file for the convenio typed in txt_Convenio, matches each detail
' record to a receivable installment, and stages the result in DBO.TMP_FINANCEIRO_BOLETOS_RETORNO
' for the current user before Carrega_Grid is called. Ler_Retorno_Viacred reads the file line by
' line, validates the header bank code, builds the title lookup SQL and inserts one staging row
' per detail line. Digitos_Sql checks every file field that is concatenated into that SQL as a
' bare number. Its exceptions land in the method's Try, so one bad field stops the import. The
' method shares class-level state with the rest of the form: X_Boleto_Agrupado_CR,
' Cod_Banco_Arquivo, X_Lancar_Tarfica_Desconto, CnBanco and Codigo_Usuario.
Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits Form

    ''' <summary>
    ''' Ds_Arquivo is the path of the return file. Settings are validated first, then the file is
    ''' opened, then the convenio settings are loaded. Every early exit after the file is opened
    ''' closes the reader.
    ''' </summary>
    Public Sub Ler_Retorno_Viacred(Ds_Arquivo As String)

        ' The status text plus DoEvents pair lets the main form repaint between slow steps,
        ' because the whole import runs on the UI thread.
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        ' The convenio code is concatenated unquoted into every lookup and query below, so it must
        ' be numeric before anything else runs.
        If IsNumeric(txt_Convenio.Text) = False Then

            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        End If

        ' Any field flagged on the shared ErrorProvider, including the convenio flag set just
        ' above, stops the import and moves focus to the first flagged control.
        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub

        End If

        Dim sr As IO.StreamReader = IO.File.OpenText(Ds_Arquivo)

        ' The first line is read here so its length can be checked. The same string is then the
        ' first line processed by the loop, so it is not lost.
        Dim FileContents As String = sr.ReadLine()

        ' Only the first line is measured. A line shorter than 400 characters, for example a
        ' 240-character line, is rejected before any table is touched.
        If Len(FileContents) < 400 Then

            MsgBox("Layout do Convênio deve ser de CNAB400!" & vbCrLf & "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbCrLf & "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            sr.Close()
            sr = Nothing
            txt_Convenio.Focus()
            Exit Sub

        End If

        Dim Dia_Vencimento_Titulo As String = ""
        Dim Mes_Vencimento_Titulo As String = ""
        Dim Ano_Vencimento_Titulo As String = ""

        Dim Dia_Credito_Titulo As String = ""
        Dim Mes_Credito_Titulo As String = ""
        Dim Ano_Credito_Titulo As String = ""

        Dim frs_Consulta_Titulo As New ADODB.Recordset
        Dim Ds_Sql_Consulta_Titulo As String
        Dim Cd_Lancamento_Baixa As String = ""
        Dim Cd_Nota_Faturamento_Baixa As String = ""
        Dim Cd_Cliente_Baixa As String = ""
        Dim Nr_Parcela_Titulo_Baixa As String = ""

        Dim VL_Juros As String = ""
        Dim VL_Despesas As String = ""
        Dim VL_Saldo_Titulo As String = ""
        Dim VL_Pago As String = ""
        Dim VL_Desconto As String = ""
        Dim VL_Tarifa_Boleto As String = ""
        Dim VL_Titulo As String = ""

        ' Motive fields Dois to Cinco are never filled in this method and are inserted as empty
        ' strings. Motive Um is looked up per detail line.
        Dim Codigo_Ocorrencia As String = ""
        Dim Nr_Motivo_Ocorrencia_Um As String = ""
        Dim DS_Motivo_Ocorrencia_Dois As String = ""
        Dim DS_Motivo_Ocorrencia_Tres As String = ""
        Dim DS_Motivo_Ocorrencia_Quatro As String = ""
        Dim DS_Motivo_Ocorrencia_Cinco As String = ""

        ' Stored as 1 when a matching installment with a numeric balance was found, otherwise 0.
        ' It is inserted as the X_LOCALIZADO flag.
        Dim X_Localizado_Titulo As Long = 0
        Dim X_Descontado_Cr As Long = 0

        Dim Nr_Numero_Documento_Viacred As String = ""
        Dim Nr_Numero_Nosso_Numero_Viacred As String = ""
        Dim VL_Titulo_Agrupado As String = ""

        ' The connection object is filled entirely from the main form and global session values.
        ' Its only use here is to build Objeto_Boleto, which translates occurrence and motive
        ' codes.
        Dim Objeto_Conexao As New jalneMex.Conexao
        Objeto_Conexao.Ds_Usuario = frm_Principal.st_Usuario.Text
        Objeto_Conexao.Ds_Periodo = frm_Principal.st_Periodo.Text
        Objeto_Conexao.Ds_UF = frm_Principal.st_UF.Text

        Objeto_Conexao.st_Status_Principal = frm_Principal.st_Status
        Objeto_Conexao.Tag_Exportacao = ""
        Objeto_Conexao.frm_Pai_Principal = frm_Principal
        Objeto_Conexao.CnBanco_Principal = CnBanco

        Objeto_Conexao.Codigo_Empresa_Principal = Codigo_Empresa
        Objeto_Conexao.Codigo_Filial_Principal = Codigo_Filial
        Objeto_Conexao.Codigo_Usuario_Principal = Codigo_Usuario

        Objeto_Conexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
        Objeto_Conexao.img_Menus_Principal = frm_Principal.img_Menus
        Objeto_Conexao.sta_Menu_Principal = frm_Principal.sta_Menu

        Objeto_Conexao.Loading_Principal = frm_Principal.Loading
        Objeto_Conexao.User_DB_Principal = User_DB
        Objeto_Conexao.Senha_DB_Principal = Senha_DB
        Objeto_Conexao.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
        Objeto_Conexao.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
        Objeto_Conexao.frm_Chamou_Principal = frm_Chamou

        Dim Objeto_Boleto As New jalneMex.Boleto(Objeto_Conexao)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()
        ' Val turns a missing or non-numeric setting into 0, so any value other than 2 selects the
        ' credit date at positions 111-116 inside the loop.
        Dim Nr_Data_Baixa_Titulo_Arquivo_Retorno As Long = Val(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()
        ' The bank number from the convenio is compared as text with positions 77-79 of the header
        ' line. It must therefore match the file's three-character code exactly, leading zeros
        ' included.
        Dim NR_Bacen_Conta_Convenio As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Geração do Arquivo."
        Application.DoEvents()
        ' This flag decides how a detail line is matched. CBool needs a text such as True, False
        ' or a number, and it is converted inside the loop.
        Dim X_Geranossonumero As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_GERANOSSONUMERO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        ' This path returns without resetting the cursor, because the wait cursor has not been set
        ' yet.
        If Not IsNumeric(NR_Bacen_Conta_Convenio) Then

            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            sr.Close()
            txt_Convenio.Focus()
            Exit Sub

        End If

        Cursor = Cursors.WaitCursor

        ' Everything from here on, including exceptions from Digitos_Sql and CBool, ends in the
        ' Catch. Rows already inserted stay in the staging table and the grid is not reloaded.
        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            ' Staging rows are scoped by CD_USUARIO, so only this user's earlier import is removed
            ' and other users' rows are kept.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' ReadLine returns Nothing at end of file, which ends the loop. Each iteration reads
            ' the next line at its end.
            While FileContents IsNot Nothing
                ' Per-line values are reset so that a detail line with no match does not inherit a
                ' previous line's nota, grouping flag, nosso número or grouped value.
                Cd_Nota_Faturamento_Baixa = ""
                X_Boleto_Agrupado_CR = 0
                Nr_Numero_Nosso_Numero_Viacred = ""
                VL_Titulo_Agrupado = ""
                Nr_Numero_Documento_Viacred = ""
                ' A line starting with "02" is treated as the header, and only its bank code is
                ' used.
                If Mid(FileContents, 1, 2) = "02" Then

                    ' On a mismatch the message shows positions 80-94 of the header for the user,
                    ' then exits with the reader closed and the cursor restored.
                    Cod_Banco_Arquivo = Mid(FileContents, 77, 3)
                    If Cod_Banco_Arquivo <> NR_Bacen_Conta_Convenio Then

                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbCrLf & vbCrLf & "Banco do Arquivo Retorno: " & Mid(FileContents, 80, 15), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Cursor = Cursors.Default
                        sr.Close()
                        txt_Convenio.Focus()
                        Exit Sub

                    End If

                End If

                'Número/Nosso Número Viacred
                'POSIÇÃO: 64 a 80
                If Mid(FileContents, 1, 1) = "7" Then

                    ' Only lines starting with "7" are detail records. All positions below are
                    ' 1-based Mid offsets into that 400-character line. Dates come as two-digit
                    ' day, month and year pairs.
                    Dia_Vencimento_Titulo = Mid(FileContents, 147, 2)
                    Mes_Vencimento_Titulo = Mid(FileContents, 149, 2)
                    Ano_Vencimento_Titulo = Mid(FileContents, 151, 2)

                    ' A setting of 2 takes the credit date from positions 176-181. Any other value
                    ' takes it from 111-116.
                    If Nr_Data_Baixa_Titulo_Arquivo_Retorno = 2 Then
                        Dia_Credito_Titulo = Mid(FileContents, 176, 2)
                        Mes_Credito_Titulo = Mid(FileContents, 178, 2)
                        Ano_Credito_Titulo = Mid(FileContents, 180, 2)
                    Else
                        Dia_Credito_Titulo = Mid(FileContents, 111, 2)
                        Mes_Credito_Titulo = Mid(FileContents, 113, 2)
                        Ano_Credito_Titulo = Mid(FileContents, 115, 2)
                    End If

                    ' Positions 41-46 and 47-52 carry the lancamento and parcel as written into
                    ' the boleto. They drive the direct lookup when nosso número is not generated
                    ' by the bank side.
                    Cd_Lancamento_Baixa = Mid(FileContents, 41, 6)
                    Nr_Parcela_Titulo_Baixa = Mid(FileContents, 47, 6)

                    ' The two-character occurrence code at 109-110 is translated by Objeto_Boleto.
                    ' The motive uses positions 87-88 together with that same occurrence code.
                    Codigo_Ocorrencia = Objeto_Boleto.Get_Ocorrencia_Viacred(Mid(FileContents, 109, 2))
                    Nr_Motivo_Ocorrencia_Um = Objeto_Boleto.Get_Motivo_Ocorrencia_Viacred(Mid(FileContents, 87, 2), Mid(FileContents, 109, 2))

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & Cd_Lancamento_Baixa & " ]"
                    Application.DoEvents()

                    With frs_Consulta_Titulo

                        ' A client-side cursor is set so that RecordCount below is an accurate
                        ' count after the query opens.
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' When the convenio does not generate nosso número, the line is matched by
                        ' lancamento and parcel if positions 41-46 are numeric. Otherwise it falls
                        ' back to matching by nosso número.
                        If Not CBool(X_Geranossonumero) Then

                            If IsNumeric(Cd_Lancamento_Baixa) Then

                                Ds_Sql_Consulta_Titulo = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Cd_Lancamento_Baixa & ") AND (NR_PARCELA = " & Digitos_Sql(Nr_Parcela_Titulo_Baixa) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                            Else

                                ' The nosso número is positions 64-80 with every occurrence of the
                                ' 7-character field at 32-38 removed. For example,
                                ' "12345670000000089" with "1234567" becomes "0000000089". If
                                ' positions 77-80 are blank, 0 is searched instead.
                                Ds_Sql_Consulta_Titulo = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & If(Trim(Mid(FileContents, 77, 4)) = "", "0", Digitos_Sql(Replace(Mid(FileContents, 64, 17), Mid(FileContents, 32, 7), ""))) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                            End If

                        Else

                            ' Same nosso número match as the fallback above, used for every line
                            ' when the convenio generates nosso número.
                            Ds_Sql_Consulta_Titulo = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & If(Trim(Mid(FileContents, 77, 4)) = "", "0", Digitos_Sql(Replace(Mid(FileContents, 64, 17), Mid(FileContents, 32, 7), ""))) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                        End If

                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, frs_Consulta_Titulo, Ds_Sql_Consulta_Titulo)
                        ' The SQL text is cleared after opening so a stale statement cannot be
                        ' reused on the next line.
                        Ds_Sql_Consulta_Titulo = String.Empty

                        If .RecordCount > 0 Then

                            ' In the lancamento/parcel mode, the installment is updated with
                            ' positions 63-73 as its nosso número, so later imports can find it by
                            ' that number.
                            If Not CBool(X_Geranossonumero) Then

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Nosso Número [ " & Cd_Lancamento_Baixa & " ]"
                                Application.DoEvents()
                                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET NR_NOSSO_NUMERO = " & If(Trim(Mid(FileContents, 63, 11)) = "", "0", Digitos_Sql(Mid(FileContents, 63, 11))) & " WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Cd_Lancamento_Baixa & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Digitos_Sql(Nr_Parcela_Titulo_Baixa) & ")")

                                ' IIf returns the integer 0 for a blank field, which is stored
                                ' here as the text "0".
                                Nr_Numero_Nosso_Numero_Viacred = IIf(Trim(Mid(FileContents, 63, 11)) = "", 0, Mid(FileContents, 63, 11))

                            Else
                                ' In nosso-número mode the stored value is taken from the database
                                ' rather than from the file.
                                Nr_Numero_Nosso_Numero_Viacred = .Fields("NR_NOSSO_NUMERO").Value
                            End If

                            ' The database values replace the file's lancamento and parcel, so the
                            ' staging row always references the real installment keys.
                            Cd_Lancamento_Baixa = .Fields("CD_LANCAMENTO").Value

                            If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                                Cd_Nota_Faturamento_Baixa = .Fields("CD_NOTA_FATURAMENTO").Value
                            End If

                            Cd_Cliente_Baixa = .Fields("CD_CLIENTE").Value
                            ' A null grouped value becomes "0". It is converted with CDbl later,
                            ' so it must stay numeric.
                            VL_Titulo_Agrupado = If(IsDBNull(.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), "0", .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)
                            VL_Saldo_Titulo = .Fields("VL_SALDO").Value
                            Nr_Parcela_Titulo_Baixa = .Fields("NR_PARCELA").Value

                            ' Only a true flag sets the class-level X_Boleto_Agrupado_CR. It was
                            ' reset to 0 at the top of this iteration.
                            If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                X_Boleto_Agrupado_CR = 1
                            End If

                        Else

                            ' With no match, the empty balance makes the numeric check below zero
                            ' the client, balance and parcel and mark the line as not found.
                            VL_Saldo_Titulo = ""
                            Cd_Lancamento_Baixa = 0
                            Nr_Parcela_Titulo_Baixa = 0

                        End If

                        ' The recordset is closed so that the same object can be reopened on the
                        ' next detail line.
                        .Close()

                    End With

                    If Not IsNumeric(VL_Saldo_Titulo) Then

                        VL_Saldo_Titulo = 0
                        Cd_Cliente_Baixa = 0
                        X_Localizado_Titulo = 0
                        Nr_Parcela_Titulo_Baixa = 0

                    Else

                        X_Localizado_Titulo = 1

                    End If

                    ' Each amount is 11 integer digits plus 2 decimals joined with a comma. For
                    ' example, "00000001234" and "56" give "00000001234,56". The CDbl conversions
                    ' below rely on comma being the decimal separator of the current culture.
                    VL_Titulo = Mid(FileContents, 153, 11) & "," & Mid(FileContents, 164, 2)
                    VL_Pago = Mid(FileContents, 254, 11) & "," & Mid(FileContents, 265, 2)
                    VL_Desconto = Mid(FileContents, 241, 11) & "," & Mid(FileContents, 252, 2)
                    VL_Juros = Mid(FileContents, 267, 11) & "," & Mid(FileContents, 278, 2)
                    VL_Despesas = Mid(FileContents, 280, 11) & "," & Mid(FileContents, 291, 2)
                    VL_Tarifa_Boleto = Mid(FileContents, 189, 11) & "," & Mid(FileContents, 200, 2)

                    ' Despesas from the file are folded into juros. For example, 1,50 plus 2,00
                    ' gives 3,5, which becomes 3.5 in the SQL.
                    VL_Juros = CDbl(VL_Juros) + CDbl(VL_Despesas)

                    ' Any positive paid amount is replaced by the face value at positions 153-165.
                    If VL_Pago > 0 Then
                        VL_Pago = VL_Titulo
                    End If

                    If Not IsNumeric(Cd_Nota_Faturamento_Baixa) Then
                        Cd_Nota_Faturamento_Baixa = 0
                    End If

                    ' Occurrence 03 always ends with zero paid. The Select Case below sets it to
                    ' zero again.
                    If Mid(FileContents, 109, 2) = "03" Then

                        VL_Pago = "0,00"

                    End If

                    ' A "4" at position 81 marks the title as discounted. An unpaid discounted
                    ' title is then recorded as paid at face value.
                    If Mid(FileContents, 81, 1) = "4" Then

                        X_Descontado_Cr = 1

                        If VL_Pago <= 0 Then
                            VL_Pago = VL_Titulo
                        End If

                    Else

                        X_Descontado_Cr = 0

                    End If

                    ' The document number at 117-124 loses its dashes and slashes. If anything
                    ' non-numeric remains it becomes 0, so the numeric NR_DOCUMENTO column always
                    ' gets a number.
                    If Trim(Mid(FileContents, 117, 8)) <> "" Then

                        Nr_Numero_Documento_Viacred = Replace(Mid(FileContents, 117, 8), "-", "")
                        Nr_Numero_Documento_Viacred = Replace(Nr_Numero_Documento_Viacred, "/", "")

                        If Not IsNumeric(Nr_Numero_Documento_Viacred) Then
                            Nr_Numero_Documento_Viacred = 0
                        End If

                    End If

                    ' Occurrence 03 zeroes the paid amount. Occurrence 72 zeroes it only when the
                    ' motive at 87-88 is "00".
                    Select Case Trim(Mid(FileContents, 109, 2))

                        Case "03"
                            VL_Pago = "0"

                        Case "72"

                            If Trim(Mid(FileContents, 87, 2)) = "00" Then
                                VL_Pago = "0"
                            End If

                    End Select

                    ' The label is only ever set to "Sim" here. Once one grouped boleto is seen it
                    ' stays set for the rest of the import.
                    If X_Boleto_Agrupado_CR = 1 Then
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If Not IsNumeric(VL_Titulo_Agrupado) Then
                        VL_Titulo_Agrupado = "0"
                    End If

                    ' Unless the class-level tariff setting is on, the tariff inserted into
                    ' VL_DESPESAS is zero.
                    If X_Lancar_Tarfica_Desconto = False Then
                        VL_Tarifa_Boleto = 0
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(FileContents, 117, 10) & " ]"
                    Application.DoEvents()
                    ' Numbers are converted with CDbl and then printed with a dot decimal for SQL.
                    ' Texts have single quotes doubled. A year of "00" inserts NULL in place of
                    ' the date. The tariff goes to VL_DESPESAS and juros plus despesas goes to
                    ' VL_JURO.
                    CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO " & _
                            "(    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO,                  CD_LANCAMENTO,          X_BOLETO_AGRUPADO,            NR_PARCELA,         CD_NOTA_FATURAMENTO,                     CD_CLIENTE,          CD_USUARIO,             CD_RETORNO_BANCO,              NR_DOCUMENTO,                                            DS_IDENTIFICACAO_TITULO,          NR_NOSSO_NUMERO,         DT_VENCIMENTO,                                                                                                        DT_CREDITO,                                                               VL_DESPESAS,                            VL_TITULO,                            VL_PAGO,                                VL_DESCONTO,                            VL_JURO,                             VL_SALDO,                                  X_DESCONTADO,          X_LOCALIZADO,           DS_IDENTIFICACAO_OCORRENCIA,           DS_MOTIVO_OCORRENCIA_HUM,           DS_MOTIVO_OCORRENCIA_DOIS,           DS_MOTIVO_OCORRENCIA_TRES,           DS_MOTIVO_OCORRENCIA_QUATRO,           DS_MOTIVO_OCORRENCIA_CINCO)" & _
                            "VALUES                                         (" & Replace(CStr(CDbl(VL_Titulo_Agrupado)), ",", ".") & ", " & Cd_Lancamento_Baixa & ", " & X_Boleto_Agrupado_CR & ", " & Nr_Parcela_Titulo_Baixa & ", " & Cd_Nota_Faturamento_Baixa & ", " & Cd_Cliente_Baixa & ", " & Codigo_Usuario & ", " & Digitos_Sql(Mid(FileContents, 109, 2)) & ", " & If(Trim(Nr_Numero_Documento_Viacred) <> "", Replace(CStr(CDbl(Nr_Numero_Documento_Viacred)), ",", "."), "0") & ", '" & Replace(Mid(FileContents, 127, 20), "'", "''") & "', '" & Replace(Nr_Numero_Nosso_Numero_Viacred, "'", "''") & "', " & IIf(Trim(Ano_Vencimento_Titulo) <> "00", " CONVERT(DATETIME, '" & Replace(Ano_Vencimento_Titulo & Mes_Vencimento_Titulo & Dia_Vencimento_Titulo, "'", "''") & "', 102), ", "NULL,") & IIf(Trim(Ano_Credito_Titulo) <> "00", " CONVERT(DATETIME, '" & Replace(Ano_Credito_Titulo & Mes_Credito_Titulo & Dia_Credito_Titulo, "'", "''") & "', 102), ", "NULL,") & Replace(CStr(CDbl(VL_Tarifa_Boleto)), ",", ".") & ", " & Replace(CStr(CDbl(VL_Titulo)), ",", ".") & ", " & Replace(CStr(CDbl(VL_Pago)), ",", ".") & ", " & Replace(CStr(CDbl(VL_Desconto)), ",", ".") & ", " & Replace(VL_Juros, ",", ".") & ", " & Replace(CStr(CDbl(VL_Saldo_Titulo)), ",", ".") & ", " & X_Descontado_Cr & ", '" & X_Localizado_Titulo & "', '" & Replace(Codigo_Ocorrencia, "'", "''") & "', '" & Replace(Nr_Motivo_Ocorrencia_Um, "'", "''") & "', '" & DS_Motivo_Ocorrencia_Dois & "', '" & DS_Motivo_Ocorrencia_Tres & "', '" & DS_Motivo_Ocorrencia_Quatro & "', '" & DS_Motivo_Ocorrencia_Cinco & "')")

                End If

                ' Reading the next line here keeps the loop condition in step with the header and
                ' detail checks, which run on the current line only.
                FileContents = sr.ReadLine()

            End While

            Cursor = Cursors.Default
            sr.Close()

            ' The grid is reloaded only after every line has been staged without an exception.
            Call Carrega_Grid()

            frs_Consulta_Titulo = Nothing
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The reader and cursor are restored before the error is reported. Partial staging
            ' rows remain for this user until the next import deletes them.
            sr.Close()
            Cursor = Cursors.Default
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Returns the trimmed value only when it is a non-empty run of ASCII digits 0-9. Otherwise it
    ''' throws FormatException showing the raw field. For example, " 0012 " returns "0012", while ""
    ''' or "12-3" throws.
    ''' </summary>
    Private Function Digitos_Sql(Valor As String) As String
        Dim Texto As String = Trim(Valor)
        If Texto = "" Then
            Throw New FormatException("Campo numérico inválido no Arquivo Retorno: " & Valor)
        End If
        ' Each character is checked against the range '0' to '9', so signs, decimal separators and
        ' letters are all rejected.
        For Each Caractere As Char In Texto
            If Caractere < "0"c OrElse Caractere > "9"c Then
                Throw New FormatException("Campo numérico inválido no Arquivo Retorno: " & Valor)
            End If
        Next
        Return Texto
    End Function

End Class
