' Imports a CNAB400 return file from the bank's collection service into a per-user staging table,
' then refreshes the form's grid. The file is read line by line. The header line's bank code is
' checked against the bank configured for the agreement. Each line starting with "7" is matched to
' a receivable instalment, by launch code and instalment or by the bank's own number. The
' fixed-column amounts, dates and occurrence descriptions from that line are turned into one
' INSERT row. Numero_Sql turns the culture-formatted numeric text built from the file into SQL
' literals with a dot decimal separator.
Imports System.Data.SqlClient
Imports System.IO
Imports ADODB
Imports Microsoft.VisualBasic.CallType
Imports Microsoft.VisualBasic.FileIO
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Enumeracoes
Imports jalneMex

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ds_Arquivo is the path of the return file. Before any file data is written, the method stops
    ''' on an invalid agreement code, a first line shorter than 400 characters, or a non-numeric
    ''' bank code in the agreement's configuration. Any exception raised inside the loop goes to
    ''' Trata_Erros, and the staging rows already inserted for that file are kept.
    ''' </summary>
    Public Sub Ler_Retorno_Cecred(Ds_Arquivo As String)

        ' Each status text is followed by Application.DoEvents so the status bar repaints while
        ' this long synchronous routine runs on the UI thread.
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        ' The agreement code is concatenated straight into every SQL filter below, so it must be
        ' numeric before anything else runs.
        If Not IsNumeric(txt_Convenio.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' Verifica_ErrorProvider returns True while any control on the form still has an error
        ' set, including the one just raised for the agreement field.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        ' Only the first line read here is checked for length, and the same line is then processed
        ' as the first record in the loop below.
        Dim arq_Arquivo_Retorno As StreamReader = File.OpenText(Ds_Arquivo)
        Dim Linha_Arquivo As String = arq_Arquivo_Retorno.ReadLine()

        ' A line shorter than 400 characters means the agreement is not in the 400-column layout,
        ' and every Mid offset below depends on that layout.
        If Len(Linha_Arquivo) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" & vbNewLine & "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbNewLine &
                   "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            arq_Arquivo_Retorno.Close()
            arq_Arquivo_Retorno = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If

        Dim Dia_Arquivo = ""
        Dim Mes_Arquivo = ""
        Dim Ano_Arquivo = ""

        Dim Dia_Vencimento = ""
        Dim Mes_Vencimento = ""
        Dim Ano_Vencimento = ""

        Dim Rs_Busca As New Recordset
        Dim St_Sql As String

        'Codigos usados nas Buscas
        Dim CodigoLancamento = ""
        Dim Parcela = ""
        Dim Pedido = ""
        Dim Cliente = ""
        Dim Valor_Titulo = ""
        Dim Saldo_Titulo = ""
        Dim Custo_Titulo = ""
        Dim Valor_Despesas = ""
        Dim Valor_Credito = ""
        Dim Valor_Desconto = ""
        Dim Jurus = ""
        Dim Custo_Tarifa = ""

        Dim Titulo_Baixado As Long = 0

        Dim Descricao_Ocorrencia = ""
        Dim Descricao_Motivo_Ocorrencia_Hum = ""
        Dim Descricao_Motivo_Ocorrencia_Dois = ""
        Dim Descricao_Motivo_Ocorrencia_Tres = ""
        Dim Descricao_Motivo_Ocorrencia_Quatro = ""
        Dim Descricao_Motivo_Ocorrencia_Cinco = ""
        Dim Titulo_Bandeira_Cartao_Credito1 As Long = 0

        Dim St_Nro_Documento = ""

        Dim Novo_Nosso_Numero = ""

        ' The Conexao object carries the main window's session, database and UI handles so that
        ' Boleto can run its own lookups. Here it is used only to translate occurrence and reason
        ' codes.
        Dim Conn As New Conexao

        '----- INFORMANDO AS VARIÁVEIS DO CONTAS A RECEBER -----
        Conn.Ds_Usuario = frm_Principal.st_Usuario.Text
        Conn.Ds_Periodo = frm_Principal.st_Periodo.Text
        Conn.Ds_UF = frm_Principal.st_UF.Text
        Conn.st_Status_Principal = frm_Principal.st_Status
        Conn.Tag_Exportacao = ""

        Conn.frm_Pai_Principal = frm_Principal
        Conn.CnBanco_Principal = CnBanco
        Conn.Codigo_Empresa_Principal = Codigo_Empresa
        Conn.Codigo_Filial_Principal = Codigo_Filial
        Conn.Codigo_Usuario_Principal = Codigo_Usuario
        Conn.ErrorProvider_Principal = frm_Principal.ErrorProvider
        Conn.img_Menus_Principal = frm_Principal.img_Menus

        Conn.sta_Menu_Principal = frm_Principal.sta_Menu
        Conn.Loading_Principal = frm_Principal.Loading


        'Login do Banco
        Conn.User_DB_Principal = User_DB
        Conn.Senha_DB_Principal = Senha_DB

        'Name_Relatorio.
        Conn.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
        Conn.Ds_Server_Name_Principal = Ds_ServerName_Relatorio

        Conn.frm_Chamou_Principal = frm_Chamou
        Dim odrive = New Boleto(Conn)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()

        ' Val turns an empty or non-numeric result into 0. Only the value 2 changes behaviour: it
        ' selects which date columns are read for the second date of each record.
        Dim Vl_Nr_Data_Baixa_Titulo_Arquivo_Retorno As Long = Val(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, (Me.Name), "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()

        Dim Cd_Bacen_Convenio As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, (Me.Name), "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Geração do Arquivo."
        Application.DoEvents()

        ' The text returned here is later passed to CBool. False means this system sends its
        ' launch code and the bank returns its own number. True means the stored own number is
        ' used to find the title.
        Dim St_GeraNossoNumero As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, (Me.Name), "X_GERANOSSONUMERO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        ' The header comparison below is an exact text match with columns 77-79. For example, a
        ' configured value of "85" would not match "085" in the file.
        If Not IsNumeric(Cd_Bacen_Convenio) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            arq_Arquivo_Retorno.Close()
            txt_Convenio.Focus()
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Only this user's staging rows are cleared, so another user importing at the same
            ' time keeps their rows.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' ReadLine returns Nothing at end of file, which ends the loop. Lines that start with
            ' neither "02" nor "7" are skipped.
            Do While Linha_Arquivo IsNot Nothing

                ' These values are reset for each line so a title found on an earlier line cannot
                ' leak its order, grouped flag or own number into a line whose lookup fails.
                Pedido = ""
                X_Boleto_Agrupado_CR = 0
                Novo_Nosso_Numero = ""
                Custo_Titulo = ""
                St_Nro_Documento = ""

                ' A line starting with "02" is taken as the file header, and columns 77-79 hold
                ' the bank's code.
                If Mid(Linha_Arquivo, 1, 2) = "02" Then

                    Cod_Banco_Arquivo = Mid(Linha_Arquivo, 77, 3)

                    If Not Cod_Banco_Arquivo = Cd_Bacen_Convenio Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbNewLine & vbNewLine &
                               "Banco do Arquivo Retorno: " & Mid(Linha_Arquivo, 80, 15), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        arq_Arquivo_Retorno.Close()
                        Cursor = Cursors.Default
                        txt_Convenio.Focus()
                        Exit Sub
                    End If

                End If

                ' Each line starting with "7" describes one title. File date columns 147-152 and
                ' the second date are read as two-digit day, month and year.
                If Mid(Linha_Arquivo, 1, 1) = "7" Then

                    Dia_Arquivo = Mid(Linha_Arquivo, 147, 2)
                    Mes_Arquivo = Mid(Linha_Arquivo, 149, 2)
                    Ano_Arquivo = Mid(Linha_Arquivo, 151, 2)

                    ' When the configured mode is 2, the second date comes from columns 176-181.
                    ' In any other mode it comes from columns 111-116.
                    If Vl_Nr_Data_Baixa_Titulo_Arquivo_Retorno = 2 Then
                        Dia_Vencimento = Mid(Linha_Arquivo, 176, 2)
                        Mes_Vencimento = Mid(Linha_Arquivo, 178, 2)
                        Ano_Vencimento = Mid(Linha_Arquivo, 180, 2)
                    Else
                        Dia_Vencimento = Mid(Linha_Arquivo, 111, 2)
                        Mes_Vencimento = Mid(Linha_Arquivo, 113, 2)
                        Ano_Vencimento = Mid(Linha_Arquivo, 115, 2)
                    End If

                    CodigoLancamento = Mid(Linha_Arquivo, 41, 6)
                    Parcela = Mid(Linha_Arquivo, 47, 6)
                    ' Occurrence code columns 109-110 and reason columns 87-88 are converted with
                    ' CLng, so blanks or letters there raise an exception and abort the whole
                    ' import.
                    Descricao_Ocorrencia = odrive.Get_Ocorrencia_Cecred(CLng(Mid(Linha_Arquivo, 109, 2)))
                    Descricao_Motivo_Ocorrencia_Hum = odrive.Get_Motivo_Ocorrencia_Cecred(CLng(Mid(Linha_Arquivo, 87, 2)), Mid(Linha_Arquivo, 109, 2))

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & CodigoLancamento & " ]"
                    Application.DoEvents()


                    With Rs_Busca
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Three query variants select the same columns and differ only in the
                        ' WHERE clause. Every variant is restricted to the current agreement.
                        If Not CBool(St_GeraNossoNumero) = True Then

                            ' Columns 41-46 and 47-52 carry the launch code and instalment number
                            ' that were sent to the bank, and they are used when numeric.
                            If IsNumeric(CodigoLancamento) Then
                                St_Sql = "SELECT " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " _
                                & "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " _
                                & "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Numero_Sql(CodigoLancamento) & ") AND (NR_PARCELA = " & Numero_Sql(Parcela) & ") AND " _
                                & "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                            Else
                                'Se não foi retornado o Código de Lançamento,
                                'Obtem pelo Nosso Número.
                                St_Sql = "SELECT " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " _
                                & "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " _
                                & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " _
                                & "WHERE " _
                                & "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & Numero_Sql(IIf(Trim(Mid(Linha_Arquivo, 77, 4)) = "", 0, Replace(Mid(Linha_Arquivo, 72, 9), Mid(Linha_Arquivo, 32, 7), ""))) & ") AND " _
                                & "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                            End If

                        Else
                            ' The own-number key is columns 72-80 with the text of columns 32-38
                            ' removed. For example, "000012345" with "0000123" removed leaves
                            ' "45". When columns 77-80 are blank, 0 is used.
                            St_Sql = "SELECT " _
                            & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, " _
                            & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " _
                            & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " _
                            & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " _
                            & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " _
                            & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " _
                            & "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " _
                            & "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " _
                            & "WHERE " _
                            & "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & Numero_Sql(IIf(Trim(Mid(Linha_Arquivo, 77, 4)) = "", 0, Replace(Mid(Linha_Arquivo, 72, 9), Mid(Linha_Arquivo, 32, 7), ""))) & ") AND " _
                            & "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                        End If

                        ' Abrir_RecordSet opens Rs_Busca on the SQL just built. The recordset is
                        ' reused for each line and closed at the end of the With block so it can
                        ' be reopened.
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, (Me.Name), 0, Rs_Busca, St_Sql)
                        St_Sql = String.Empty

                        If .RecordCount > 0 Then

                            ' In launch-code mode, the bank's own number from columns 63-73 is
                            ' written back onto the instalment and carried into the staging row. A
                            ' blank value becomes 0.
                            If Not CBool(St_GeraNossoNumero) = True Then

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Nosso Número [ " & CodigoLancamento & " ]"
                                Application.DoEvents()

                                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET " _
                                                & "NR_NOSSO_NUMERO = " & Numero_Sql(IIf(Trim(Mid(Linha_Arquivo, 63, 11)) = "", 0, Mid(Linha_Arquivo, 63, 11))) & " " _
                                                & "WHERE " _
                                                & "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Numero_Sql(CodigoLancamento) & ") AND " _
                                                & "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Numero_Sql(Parcela) & ")")

                                Novo_Nosso_Numero = IIf(Trim(Mid(Linha_Arquivo, 63, 11)) = "", 0, Mid(Linha_Arquivo, 63, 11))

                            Else
                                ' In own-number mode, the number already stored on the instalment
                                ' is kept.
                                Novo_Nosso_Numero = .Fields("NR_NOSSO_NUMERO").Value
                            End If

                            ' The launch code and instalment are replaced with the database
                            ' values, which matters when the title was found by own number rather
                            ' than by launch code.
                            CodigoLancamento = .Fields("CD_LANCAMENTO").Value

                            If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                                Pedido = .Fields("CD_NOTA_FATURAMENTO").Value
                            End If

                            Cliente = .Fields("CD_CLIENTE").Value
                            ' A NULL original grouped amount becomes "0" so CDbl in the INSERT
                            ' always gets a number.
                            Custo_Titulo = If(IsDBNull(.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), "0", .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)

                            Saldo_Titulo = .Fields("VL_SALDO").Value

                            Parcela = .Fields("NR_PARCELA").Value

                            ' X_Boleto_Agrupado_CR is reset only at the top of each line, so it is
                            ' 1 only for a title whose row has the grouped flag set.
                            If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                X_Boleto_Agrupado_CR = 1
                            End If
                        Else
                            'Não foi encontrado o Titulo.
                            Saldo_Titulo = ""
                            ' For a title that is not found, Saldo_Titulo is left blank so the
                            ' IsNumeric test below takes the not-located path.
                            CodigoLancamento = 0
                            Parcela = 0
                        End If

                        .Close()

                    End With

                    ' A found title always has a numeric balance, so Titulo_Baixado works as a
                    ' located flag. That flag is stored in the X_LOCALIZADO column.
                    If Not IsNumeric(Saldo_Titulo) Then
                        Saldo_Titulo = 0
                        Cliente = 0
                        Titulo_Baixado = 0
                        Parcela = 0
                    Else
                        Titulo_Baixado = 1
                    End If

                    Dim Cd_Ocorrencia_Cecred = Mid(Linha_Arquivo, 109, 2)

                    ' Amounts are 11 integer digits plus 2 decimals joined with a comma. For
                    ' example, "00000012345" and "67" become "00000012345,67". That text parses as
                    ' 12345.67 only where the current culture uses a comma as the decimal
                    ' separator.
                    Valor_Credito = Mid(Linha_Arquivo, 153, 11) & "," & Mid(Linha_Arquivo, 164, 2)
                    ' Only occurrences 06 and 15 start with the credited amount as the paid value.
                    ' Every other occurrence starts at zero.
                    Valor_Titulo = If(Cd_Ocorrencia_Cecred = "06" Or Cd_Ocorrencia_Cecred = "15", Mid(Linha_Arquivo, 153, 11) & "," & Mid(Linha_Arquivo, 164, 2), "0,00")
                    Valor_Despesas = Mid(Linha_Arquivo, 241, 11) & "," & Mid(Linha_Arquivo, 252, 2)
                    Custo_Tarifa = Mid(Linha_Arquivo, 267, 11) & "," & Mid(Linha_Arquivo, 278, 2)
                    Jurus = Mid(Linha_Arquivo, 280, 11) & "," & Mid(Linha_Arquivo, 291, 2)
                    Valor_Desconto = Mid(Linha_Arquivo, 189, 11) & "," & Mid(Linha_Arquivo, 200, 2)
                    ' Custo_Tarifa becomes tariff plus interest. For example, 2.50 and 1.00 give
                    ' 3.5, and that sum is what goes into the VL_JURO column.
                    Custo_Tarifa = CDbl(Custo_Tarifa) + CDbl(Jurus)

                    If Not IsNumeric(Pedido) Then
                        Pedido = 0
                    End If

                    If Mid(Linha_Arquivo, 109, 2) = "03" Then
                        'Titulo Não Aceito (Rejeitado)
                        Valor_Titulo = "0,00"
                    End If

                    ' When column 81 is "4", the row gets the card flag, stored as X_DESCONTADO. A
                    ' zero paid value is replaced by the credited amount.
                    If Mid(Linha_Arquivo, 81, 1) = "4" Then
                        Titulo_Bandeira_Cartao_Credito1 = 1
                        If CDbl(Valor_Titulo) <= 0 Then
                            Valor_Titulo = Valor_Credito
                        End If
                    Else
                        Titulo_Bandeira_Cartao_Credito1 = 0
                    End If

                    ' The document number in columns 117-124 has "-" and "/" removed. For example,
                    ' "1234-5/1" becomes "123451". Any other non-numeric text becomes 0, and a
                    ' blank field is inserted as 0.
                    If Not Trim(Mid(Linha_Arquivo, 117, 8)) = "" Then
                        St_Nro_Documento = Replace(Mid(Linha_Arquivo, 117, 8), "-", "")
                        'Retirar / Se caso tiver
                        St_Nro_Documento = Replace(St_Nro_Documento, "/", "")
                        If Not IsNumeric(St_Nro_Documento) Then
                            St_Nro_Documento = 0
                        End If
                    End If

                    ' This runs after the card substitution, so occurrence 03, or occurrence 72
                    ' with reason 00, ends with a paid value of zero even on card rows.
                    Select Case Trim(Mid(Linha_Arquivo, 109, 2))
                        Case "03"
                            Valor_Titulo = "0"
                        Case "72"
                            If Trim(Mid(Linha_Arquivo, 87, 2)) = "00" Then
                                Valor_Titulo = "0"
                            End If
                    End Select

                    ' The label is never reset inside this method. After the first grouped title
                    ' in the file it keeps showing "Sim" for the rest of the import.
                    If X_Boleto_Agrupado_CR = 1 Then
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If Not IsNumeric(Custo_Titulo) Then
                        Custo_Titulo = "0"
                    End If

                    ' Unless X_Lancar_Tarfica_Desconto is True, the discount from columns 189-201
                    ' is replaced by 0.
                    If Not X_Lancar_Tarfica_Desconto = True Then
                        Valor_Desconto = 0
                    End If


                    ' The INSERT that follows matches values to columns purely by position. The
                    ' file date fills DT_VENCIMENTO and the second date fills DT_CREDITO. The
                    ' amounts after those dates land in the listed order VL_DESPESAS, VL_TITULO,
                    ' VL_PAGO, VL_DESCONTO, VL_JURO. Reordering either list shifts the data. A
                    ' date whose year is "00" is stored as NULL. Otherwise the yymmdd text is
                    ' converted on the server.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(Linha_Arquivo, 117, 10) & " ]"
                    Application.DoEvents()

                    'Grava os Dados do Txt na Tabela Temporária---

                    CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (" _
                                    & "    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " _
                                    & "                 CD_LANCAMENTO,          X_BOLETO_AGRUPADO,             " _
                                    & "           NR_PARCELA,         CD_NOTA_FATURAMENTO,            " _
                                    & "        CD_CLIENTE,          CD_USUARIO,            " _
                                    & "  CD_RETORNO_BANCO,              NR_DOCUMENTO,    " _
                                    & "                                        DS_IDENTIFICACAO_TITULO, " _
                                    & "         NR_NOSSO_NUMERO,         DT_VENCIMENTO, " _
                                    & "                                                           DT_CREDITO, " _
                                    & "                              VL_DESPESAS,                           VL_TITULO,                           " _
                                    & " VL_PAGO,                               VL_DESCONTO,                           VL_JURO,                            " _
                                    & "                 VL_SALDO, " _
                                    & "                 X_DESCONTADO,          X_LOCALIZADO,           DS_IDENTIFICACAO_OCORRENCIA,           " _
                                    & "DS_MOTIVO_OCORRENCIA_HUM,           DS_MOTIVO_OCORRENCIA_DOIS,           DS_MOTIVO_OCORRENCIA_TRES,           " _
                                    & "DS_MOTIVO_OCORRENCIA_QUATRO,           DS_MOTIVO_OCORRENCIA_CINCO)" _
                                    & "VALUES " _
                                    & "                                        (" & Replace(CDbl(Custo_Titulo), ",", ".") & ", " & Numero_Sql(CodigoLancamento) & ", " & X_Boleto_Agrupado_CR & ", " & Numero_Sql(Parcela) & ", " & Numero_Sql(Pedido) & ", " & Numero_Sql(Cliente) & ", " & Codigo_Usuario & ", " & Numero_Sql(Mid(Linha_Arquivo, 109, 2)) & ", " _
                                    & "" & Numero_Sql(IIf(Trim(St_Nro_Documento) <> "", St_Nro_Documento, 0)) & ", '" & Replace(Mid(Linha_Arquivo, 127, 20), "'", "''") & "', '" & Replace(Novo_Nosso_Numero, "'", "''") & "', " _
                                    & "" & IIf(Trim(Ano_Arquivo) <> "00", " CONVERT(DATETIME, '" & Replace(Ano_Arquivo & Mes_Arquivo & Dia_Arquivo, "'", "''") & "', 102), ", "NULL,") & "" _
                                    & "" & IIf(Trim(Ano_Vencimento) <> "00", " CONVERT(DATETIME, '" & Replace(Ano_Vencimento & Mes_Vencimento & Dia_Vencimento, "'", "''") & "', 102), ", "NULL,") & "" _
                                    & "" & Numero_Sql(Valor_Desconto) & ", " _
                                    & "" & Numero_Sql(Valor_Credito) & ", " _
                                    & "" & Numero_Sql(Valor_Titulo) & ", " _
                                    & "" & Numero_Sql(Valor_Despesas) & ", " _
                                    & "" & Numero_Sql(Custo_Tarifa) & ", " _
                                    & "" & Replace(CDbl(Saldo_Titulo), ",", ".") & ", " _
                                    & "" & Titulo_Bandeira_Cartao_Credito1 & ", '" & Titulo_Baixado & "', '" & Replace(Descricao_Ocorrencia, "'", "''") & "', '" & Replace(Descricao_Motivo_Ocorrencia_Hum, "'", "''") & "', '" & Replace(Descricao_Motivo_Ocorrencia_Dois, "'", "''") & "', '" & Replace(Descricao_Motivo_Ocorrencia_Tres, "'", "''") & "', '" & Replace(Descricao_Motivo_Ocorrencia_Quatro, "'", "''") & "', '" & Replace(Descricao_Motivo_Ocorrencia_Cinco, "'", "''") & "')")
                End If

                ' The next line is read only after the current one is fully stored, so a failure
                ' leaves the rows already inserted for this file in the staging table.
                Linha_Arquivo = arq_Arquivo_Retorno.ReadLine()

            Loop

            ' The cursor is restored and the file closed before Carrega_Grid runs, so the grid
            ' loads after every record in the file has been inserted.
            Cursor = Cursors.Default

            arq_Arquivo_Retorno.Close()

            Carrega_Grid()

            Rs_Busca = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The reader is closed here too, so the file is not left open when a line fails part
            ' way through the loop.
            arq_Arquivo_Retorno.Close()
            Cursor = Cursors.Default
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' CDec parses the text in the current culture and the result is written with the invariant
    ''' culture. For example, "12,50" under a comma-decimal culture becomes "12.50" and "000012345"
    ''' becomes "12345". Empty or non-numeric text raises an exception.
    ''' </summary>
    Private Function Numero_Sql(Valor As Object) As String
        Return CDec(Valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
