' Reads a Santander CNAB400 return file line by line and stores one row per detail record in
' TMP_FINANCEIRO_BOLETOS_RETORNO, keyed by the current user. Ler_Retorno_Santander first checks
' the agreement code, the width of the first line and the agreement's bank code and date setting,
' and exits early with a message on any failure. It then clears the user's earlier rows and
' rejects the file if the header's bank code differs from the agreement's. For each detail line it
' matches a receivable installment in up to two lookups, converts fixed-position amounts and dates
' into SQL literals and inserts a row. After the last line it calls Carrega_Grid;
' X_Boleto_Agrupado_CR is shared state that is reset at the start of every line.
Imports ADODB
Imports System.IO

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ds_Arquivo is the path of the return file. Every outcome is reported through message boxes,
    ''' the status bar and the grid, and the method exits early on a validation failure, a short
    ''' first line, an unset bank code or a header from another bank.
    ''' </summary>
    Public Sub Ler_Retorno_Santander(ByVal Ds_Arquivo As String)
        Dim Ar_Retorno As String
        Dim Mn_SQL As String, Tb_Boleto_Financeiro As Recordset
        Dim Dt_DDMM As String, Dt_MMSS As String, Dt_DDSS As String
        Dim Dt_Liquidacao_Dia As String, Dt_Liquidacao_Mes As String, Dt_Liquidacao_Ano As String
        Dim Nota_Fatura As String, CD_Cliente As String
        Dim Nr_Parcela As String, Nr_Nosso_Numero As String, Vl_Parcela As String, Nr_Documento As String
        Dim Cod_Lancamento As String, Vl_Saldo As String
        Dim VL_Despesas As String, Vl_Jurosl As String, Vl_Desconto As String
        Dim Vl_lOF As String, Vl_Credito As String, Vl_Titulo As String
        Dim S_Encontrou As Long
        Dim Ds_Identificacao As String, Motivo_Ocorrencia_Um As String
        Dim Motivo_Ocorrencia_Dois As String, Motivo_Ocorrencia_Tres As String, Motivo_Ocorrencia_Quatro As String
        Dim X_Baixado As Boolean, Cod_Retorno_Banco As String

        ' DoEvents lets the status text repaint before the blocking work that follows.
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        ' The agreement code is concatenated directly into several SQL filters below, so it must
        ' be numeric first. This line only flags the control; the ErrorProvider check that follows
        ' is what stops the import.
        If Not IsNumeric(txt_Convenio.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' Any pending ErrorProvider message on the form, including the one just set, aborts before
        ' the file is opened, so this exit path has no reader to close.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        ' The reader opened here is closed on each later exit path. The first ReadLine returns the
        ' header, and that line also seeds the loop below.
        Dim Ler_Arquivo As StreamReader = File.OpenText(Ds_Arquivo)
        Ar_Retorno = Ler_Arquivo.ReadLine

        ' A CNAB400 record is 400 characters wide, so a shorter first line means the agreement
        ' uses another layout. An empty file gives Nothing, whose Len is 0, and is rejected the
        ' same way.
        If Len(Ar_Retorno) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" & vbCrLf & _
                   "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbCrLf & _
                   "Não foi Possível Importar o Arquivo Retorno.", _
                   MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Ler_Arquivo.Close()
            Ler_Arquivo = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If

        ' Every field holder starts empty. A few of them are reset again at the top of each line.
        Dt_DDMM = ""
        Dt_MMSS = ""
        Dt_DDSS = ""
        Dt_Liquidacao_Dia = ""
        Dt_Liquidacao_Mes = ""
        Dt_Liquidacao_Ano = ""
        Tb_Boleto_Financeiro = New Recordset
        Cod_Lancamento = ""
        Nota_Fatura = ""
        CD_Cliente = ""
        Nr_Parcela = ""
        Vl_Credito = ""
        Vl_Saldo = ""
        Vl_Titulo = ""
        Vl_Desconto = ""
        Vl_Jurosl = ""
        VL_Despesas = ""
        Vl_lOF = ""
        Nr_Nosso_Numero = ""
        Nr_Documento = ""
        Cod_Retorno_Banco = ""
        Ds_Identificacao = ""
        Motivo_Ocorrencia_Um = ""
        Motivo_Ocorrencia_Dois = ""
        Motivo_Ocorrencia_Tres = ""
        Motivo_Ocorrencia_Quatro = ""
        S_Encontrou = 0
        X_Baixado = False
        Vl_Parcela = ""

        ' Collects the main form's session context (user, period, UF, connection, company, branch,
        ' credentials and report server) into one object. That object goes to the Boleto
        ' constructor, which is used here only for Get_Ocorrencia_Santander.
        Dim Objeto_Boleto As New jalneMex.Conexao
        Objeto_Boleto.Ds_Usuario = frm_Principal.st_Usuario.Text
        Objeto_Boleto.Ds_Periodo = frm_Principal.st_Periodo.Text
        Objeto_Boleto.Ds_UF = frm_Principal.st_UF.Text
        Objeto_Boleto.st_Status_Principal = frm_Principal.st_Status
        Objeto_Boleto.Tag_Exportacao = ""
        Objeto_Boleto.frm_Pai_Principal = frm_Principal
        Objeto_Boleto.CnBanco_Principal = CnBanco
        Objeto_Boleto.Codigo_Empresa_Principal = Codigo_Empresa
        Objeto_Boleto.Codigo_Filial_Principal = Codigo_Filial
        Objeto_Boleto.Codigo_Usuario_Principal = Codigo_Usuario
        Objeto_Boleto.ErrorProvider_Principal = frm_Principal.ErrorProvider
        Objeto_Boleto.img_Menus_Principal = frm_Principal.img_Menus
        Objeto_Boleto.sta_Menu_Principal = frm_Principal.sta_Menu
        Objeto_Boleto.Loading_Principal = frm_Principal.Loading
        Objeto_Boleto.User_DB_Principal = User_DB
        Objeto_Boleto.Senha_DB_Principal = Senha_DB
        Objeto_Boleto.Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
        Objeto_Boleto.Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
        Objeto_Boleto.frm_Chamou_Principal = Variaveis.frm_Chamou

        Dim OBJ_Boleto_Ocorrencia As New jalneMex.Boleto(Objeto_Boleto)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()
        ' Per-agreement setting that picks where the settlement date is read. A value of 1 selects
        ' positions 111-116; any other value selects positions 296-301, and a blank or non-numeric
        ' result counts as 0.
        Dim Ds_Data_Baixa_Titulo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")
        Dim S_Data_Baixa_Titulo As Long = If(IsNumeric(Ds_Data_Baixa_Titulo), CLng(Ds_Data_Baixa_Titulo), 0)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()
        ' The agreement's bank code is compared as text with the three characters at positions
        ' 77-79 of the header, so leading zeros must match. For example, a stored '12' would not
        ' equal a header value of '012'.
        Dim Cod_Bacen As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")
        ' Without a numeric bank code the header comparison cannot work, so the import stops here.
        ' The reader is closed, and the cursor has not been changed yet.
        If Not IsNumeric(Cod_Bacen) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", _
                       MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Ler_Arquivo.Close()
            txt_Convenio.Focus()
            Exit Sub
        End If

        ' From here on, any exception goes to the Catch block, which closes the reader and
        ' restores the cursor.
        Cursor = Cursors.WaitCursor
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            ' Only the current user's rows are deleted, so rows belonging to other CD_USUARIO
            ' values are kept. This runs before any detail line is read, so the table holds only
            ' this file's rows for the user.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' ReadLine returns Nothing at end of file, which ends the loop. A blank line is read
            ' as an empty string and produces nothing, because it matches neither record test.
            Do While Not Ar_Retorno Is Nothing

                ' Per-line reset. Without it, a title found on an earlier line would pass its
                ' invoice, grouped flag, settled flag or installment value to a line whose lookups
                ' find nothing.
                Nota_Fatura = ""
                X_Boleto_Agrupado_CR = 0
                X_Baixado = False
                Vl_Parcela = ""

                ' Lines starting with '02' are checked as the header. If its bank code at 77-79
                ' differs from the agreement's, the whole import stops and the text at 80-94 is
                ' shown. The user's rows have already been cleared by the DELETE above at that
                ' point.
                If Mid(Ar_Retorno, 1, 2) = "02" Then
                    Cod_Banco_Arquivo = Mid(Ar_Retorno, 77, 3)
                    If Cod_Banco_Arquivo <> Cod_Bacen Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbCrLf & vbCrLf & _
                               "Banco do Arquivo Retorno: " & Mid(Ar_Retorno, 80, 15), _
                                MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Ler_Arquivo.Close()
                        Cursor = Cursors.Default
                        txt_Convenio.Focus()
                        Exit Sub
                    End If
                End If

                ' Only lines starting with '1' are detail records. Every other line type produces
                ' no row.
                If Mid(Ar_Retorno, 1, 1) = "1" Then
                    ' The six digits at 147-152 are kept as three two-character pieces and
                    ' rearranged later for SQL. For example, '150324' gives '15', '03' and '24',
                    ' and is sent as '240315'.
                    Dt_DDMM = Mid(Ar_Retorno, 147, 2)
                    Dt_MMSS = Mid(Ar_Retorno, 149, 2)
                    Dt_DDSS = Mid(Ar_Retorno, 151, 2)

                    Dt_Liquidacao_Dia = Mid(Ar_Retorno, 296, 2)
                    Dt_Liquidacao_Mes = Mid(Ar_Retorno, 298, 2)
                    Dt_Liquidacao_Ano = Mid(Ar_Retorno, 300, 2)

                    ' Picks the settlement date position according to the agreement setting. For
                    ' example, with setting 1 and '200324' at 111-116, the credit date is sent as
                    ' '240320'.
                    If S_Data_Baixa_Titulo = 1 Then
                        Dt_Liquidacao_Dia = Mid(Ar_Retorno, 111, 2)
                        Dt_Liquidacao_Mes = Mid(Ar_Retorno, 113, 2)
                        Dt_Liquidacao_Ano = Mid(Ar_Retorno, 115, 2)
                    Else
                        Dt_Liquidacao_Dia = Mid(Ar_Retorno, 296, 2)
                        Dt_Liquidacao_Mes = Mid(Ar_Retorno, 298, 2)
                        Dt_Liquidacao_Ano = Mid(Ar_Retorno, 300, 2)
                    End If

                    ' Positions 40-46 and 47-51 are first read as a 7-digit Cod_Lancamento and a
                    ' 5-digit Nr_Parcela. If that lookup finds nothing, the same 40-51 span is
                    ' reread as 6+6 further down.
                    Cod_Lancamento = Mid(Ar_Retorno, 40, 7)
                    Nr_Parcela = Mid(Ar_Retorno, 47, 5)
                    Nr_Nosso_Numero = Mid(Ar_Retorno, 63, 7)

                    ' Nr_Documento is the ten characters at 117-126, cut at the first inner space.
                    ' For example, '12345 AB  ' trims to '12345 AB', the space sits at index 5,
                    ' and Mid from 117 for 5 gives '12345'.
                    If Trim(Mid(Ar_Retorno, 117, 10)).Contains(" ") Then
                        Nr_Documento = Trim(Mid(Ar_Retorno, 117, Trim(Mid(Ar_Retorno, 117, 10)).IndexOf(" ")))

                    Else
                        Nr_Documento = Mid(Ar_Retorno, 117, 10)
                    End If

                    ' The two-digit occurrence code at 109-110 goes through CLng, so a non-numeric
                    ' value raises and ends the import through the Catch. The same number is also
                    ' inserted as CD_RETORNO_BANCO.
                    Cod_Retorno_Banco = OBJ_Boleto_Ocorrencia.Get_Ocorrencia_Santander(CLng(Mid(Ar_Retorno, 109, 2)))
                    Ds_Identificacao = ""

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & Cod_Lancamento & " ]"
                    Application.DoEvents()

                    ' A client-side cursor makes RecordCount an exact count after the open, and
                    ' the found/not-found test below depends on that.
                    With Tb_Boleto_Financeiro
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' When both parts are numeric, the title key is built from the file.
                        ' Otherwise the lookup uses Nr_Nosso_Numero from 63-69, with a blank value
                        ' searched as 0. Both queries are limited to the current agreement.
                        If IsNumeric(Cod_Lancamento) And IsNumeric(Nr_Parcela) Then
                            '=============== Otimização Select Boleto Financeiro ===============
                            Mn_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BAIXADO " & _
                                        "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                        "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Cod_Lancamento & ") AND " & _
                                        "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Nr_Parcela & ") AND " & _
                                        "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                            '======================================================================
                        Else
                            '=============== Otimização Select Boleto Financeiro ===============
                            Mn_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA, " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BAIXADO " & _
                                        "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = " & _
                                        "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                        "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & If(Trim(Nr_Nosso_Numero) = "", 0, CLng(Nr_Nosso_Numero)) & ") AND " & _
                                        "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                            '======================================================================
                        End If

                        ' Abrir_RecordSet runs Mn_SQL on the recordset configured above. The SQL
                        ' holder is cleared afterwards.
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Boleto_Financeiro, Mn_SQL)
                        Mn_SQL = String.Empty

                        ' On a match, the stored Cod_Lancamento and Nr_Parcela replace the values
                        ' read from the file. On no match, both are set to 0, which triggers the
                        ' second attempt, and a blank Vl_Saldo marks the title as not found.
                        If .RecordCount > 0 Then
                            Cod_Lancamento = .Fields("CD_LANCAMENTO").Value
                            If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                                Nota_Fatura = .Fields("CD_NOTA_FATURAMENTO").Value
                            End If

                            CD_Cliente = .Fields("CD_CLIENTE").Value
                            ' ToString turns a null installment value into an empty string, which
                            ' is later replaced by '0'.
                            Vl_Parcela = .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value.ToString
                            Vl_Saldo = .Fields("VL_SALDO").Value
                            Nr_Parcela = .Fields("NR_PARCELA").Value
                            X_Baixado = Tb_Boleto_Financeiro.Fields("X_BAIXADO").Value

                            ' Only a stored True sets the grouped marker; the marker was reset to
                            ' 0 at the top of the line.
                            If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                X_Boleto_Agrupado_CR = 1
                            End If
                        Else
                            Vl_Saldo = ""
                            Cod_Lancamento = 0
                            Nr_Parcela = 0
                        End If
                        ' The recordset is closed but kept, so the same object is reopened for the
                        ' retry and for the next line.
                        .Close()
                    End With

                    ' Second attempt with the other split. For example, if 40-51 reads
                    ' '123456000007', the first try used '1234560' and '00007', and this try uses
                    ' '123456' and '000007'.
                    If CDbl(Cod_Lancamento) = 0 Then
                        Cod_Lancamento = Mid(Ar_Retorno, 40, 6)
                        Nr_Parcela = Mid(Ar_Retorno, 46, 6)

                        With Tb_Boleto_Financeiro
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            If IsNumeric(Cod_Lancamento) And IsNumeric(Nr_Parcela) Then
                                '=============== Otimização Select Boleto Financeiro ===============
                                Mn_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BAIXADO " & _
                                            "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                            "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Cod_Lancamento & ") AND " & _
                                            "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Nr_Parcela & ") AND " & _
                                            "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                                '======================================================================
                            Else
                                '=============== Otimização Select Boleto Financeiro ===============
                                Mn_SQL = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA, " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BAIXADO " & _
                                            "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = " & _
                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                            "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & If(Trim(Nr_Nosso_Numero) = "", 0, CLng(Nr_Nosso_Numero)) & ") AND " & _
                                            "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                                '======================================================================
                            End If

                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Boleto_Financeiro, Mn_SQL)
                            Mn_SQL = String.Empty

                            If .RecordCount > 0 Then
                                Cod_Lancamento = .Fields("CD_LANCAMENTO").Value
                                If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                                    Nota_Fatura = .Fields("CD_NOTA_FATURAMENTO").Value
                                End If

                                CD_Cliente = .Fields("CD_CLIENTE").Value
                                Vl_Parcela = .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value.ToString
                                Vl_Saldo = .Fields("VL_SALDO").Value
                                Nr_Parcela = .Fields("NR_PARCELA").Value
                                X_Baixado = Tb_Boleto_Financeiro.Fields("X_BAIXADO").Value

                                If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                    X_Boleto_Agrupado_CR = 1
                                End If
                            Else
                                Vl_Saldo = ""
                                Cod_Lancamento = 0
                                Nr_Parcela = 0
                            End If
                            .Close()
                        End With
                    End If

                    ' Vl_Saldo is numeric only when one of the lookups found a row. On a miss,
                    ' balance, customer and installment are stored as zeros and X_LOCALIZADO
                    ' receives '0'.
                    If Not IsNumeric(Vl_Saldo) Then
                        Vl_Saldo = 0
                        CD_Cliente = 0
                        S_Encontrou = 0
                        Nr_Parcela = 0
                    Else
                        S_Encontrou = 1
                    End If

                    ' Amounts are 13-digit fields with two implied decimals, and a comma is
                    ' inserted before the last two digits. For example, '0000000012345' becomes
                    ' '00000000123,45', which CDbl reads as 123.45 under a culture whose decimal
                    ' separator is a comma.
                    VL_Despesas = Mid(Ar_Retorno, 153, 11) & "," & Mid(Ar_Retorno, 164, 2)
                    Vl_Titulo = Mid(Ar_Retorno, 254, 11) & "," & Mid(Ar_Retorno, 265, 2)

                    '=========== Soma Encargos ============ '
                    Vl_Jurosl = Mid(Ar_Retorno, 280, 11) & "," & Mid(Ar_Retorno, 291, 2)
                    ' When the first discount field (228-240) is zero, the second field (241-253)
                    ' is used alone; otherwise the two are summed. For example, 10,00 and 5,00
                    ' give 15.
                    Vl_Desconto = Mid(Ar_Retorno, 228, 11) & "," & Mid(Ar_Retorno, 239, 2)
                    If CDbl(Vl_Desconto) > 0 Then
                        Vl_Desconto = CDbl(Vl_Desconto) + CDbl(Mid(Ar_Retorno, 241, 11) & "," & Mid(Ar_Retorno, 252, 2))
                    Else
                        Vl_Desconto = Mid(Ar_Retorno, 241, 11) & "," & Mid(Ar_Retorno, 252, 2)
                    End If
                    Vl_Credito = Mid(Ar_Retorno, 267, 11) & "," & Mid(Ar_Retorno, 278, 2)
                    Vl_lOF = Mid(Ar_Retorno, 176, 11) & "," & Mid(Ar_Retorno, 187, 2)

                    ' Interest is added to the credited amount, and a nonzero title value is
                    ' replaced by fees plus that credit. For example, a credit of 100,00, interest
                    ' of 2,50 and fees of 3,00 give 102,50 and 105,50.
                    Vl_Credito = CDbl(Vl_Credito) + CDbl(Vl_Jurosl)
                    If CDbl(Vl_Titulo) > 0 Then
                        Vl_Titulo = CDbl(VL_Despesas) + CDbl(Vl_Credito)
                    End If
                    '====================================== '

                    If Not IsNumeric(Nota_Fatura) Then
                        Nota_Fatura = 0
                    End If

                    ' This method only ever sets the label to 'Sim', so one grouped title anywhere
                    ' in the file leaves it showing 'Sim'.
                    If X_Boleto_Agrupado_CR = 1 Then
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If Not IsNumeric(Vl_Parcela) Then
                        Vl_Parcela = "0"
                    End If

                    ' The INSERT below is positional, so the nth value fills the nth column. The
                    ' field at 176-188 lands in VL_DESPESAS, the fees from 153-165 in VL_TITULO,
                    ' the recomputed title total in VL_PAGO, and credit plus interest in VL_JURO.
                    ' Numbers go through CDbl and have their comma swapped for a dot. Text is
                    ' quoted with apostrophes doubled, and X_Baixado becomes 0 or 1. A year piece
                    ' of '00' sends NULL for that date; otherwise the yymmdd string is converted
                    ' with style 102.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(Ar_Retorno, 117, 10) & " ]"
                    Application.DoEvents()

                    '....Alimenta a Tabela Temporária.
                    CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (" & _
                                    "   VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                    "                 CD_LANCAMENTO, " & _
                                    "         X_BOLETO_AGRUPADO, " & _
                                    "            NR_PARCELA, " & _
                                    "        CD_NOTA_FATURAMENTO, " & _
                                    "                CD_CLIENTE, " & _
                                    "         CD_USUARIO, " & _
                                    "   CD_RETORNO_BANCO, " & _
                                    "      NR_DOCUMENTO, " & _
                                    "                          DS_IDENTIFICACAO_TITULO, " & _
                                    "        NR_NOSSO_NUMERO, " & _
                                    "         DT_VENCIMENTO, " & _
                                    "            DT_CREDITO, " & _
                                    "                       VL_DESPESAS, " & _
                                    "           VL_TITULO, " & _
                                    "            VL_PAGO, " & _
                                    "                VL_DESCONTO, " & _
                                    "            VL_JURO, " & _
                                    "             VL_SALDO, " & _
                                    "                  X_LOCALIZADO, " & _
                                    "   DS_IDENTIFICACAO_OCORRENCIA, " & _
                                    "          DS_MOTIVO_OCORRENCIA_HUM, " & _
                                    "          DS_MOTIVO_OCORRENCIA_DOIS, " & _
                                    "          DS_MOTIVO_OCORRENCIA_TRES, " & _
                                    "          DS_MOTIVO_OCORRENCIA_QUATRO, " & _
                                    "          DS_MOTIVO_OCORRENCIA_CINCO, X_BAIXADO   )VALUES " & _
                                    "                                        (" & Replace(CDbl(Vl_Parcela), ",", ".") & ", " & _
                                        Cod_Lancamento & ", " & _
                                        X_Boleto_Agrupado_CR & ", " & _
                                        Nr_Parcela & ", " & _
                                        Nota_Fatura & ", " & _
                                        CD_Cliente & ", " & _
                                        Codigo_Usuario & ", " & _
                                        CLng(Mid(Ar_Retorno, 109, 2)) & ", " & _
                                        "" & If(Trim(Nr_Documento) = "", 0, CLng(Nr_Documento)) & ", " & _
                                        "'" & Replace(Mid(Ar_Retorno, 127, 20), "'", "''") & "', " & _
                                        "'" & Replace(Nr_Nosso_Numero, "'", "''") & "', " & _
                                        IIf(Trim(Dt_DDSS) <> "00", " CONVERT(DATETIME, '" & Replace(Dt_DDSS & Dt_MMSS & Dt_DDMM, "'", "''") & "', 102), ", "NULL,") & _
                                        IIf(Trim(Dt_Liquidacao_Ano) <> "00", " CONVERT(DATETIME, '" & Replace(Dt_Liquidacao_Ano & Dt_Liquidacao_Mes & Dt_Liquidacao_Dia, "'", "''") & "', 102), ", "NULL,") & _
                                        Replace(CDbl(Vl_lOF), ",", ".") & ", " & _
                                        Replace(CDbl(VL_Despesas), ",", ".") & ", " & _
                                        Replace(CDbl(Vl_Titulo), ",", ".") & ", " & _
                                        Replace(CDbl(Vl_Desconto), ",", ".") & ", " & _
                                        Replace(CDbl(Vl_Credito), ",", ".") & ", " & _
                                        Replace(CDbl(Vl_Saldo), ",", ".") & ", '" & _
                                        S_Encontrou & "', " & _
                                        "'" & Replace(Cod_Retorno_Banco, "'", "''") & "', " & _
                                        "'" & Ds_Identificacao & "', " & _
                                        "'" & Motivo_Ocorrencia_Um & "', " & _
                                        "'" & Motivo_Ocorrencia_Dois & "', " & _
                                        "'" & Motivo_Ocorrencia_Tres & "', " & _
                                        "'" & Motivo_Ocorrencia_Quatro & "', " & Convert.ToInt32(X_Baixado) & ")")

                End If

                ' Advancing after the record-type branches means every line, including header and
                ' unrecognised ones, is consumed exactly once.
                Ar_Retorno = Ler_Arquivo.ReadLine()

            Loop

            ' On normal completion the cursor and reader are released before Carrega_Grid runs.
            Cursor = Cursors.Default
            Ler_Arquivo.Close()
            Carrega_Grid()

            Tb_Boleto_Financeiro = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch er As Exception
            ' Any exception, such as CLng or CDbl on a malformed field, stops the import at that
            ' line. Rows already inserted stay in the temporary table, and the message plus the
            ' method name go to Trata_Erros.
            Ler_Arquivo.Close()
            Cursor = Cursors.Default
            Trata_Erros(er.Message & vbCrLf & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
