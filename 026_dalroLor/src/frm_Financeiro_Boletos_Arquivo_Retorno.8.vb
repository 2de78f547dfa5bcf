' Imports a Sicoob CNAB400 return file into the user's rows of TMP_FINANCEIRO_BOLETOS_RETORNO.
' Ler_Retorno_Sicoob first checks the convenio and the file layout, then reads the convenio's bank
' code, carteira and credit-date rule. It deletes the current user's temporary rows and walks the
' file line by line: lines starting "02" are checked against the bank code, and lines starting "1"
' are matched to a receivable installment and inserted. It also writes form-level values
' (Cod_Banco_Arquivo, X_Boleto_Agrupado_CR) and reads X_Lancar_Tarfica_Desconto. Carrega_Grid runs
' only after the whole file has been read.
Imports System.Text
Imports System.IO
Imports System.Math
Imports System.IO.Ports
Imports ADODB
Imports System.Text.RegularExpressions
Imports nMivorio
Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

#Region " Retorno Sicoob "
    ''' <summary>
    ''' Ds_Arquivo is the path of the return file; txt_Convenio must already hold the convenio code,
    ''' because every lookup and every installment query filters on it.
    ''' </summary>
    Public Sub Ler_Retorno_Sicoob(ByVal Ds_Arquivo As String)
        Dim Ano_Processamento As String
        Dim Mes_Processamento As String
        Dim Dia_Processamento As String
        Dim Ano_Credito As String
        Dim Mes_Credito As String
        Dim Dia_Credito As String
        Dim Cd_Lancamento_CR As String = ""
        Dim Cd_Nota_Faturamento As String = ""
        Dim Cd_Cliente As String = ""
        Dim Vl_Juro As String = ""
        Dim Nr_Nosso_Numero As String
        Dim Vl_Saldo_Calculado As String = ""
        Dim Vl_Titulo As String = ""
        Dim Vl_Desconto As String = ""
        Dim Vl_Pago As String = ""
        Dim Vl_Despesas As String = ""
        Dim X_Localizado As Long = 0
        Dim Vl_Boleto_Agrupado As String = ""
        Dim sr As StreamReader
        Dim Linha As String
        Dim Dt_Credito As String = ""
        Dim rs As New ADODB.Recordset
        Dim Sql As String
        Dim Ocorrencia As String = ""
        Dim Ds_Mov_Financeira_01 As String = ""
        Dim Ds_Mov_Financeira_02 As String = ""
        Dim Ds_Mov_Financeira_03 As String = ""
        Dim Ds_Mov_Financeira_04 As String = ""
        Dim Ds_Mov_Financeira_05 As String = ""
        Dim Cd_Lan_Carteira_CR As String = ""

        ' DoEvents lets the status bar repaint before the slower steps below; the same pattern
        ' follows each status change in this method.
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        ' A non-numeric convenio is only flagged here; the check below stops the import if any
        ' error on the form is still pending, not just this one.
        If Not IsNumeric(txt_Convenio.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        ' Only the first line is read before the loop, so the layout check uses the file's first
        ' record.
        sr = File.OpenText(Ds_Arquivo)
        Linha = sr.ReadLine

        ' A CNAB400 record is at least 400 characters. An empty file gives Nothing, Len returns 0
        ' and the file is rejected the same way.
        If Len(Linha) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" & vbCrLf & _
            "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbCrLf & _
            "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            sr.Close()
            sr = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If

        ' The date parts start empty and are then overwritten on each detail line, so a line
        ' always uses its own dates.
        Ano_Processamento = ""
        Mes_Processamento = ""
        Dia_Processamento = ""
        Ano_Credito = ""
        Mes_Credito = ""
        Dia_Credito = ""

        ' The connection object carries the main form's session, database and UI references into
        ' oControlador, which is used below only to turn the occurrence code into its text.
        Dim oConexao As New jalneMex.Conexao
        oConexao.Ds_Usuario = frm_Principal.st_Usuario.Text
        oConexao.Ds_Periodo = frm_Principal.st_Periodo.Text
        oConexao.Ds_UF = frm_Principal.st_UF.Text
        oConexao.st_Status_Principal = frm_Principal.st_Status
        oConexao.Tag_Exportacao = ""
        oConexao.frm_Pai_Principal = frm_Principal
        oConexao.CnBanco_Principal = ConexaoBd.CnBanco
        oConexao.Codigo_Empresa_Principal = Codigo_Empresa
        oConexao.Codigo_Filial_Principal = Codigo_Filial
        oConexao.Codigo_Usuario_Principal = Codigo_Usuario
        oConexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
        oConexao.img_Menus_Principal = frm_Principal.img_Menus
        oConexao.sta_Menu_Principal = frm_Principal.sta_Menu
        oConexao.Loading_Principal = frm_Principal.Loading
        oConexao.User_DB_Principal = ConexaoBd.User_DB
        oConexao.Senha_DB_Principal = ConexaoBd.Senha_DB
        oConexao.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
        oConexao.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
        oConexao.frm_Chamou_Principal = frm_Chamou

        Dim oControlador As New jalneMex.Boleto(oConexao)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()

        ' NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO chooses where the credit date comes from when the
        ' line's own credit date is zero. Val of an empty or non-numeric result gives 0, which
        ' selects the default position.
        Dim Nr_Data_Baixa As Long = Val(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()

        ' NR_BANCO is compared as text with the three characters at positions 77–79 of the "02"
        ' line, so it must match them exactly.
        Dim Cod_Banco As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira do Convênio."
        Application.DoEvents()

        ' The carteira decides where the nosso número sits on each detail line, both for the
        ' lookup and for the value that gets stored.
        Dim Cd_Carteira As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CARTEIRA", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        ' Stops before the temporary table is touched, so the user's earlier rows are kept when
        ' the convenio has no bank code.
        If Not IsNumeric(Cod_Banco) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            sr.Close()
            txt_Convenio.Focus()
            Exit Sub
        End If

        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Only the current user's rows are deleted, so other users importing at the same time
            ' keep their data. Each insert below is tagged with the same CD_USUARIO.
            Dim cnRet = CType(ConexaoBd.CnBanco, ADODB.Connection)
            cnRet.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO " & _
            "WHERE CD_USUARIO = " & Codigo_Usuario)

            'Looping do Arquivo
            Do While Not Linha Is Nothing

                Me.Cursor = Cursors.WaitCursor

                ' These values are reset for each line so that a grouped flag or invoice from the
                ' previous record cannot carry over to a line whose lookup finds nothing.
                Cd_Nota_Faturamento = ""
                Vl_Boleto_Agrupado = ""
                X_Boleto_Agrupado_CR = 0

                ' The "02" line is checked before any detail line that follows it. A mismatch
                ' closes the file and exits, but rows already inserted for earlier lines stay in
                ' the table.
                If Mid(Linha, 1, 2) = "02" Then
                    Cod_Banco_Arquivo = Mid(Linha, 77, 3)
                    If Not Cod_Banco_Arquivo = Cod_Banco Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbCrLf & vbCrLf & _
                        "Banco do Arquivo Retorno: " & Mid(Linha, 80, 15), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        sr.Close()
                        Me.Cursor = Cursors.Default
                        txt_Convenio.Focus()
                        Exit Sub
                    End If

                End If

                'Data De Vencimento
                If Mid(Linha, 1, 1) = "1" Then

                    'Data Vencimento
                    Dia_Processamento = Mid(Linha, 147, 2)
                    ' Dates are DDMMYY: positions 147–152 go to DT_VENCIMENTO, and 176–181 are the
                    ' credit date.
                    Mes_Processamento = Mid(Linha, 149, 2)
                    Ano_Processamento = Mid(Linha, 151, 2)

                    Dia_Credito = Mid(Linha, 176, 2)
                    Mes_Credito = Mid(Linha, 178, 2)
                    Ano_Credito = Mid(Linha, 180, 2)

                    ' A credit day of "00" means no date at 176. With Nr_Data_Baixa = 2 the date
                    ' is taken from 296–301; with any other value it comes from 111–116.
                    If Dia_Credito = "00" Then

                        'Data Crédito
                        If Nr_Data_Baixa = 2 Then
                            Dia_Credito = Mid(Linha, 296, 2)
                            Mes_Credito = Mid(Linha, 298, 2)
                            Ano_Credito = Mid(Linha, 300, 2)
                        Else
                            Dia_Credito = Mid(Linha, 111, 2)
                            Mes_Credito = Mid(Linha, 113, 2)
                            Ano_Credito = Mid(Linha, 115, 2)
                        End If

                    End If

                    'Se Carga de Títulos
                    If Mid(Linha, 38, 2) = "CR" Then
                        ' When positions 38–39 read "CR", the launch code (40–45) and installment
                        ' number (46–51) are on the line, so the installment can be found directly
                        ' instead of by nosso número.
                        Cd_Lancamento_CR = Mid(Linha, 40, 6)
                        Cd_Lan_Carteira_CR = Mid(Linha, 46, 6)
                    Else
                        Cd_Lancamento_CR = ""
                        Cd_Lan_Carteira_CR = ""
                    End If

                    ' The occurrence code at 109–110 goes through CLng. A non-numeric value
                    ' throws, and the Catch then ends the whole import.
                    Ocorrencia = oControlador.Get_Ocorrencia_Sicoob(CLng(Mid(Linha, 109, 2)))

                    'Ver Saldo para Gerar Desconto
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & Cd_Lancamento_CR & " ]"
                    Application.DoEvents()

                    ' rsBoletosSaldo is the same recordset object as rs, so reading either name
                    ' reads the same open query.
                    Dim rsBoletosSaldo = rs

                    rs.ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count; a
                    ' server-side ADO cursor may report -1.
                    rs.CursorLocation = CursorLocationEnum.adUseClient

                    ' Lookup priority: the CR codes come first. Otherwise, if position 105 is
                    ' blank, the carteira picks the nosso número slice: 1 uses 71 for 8
                    ' characters, 9 uses 71 for 12, and any other value uses 63 for 11. A
                    ' non-blank 105 always uses 63 for 11. A non-numeric slice is replaced by 0.
                    If IsNumeric(Cd_Lancamento_CR) And IsNumeric(Cd_Lan_Carteira_CR) Then
                        Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                              "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Cd_Lancamento_CR & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Cd_Lan_Carteira_CR & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                    ElseIf Trim(Mid(Linha, 105, 1)) = "" Then
                        Select Case Cd_Carteira
                            Case 1
                                Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(IsNumeric(Mid(Linha, 71, 8)), Mid(Linha, 71, 8), 0) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                            Case 9
                                Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                  "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(IsNumeric(Mid(Linha, 71, 12)), Mid(Linha, 71, 12), 0) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                            Case Else
                                Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                              "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(IsNumeric(Mid(Linha, 63, 11)), Mid(Linha, 63, 11), 0) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                        End Select


                    Else
                        Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                        "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(IsNumeric(Mid(Linha, 63, 11)), Mid(Linha, 63, 11), 0) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                    End If

                    ' Sql is cleared after the recordset opens so the next line cannot reuse an
                    ' old query text.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty
                    ' Only the first matching row is used. Its CD_LANCAMENTO and NR_PARCELA
                    ' replace the values parsed from the line, so the insert stores the database
                    ' keys.
                    If rsBoletosSaldo.RecordCount > 0 Then

                        Cd_Lancamento_CR = rs.Fields("CD_LANCAMENTO").Value

                        If Not IsDBNull(rs.Fields("CD_NOTA_FATURAMENTO").Value) Then Cd_Nota_Faturamento = rs.Fields("CD_NOTA_FATURAMENTO").Value
                        Cd_Cliente = rs.Fields("CD_CLIENTE").Value
                        Vl_Boleto_Agrupado = rs.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value.ToString

                        Vl_Saldo_Calculado = rs.Fields("VL_SALDO").Value
                        Cd_Lan_Carteira_CR = rs.Fields("NR_PARCELA").Value

                        If rsBoletosSaldo.Fields("X_BOLETO_AGRUPADO").Value = True Then
                            X_Boleto_Agrupado_CR = 1
                        End If
                    Else
                        ' When no installment matches, the codes become 0 so the insert still gets
                        ' numeric literals, and the empty saldo marks the line as not found below.
                        Vl_Saldo_Calculado = ""
                        Cd_Lancamento_CR = 0
                        Cd_Lan_Carteira_CR = 0
                    End If

                    rs.Close()
                    rsBoletosSaldo = Nothing

                    'Verifica Numericos
                    If Not IsNumeric(Vl_Saldo_Calculado) Then
                        Vl_Saldo_Calculado = 0
                        Cd_Cliente = 0
                        X_Localizado = 0
                        Cd_Lan_Carteira_CR = 0
                    Else
                        X_Localizado = 1
                    End If

                    ' The stored nosso número uses the same slices as the lookup above, trimmed; a
                    ' blank slice is stored as 0.
                    If Trim(Mid(Linha, 105, 1)) = "" Then
                        Select Case Cd_Carteira
                            Case 1
                                If Trim(Mid(Linha, 71, 8)) <> "" Then
                                    Nr_Nosso_Numero = Trim(Mid(Linha, 71, 8))
                                Else
                                    Nr_Nosso_Numero = 0
                                End If

                            Case 9
                                If Trim(Mid(Linha, 71, 12)) <> "" Then
                                    Nr_Nosso_Numero = Trim(Mid(Linha, 71, 12))
                                Else
                                    Nr_Nosso_Numero = 0
                                End If

                            Case Else
                                If Trim(Mid(Linha, 63, 11)) <> "" Then
                                    Nr_Nosso_Numero = Trim(Mid(Linha, 63, 11))
                                Else
                                    Nr_Nosso_Numero = 0
                                End If

                        End Select

                    Else
                        If Trim(Mid(Linha, 63, 11)) <> "" Then
                            Nr_Nosso_Numero = Trim(Mid(Linha, 63, 11))
                        Else
                            Nr_Nosso_Numero = 0
                        End If
                    End If

                    ' Each amount is a 13-digit field with two implied decimals, split so that a
                    ' comma can be inserted. For example, "00000001500" and "50" become
                    ' "00000001500,50", which is 1500.50. Positions 153–165 feed the DT_CREDITO
                    ' value slot.
                    Dt_Credito = Mid(Linha, 153, 11) & "," & Mid(Linha, 164, 2)


                    Vl_Despesas = Mid(Linha, 254, 11) & "," & Mid(Linha, 265, 2)
                    Vl_Titulo = Mid(Linha, 241, 11) & "," & Mid(Linha, 252, 2)
                    Vl_Pago = Mid(Linha, 267, 11) & "," & Mid(Linha, 278, 2)
                    Vl_Juro = Mid(Linha, 280, 11) & "," & Mid(Linha, 291, 2)
                    Vl_Desconto = Mid(Linha, 189, 11) & "," & Mid(Linha, 200, 2)
                    'Acrescentando o Valor do Juro Banco
                    Vl_Pago = CDbl(Vl_Pago) + CDbl(Vl_Juro)

                    If Not IsNumeric(Cd_Nota_Faturamento) Then Cd_Nota_Faturamento = 0

                    ' The label is set to "Sim" but never reset in this method, so one grouped
                    ' boleto anywhere in the file leaves it showing "Sim".
                    If X_Boleto_Agrupado_CR = 1 Then lbl_Boleto_Agrupado.Text = "Sim"

                    If Not IsNumeric(Vl_Boleto_Agrupado) Then Vl_Boleto_Agrupado = "0"

                    ' When X_Lancar_Tarfica_Desconto is False, the discount from 189–201 is
                    ' discarded and 0 is written instead.
                    If X_Lancar_Tarfica_Desconto = False Then
                        Vl_Desconto = 0
                    End If

                    'Carrega na Tabela Temporária
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(Linha, 117, 8) & " ]"
                    Application.DoEvents()

                    ' rsGrava is the connection itself, not a recordset; Execute runs the INSERT
                    ' directly.
                    Dim rsGrava = ConexaoBd.CnBanco
                    ' Values are bound to columns by position, so reordering either the column
                    ' list or the value list changes which column each amount lands in. Amounts
                    ' have every character except digits and commas removed, then the comma turned
                    ' into a dot; for example "00000001500,50" becomes 1500.50. The document
                    ' number (117–124) keeps only its digits, so "12/3-A" gives 123. Dates are
                    ' sent as YYMMDD, and a year of "00" gives NULL.
                    rsGrava.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO " & _
                    "(    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO," & _
                    "                  CD_LANCAMENTO," & _
                    "          X_BOLETO_AGRUPADO," & _
                    "            NR_PARCELA," & _
                    "         CD_NOTA_FATURAMENTO," & _
                    "                     CD_CLIENTE," & _
                    "          CD_USUARIO," & _
                    "             CD_RETORNO_BANCO," & _
                    "              NR_DOCUMENTO," & _
                    "                                                                                                                                        DS_IDENTIFICACAO_TITULO," & _
                    "          NR_NOSSO_NUMERO," & _
                    "          DT_VENCIMENTO," & _
                    "                                                                            DT_CREDITO," & _
                    "                                                                                           VL_DESPESAS," & _
                    "                            VL_TITULO," & _
                    "                            VL_PAGO," & _
                    "                                VL_DESCONTO," & _
                    "                            VL_JURO," & _
                    "                             VL_SALDO," & _
                    "                                   X_LOCALIZADO," & _
                    "           DS_IDENTIFICACAO_OCORRENCIA," & _
                    "           DS_MOTIVO_OCORRENCIA_HUM," & _
                    "           DS_MOTIVO_OCORRENCIA_DOIS," & _
                    "           DS_MOTIVO_OCORRENCIA_TRES," & _
                    "           DS_MOTIVO_OCORRENCIA_QUATRO," & _
                    "           DS_MOTIVO_OCORRENCIA_CINCO)" & _
                    "VALUES                                         " & _
                    "(" & Replace(CDbl(Vl_Boleto_Agrupado), ",", ".") & ", " & Cd_Lancamento_CR & ", " & X_Boleto_Agrupado_CR & ", " & Cd_Lan_Carteira_CR & ", " & Cd_Nota_Faturamento & ", " & Cd_Cliente & ", " & Codigo_Usuario & ", " & CLng(Mid(Linha, 109, 2)) & ", " & _
                     IIf(Trim(Mid(Linha, 117, 8)) = "", 0, String.Join(Nothing, System.Text.RegularExpressions.Regex.Split(Mid(Linha, 117, 8), "[^\d]"))) & ", '" & Replace(Mid(Linha, 127, 20), "'", "''") & "', '" & Replace(Nr_Nosso_Numero, "'", "''") & "', " & IIf(Trim(Ano_Processamento) <> "00", " CONVERT(DATETIME, '" & Replace(Ano_Processamento & Mes_Processamento & Dia_Processamento, "'", "''") & "', 102), ", "NULL,") & IIf(Trim(Ano_Credito) <> "00", " CONVERT(DATETIME, '" & Replace(Ano_Credito & Mes_Credito & Dia_Credito, "'", "''") & "', 102), ", "NULL,") & _
                     Replace(Regex.Replace(Vl_Desconto, "[^\d,]", ""), ",", ".") & ", " & Replace(Regex.Replace(Dt_Credito, "[^\d,]", ""), ",", ".") & ", " & Replace(Regex.Replace(Vl_Despesas, "[^\d,]", ""), ",", ".") & ", " & Replace(Regex.Replace(Vl_Titulo, "[^\d,]", ""), ",", ".") & ", " & Replace(Vl_Pago, ",", ".") & ", " & Replace(CDbl(Vl_Saldo_Calculado), ",", ".") & ", '" & _
                     X_Localizado & "', '" & Ocorrencia & "', '" & Ds_Mov_Financeira_01 & "', '" & Ds_Mov_Financeira_02 & "', '" & _
                     Ds_Mov_Financeira_03 & "', '" & Ds_Mov_Financeira_04 & "', '" & Ds_Mov_Financeira_05 & "')")

                End If

                'Próxima Linha
                Linha = sr.ReadLine


                ' The wait cursor is set and cleared on every line, so the UI stays responsive
                ' between records.
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()

            Loop

            sr.Close()

            ' The grid is refreshed only after every line has been inserted, so it shows the
            ' complete import for this user.
            Carrega_Grid()

            rs = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch oErr As Exception
            ' No transaction wraps the inserts, so rows written before the error stay in the
            ' temporary table. The reader and recordset are closed before the error is reported
            ' together with the method name.
            sr.Close()
            Fechar_Recordset(rs)
            Me.Cursor = Cursors.Default
            Trata_Erros(oErr.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
