' Imports a bank return file into a per-user staging table, one line at a time, and then refreshes
' the form's grid. Ler_Retorno_Safra first checks the convênio field and rejects a file whose
' first line is shorter than 400 characters. It then reads the bank settings for the convênio and
' clears the current user's staging rows. Each line starting with "02" has its bank code checked
' against the convênio. Each line starting with "1" is matched to a receivable installment,
' converted to numbers and dates, and inserted. Carrega_Grid runs only after the whole file has
' been staged.
Imports ADODB
Imports System.Reflection


Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ds_Arquivo is the path of the return file. txt_Convenio must hold a numeric convênio code,
    ''' because it is concatenated unquoted into every lookup and query below.
    ''' </summary>
    Sub Ler_Retorno_Safra(ByVal Ds_Arquivo As String)
        Dim Nr_Banco As String
        Dim Nr_Ano As String
        Dim Nr_Mes As String
        Dim Nr_Dia As String
        Dim Nr_Hora As String
        Dim Nr_Minuto As String
        Dim Nr_Segundo As String
        Dim Vl_Tarifa As String
        Dim Vl_Jurosx As String
        Dim Vl_Descontox As String
        Dim Vl_Recebidox As String
        Dim Vl_Pagox As String
        Dim Vl_Tituloox As String
        Dim Cd_Lancamentox As String
        Dim Nr_Documentox As String
        Dim X_Tabela As String
        Dim Nr_Notafaturamentox As String
        Dim Cd_Clientex As String
        Dim Vl_Saldox As String
        Dim rsTitulo_Boleto As New Recordset
        Dim Ds_Identificacao_Ocorrenciax As String
        Dim Ds_Ocorrencia_Hum As String
        Dim Ds_Ocorrencia_Dois As String
        Dim Ds_Ocorrencia_Tres As String
        Dim Ds_Ocorrencia_Quatro As String
        Dim Ds_Ocorrencia_Cinco As String
        Dim X_Loc As Long
        Dim Vl_Parcela_Orig_Agrupado As String

        ' Each status text is followed by DoEvents so the label can repaint while the long import
        ' runs on the UI thread.
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        ' A non-numeric convênio only registers an error on the provider here. The check below is
        ' what stops the import, and it runs before the file is ever opened.
        If Not IsNumeric(txt_Convenio.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        Dim ArquivoOriginal As System.IO.StreamReader
        ' The reader stays open until an exit path below closes it. The length check, both bank
        ' checks, the normal end and the Catch block each close it.
        ArquivoOriginal = System.IO.File.OpenText(Ds_Arquivo)
        Dim DelimitedLine As String
        DelimitedLine = ArquivoOriginal.ReadLine()

        ' Only the first line is measured, and a first line under 400 characters aborts the
        ' import. Later lines are not length-checked, and Mid on a shorter line simply returns a
        ' shorter or empty string.
        If Len(DelimitedLine) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" & vbCrLf & "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbCrLf & "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            ArquivoOriginal.Close()
            ArquivoOriginal = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If

        ' All working fields start empty. Some of them are also reset at the top of each loop
        ' pass.
        Nr_Dia = ""
        Nr_Mes = ""
        Nr_Ano = ""
        Nr_Hora = ""
        Nr_Minuto = ""
        Nr_Segundo = ""
        Cd_Lancamentox = ""
        Nr_Notafaturamentox = ""
        Cd_Clientex = ""
        Nr_Documentox = ""
        Vl_Tarifa = ""
        Vl_Pagox = ""
        Vl_Tituloox = ""
        Vl_Saldox = ""
        Vl_Jurosx = ""
        Vl_Recebidox = ""
        Vl_Descontox = ""
        Ds_Identificacao_Ocorrenciax = ""
        Ds_Ocorrencia_Hum = ""
        Ds_Ocorrencia_Dois = ""
        Ds_Ocorrencia_Tres = ""
        Ds_Ocorrencia_Quatro = ""
        Ds_Ocorrencia_Cinco = ""
        X_Loc = 0
        Vl_Parcela_Orig_Agrupado = ""

        ' Arquivo_Retorno is loaded with the main form's session, connection and UI references,
        ' and Ob_Conversor is built from it. In this method, Ob_Conversor only turns each detail
        ' line's occurrence and reason codes into descriptions.
        Dim Arquivo_Retorno As New jalneMex.Conexao

        Arquivo_Retorno.Ds_Usuario = frm_Principal.st_Usuario.Text
        Arquivo_Retorno.Ds_Periodo = frm_Principal.st_Periodo.Text
        Arquivo_Retorno.Ds_UF = frm_Principal.st_UF.Text
        Arquivo_Retorno.st_Status_Principal = frm_Principal.st_Status
        Arquivo_Retorno.Tag_Exportacao = ""
        Arquivo_Retorno.frm_Pai_Principal = frm_Principal
        Arquivo_Retorno.CnBanco_Principal = CnBanco
        Arquivo_Retorno.Codigo_Empresa_Principal = Codigo_Empresa
        Arquivo_Retorno.Codigo_Filial_Principal = Codigo_Filial
        Arquivo_Retorno.Codigo_Usuario_Principal = Codigo_Usuario
        Arquivo_Retorno.ErrorProvider_Principal = frm_Principal.ErrorProvider
        Arquivo_Retorno.img_Menus_Principal = frm_Principal.img_Menus
        Arquivo_Retorno.sta_Menu_Principal = frm_Principal.sta_Menu
        Arquivo_Retorno.Loading_Principal = frm_Principal.Loading
        Arquivo_Retorno.User_DB_Principal = User_DB
        Arquivo_Retorno.Senha_DB_Principal = Senha_DB
        Arquivo_Retorno.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
        Arquivo_Retorno.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
        Arquivo_Retorno.frm_Chamou_Principal = frm_Chamou

        Dim Ob_Conversor As New jalneMex.Boleto(Arquivo_Retorno)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()

        Dim Nr_Data_Baixa_Titulo_Arquivo As Long
        ' Val turns a missing or non-numeric setting into 0 instead of throwing.
        Nr_Data_Baixa_Titulo_Arquivo = _
            Val(Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, _
                        "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", _
                        "SEL_FINANCEIRO_BOLETOS_CONVENIOS", _
                        "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()

        ' Nr_Banco stays text so it can be compared directly with the three-character bank code
        ' sliced from the "02" line.
        Nr_Banco = _
            Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, _
                        "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", _
                        "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Geração do Arquivo."
        Application.DoEvents()

        Dim P_Ge_ArquivoRem As String

        P_Ge_ArquivoRem = _
            Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, _
                        "X_GERANOSSONUMERO", _
                        "SEL_FINANCEIRO_BOLETOS_CONVENIOS", _
                        "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        ' An unconfigured or non-numeric bank code stops the import before any staging row is
        ' deleted.
        If IsNumeric(Nr_Banco) = False Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            ArquivoOriginal.Close()
            txt_Convenio.Focus()
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Only the current user's staging rows are removed. Rows staged by other users stay
            ' untouched, and this import starts from an empty set.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & CStr(Codigo_Usuario))

            ' ReadLine returns Nothing at end of file, which ends the loop. Lines starting with
            ' neither "02" nor "1", including blank ones, are passed over.
            Do While Not DelimitedLine Is Nothing

                ' These are reset per line so that an unmatched title does not inherit the note
                ' number, grouped value or grouped flag of the previous line.
                Nr_Notafaturamentox = ""
                Vl_Parcela_Orig_Agrupado = ""
                X_Boleto_Agrupado_CR = 0

                ' Lines starting with "02" carry the bank code in columns 77–79. A mismatch with
                ' the convênio's bank aborts the import, and any rows inserted before it stay in
                ' the staging table.
                If Mid(DelimitedLine, 1, 2) = "02" Then
                    Cod_Banco_Arquivo = Mid(DelimitedLine, 77, 3)
                    If Cod_Banco_Arquivo <> Nr_Banco Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbCrLf & vbCrLf & "Banco do Arquivo Retorno: " & Mid(DelimitedLine, 80, 15), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Cursor = Cursors.Default
                        ArquivoOriginal.Close()
                        txt_Convenio.Focus()
                        Exit Sub
                    End If
                End If

                ' Detail lines are sliced with Mid, which counts from 1, so Mid(line, 147, 2)
                ' takes the 147th and 148th characters.
                If Mid(DelimitedLine, 1, 1) = "1" Then

                    Nr_Dia = Mid(DelimitedLine, 147, 2)
                    Nr_Mes = Mid(DelimitedLine, 149, 2)
                    Nr_Ano = Mid(DelimitedLine, 151, 2)
                    Nr_Hora = Mid(DelimitedLine, 296, 2)
                    Nr_Minuto = Mid(DelimitedLine, 298, 2)
                    Nr_Segundo = Mid(DelimitedLine, 300, 2)
                    ' Columns 40–45 and 46–51 supply the launch code and installment number used
                    ' by the first lookup strategy.
                    Cd_Lancamentox = Mid(DelimitedLine, 40, 6)
                    Nr_Documentox = Mid(DelimitedLine, 46, 6)

                    ' Columns 109–110 hold the occurrence code; CLng throws on non-numeric text,
                    ' which sends control to the Catch block. Only the first reason slot is
                    ' filled, from columns 378–379, so slots two to five stay empty strings.
                    Ds_Identificacao_Ocorrenciax = Ob_Conversor.Get_Ocorrencia_Mercantil(CLng(Mid(DelimitedLine, 109, 2)))
                    Ds_Ocorrencia_Hum = Ob_Conversor.Get_Motivo_Ocorrencia_Mercantil(Mid(DelimitedLine, 378, 2))

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & Cd_Lancamentox & " ]"
                    Application.DoEvents()

                    ' A non-numeric launch code marks the line as unmatched without running any
                    ' query.
                    If IsNumeric(Cd_Lancamentox) Then
                        With rsTitulo_Boleto
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            ' When the installment number is also numeric, the installment is
                            ' found by launch code and installment. Otherwise it is found by nosso
                            ' número from columns 67–76, where CLng drops leading zeros, so
                            ' "0000012345" becomes 12345. Both queries are limited to the
                            ' convênio.
                            If IsNumeric(Cd_Lancamentox) And IsNumeric(Nr_Documentox) Then
                                X_Tabela = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Cd_Lancamentox & ")" & _
                                " AND (NR_PARCELA = " & Nr_Documentox & ") " & _
                                " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                            Else
                                X_Tabela = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & CStr(CLng(Mid(DelimitedLine, 67, 10))) & ")" & _
                                " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                            End If

                            Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsTitulo_Boleto, X_Tabela)
                            X_Tabela = String.Empty

                            ' A match replaces the keys taken from the file with the database's
                            ' values. Only the first returned row is read.
                            If .RecordCount > 0 Then
                                Cd_Lancamentox = .Fields("CD_LANCAMENTO").Value
                                If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                                    Nr_Notafaturamentox = .Fields("CD_NOTA_FATURAMENTO").Value
                                End If

                                Cd_Clientex = .Fields("CD_CLIENTE").Value
                                Vl_Parcela_Orig_Agrupado = .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value.ToString
                                Vl_Saldox = .Fields("VL_SALDO").Value
                                Nr_Documentox = .Fields("NR_PARCELA").Value
                                ' X_Boleto_Agrupado_CR becomes 1 only when the stored flag is
                                ' True; it was reset to 0 at the top of the loop.
                                If .Fields("X_BOLETO_AGRUPADO").Value = True Then X_Boleto_Agrupado_CR = 1
                            Else
                                ' With no match, the empty balance makes the check below zero the
                                ' client, the document and the located flag.
                                Vl_Saldox = ""
                                Cd_Lancamentox = 0
                                Nr_Documentox = 0
                            End If

                            .Close()
                        End With
                    Else
                        'Boleto Aberto - Não Gera
                        Vl_Saldox = ""
                        Cd_Lancamentox = 0
                        Nr_Documentox = 0
                    End If

                    ' X_Loc records whether the installment was located: 1 when a numeric balance
                    ' came back, otherwise 0. In the 0 case all keys are zeroed so the insert
                    ' still receives numeric values.
                    If IsNumeric(Vl_Saldox) = False Then
                        Vl_Saldox = 0
                        Cd_Clientex = 0
                        X_Loc = 0
                        Nr_Documentox = 0
                    Else
                        X_Loc = 1
                    End If

                    ' Each amount is an 11-digit integer part and a 2-digit fraction joined by a
                    ' comma, so CDbl depends on a culture whose decimal separator is the comma.
                    ' For example, "00000001234" and "56" give "00000001234,56", which is 1234.56.
                    Vl_Tarifa = Mid(DelimitedLine, 153, 11) & "," & Mid(DelimitedLine, 164, 2)
                    Vl_Jurosx = Mid(DelimitedLine, 254, 11) & "," & Mid(DelimitedLine, 265, 2)
                    Vl_Recebidox = Mid(DelimitedLine, 241, 11) & "," & Mid(DelimitedLine, 252, 2)
                    Vl_Pagox = Mid(DelimitedLine, 267, 11) & "," & Mid(DelimitedLine, 278, 2)
                    Vl_Tituloox = Mid(DelimitedLine, 280, 11) & "," & Mid(DelimitedLine, 291, 2)
                    Vl_Descontox = Mid(DelimitedLine, 189, 11) & "," & Mid(DelimitedLine, 200, 2)
                    ' Vl_Pagox becomes the sum of the amount at 267–279 and the amount at 280–292.
                    ' For example, 100,50 plus 200,00 gives 300.5, which is stored back as text
                    ' with any comma replaced by a dot.
                    Vl_Pagox = CDbl(Vl_Pagox) + CDbl(Vl_Tituloox)
                    Vl_Pagox = Replace(Vl_Pagox, ",", ".")

                    If IsNumeric(Nr_Notafaturamentox) = False Then Nr_Notafaturamentox = 0

                    ' The label is only ever set to "Sim" here; it is not cleared when a later
                    ' line is not grouped.
                    If X_Boleto_Agrupado_CR = 1 Then
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    ' A null grouped value arrives through ToString as empty text, so it is forced
                    ' to "0" for the CDbl in the insert.
                    If IsNumeric(Vl_Parcela_Orig_Agrupado) = False Then Vl_Parcela_Orig_Agrupado = "0"
                    ' When X_Lancar_Tarfica_Desconto is False, the amount from columns 189–201 is
                    ' discarded and stored as zero.
                    If X_Lancar_Tarfica_Desconto = False Then Vl_Descontox = 0

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(DelimitedLine, 117, 10) & " ]"
                    Application.DoEvents()

                    ' Values bind to columns by position: VL_DESPESAS gets Vl_Descontox, VL_TITULO
                    ' gets Vl_Tarifa, VL_PAGO gets Vl_Jurosx, VL_DESCONTO gets Vl_Recebidox,
                    ' VL_JURO gets Vl_Pagox and VL_SALDO gets Vl_Saldox. NR_DOCUMENTO is columns
                    ' 117–124 with hyphens removed, so "000123-4" becomes 1234, and blank text
                    ' gives 0. DT_VENCIMENTO joins the year, month and day pairs. DT_CREDITO joins
                    ' the pairs at 300, 298 and 296 in that order. Each date is NULL when its
                    ' leading pair is "00", and text values have their single quotes doubled.
                    CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO " & _
                            "(    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                            "                  CD_LANCAMENTO, " & _
                            "         X_BOLETO_AGRUPADO, " & _
                            "           NR_PARCELA, " & _
                            "        CD_NOTA_FATURAMENTO, " & _
                            "                    CD_CLIENTE, " & _
                            "         CD_USUARIO, " & _
                            "            CD_RETORNO_BANCO, " & _
                            "             NR_DOCUMENTO, " & _
                            "                                                                               DS_IDENTIFICACAO_TITULO, " & _
                            "         NR_NOSSO_NUMERO, " & _
                            "              DT_VENCIMENTO, " & _
                            "                                                                                                       DT_CREDITO, " & _
                            "                                                             VL_DESPESAS, " & _
                            "                                VL_TITULO, " & _
                            "                                  VL_PAGO, " & _
                            "                               VL_DESCONTO, " & _
                            "                           VL_JURO, " & _
                            "                            VL_SALDO, " & _
                            "                                  X_LOCALIZADO, " & _
                            "          DS_IDENTIFICACAO_OCORRENCIA, " & _
                            "          DS_MOTIVO_OCORRENCIA_HUM, " & _
                            "          DS_MOTIVO_OCORRENCIA_DOIS, " & _
                            "          DS_MOTIVO_OCORRENCIA_TRES, " & _
                            "          DS_MOTIVO_OCORRENCIA_QUATRO, " & _
                            "          DS_MOTIVO_OCORRENCIA_CINCO)" & _
                            "VALUES" & _
                            "                                        (" & _
                            Replace(CStr(CDbl(Vl_Parcela_Orig_Agrupado)), ",", ".") & ", " & Cd_Lancamentox & ", " & CStr(X_Boleto_Agrupado_CR) & ", " & _
                                Nr_Documentox & ", " & Nr_Notafaturamentox & ", " & Cd_Clientex & ", " & CStr(Codigo_Usuario) & ", " & CStr(CLng(Mid(DelimitedLine, 109, 2))) & ", " & _
                            If(Trim(Mid(DelimitedLine, 117, 8)) <> "", CStr(CLng(Replace(Mid(DelimitedLine, 117, 8), "-", ""))), "0") & ", '" & Replace(Mid(DelimitedLine, 127, 20), "'", "''") & "', '" & Replace(Mid(DelimitedLine, 77, 4), "'", "''") & "', " & _
                            IIf(Trim(Nr_Ano) <> "00", " CONVERT(DATETIME, '" & Replace(Nr_Ano & Nr_Mes & Nr_Dia, "'", "''") & "', 102), ", "NULL,") & _
                            IIf(Trim(Nr_Segundo) <> "00", " CONVERT(DATETIME, '" & Replace(Nr_Segundo & Nr_Minuto & Nr_Hora, "'", "''") & "', 102), ", "NULL,") & _
                            Replace(CStr(CDbl(Vl_Descontox)), ",", ".") & ", " & _
                            Replace(CStr(CDbl(Vl_Tarifa)), ",", ".") & ", " & _
                            Replace(CStr(CDbl(Vl_Jurosx)), ",", ".") & ", " & _
                            Replace(CStr(CDbl(Vl_Recebidox)), ",", ".") & ", " & _
                            Replace(CStr(CDbl(Vl_Pagox)), ",", ".") & ", " & _
                            Replace(CStr(CDbl(Vl_Saldox)), ",", ".") & ", '" & _
                            X_Loc & "', '" & _
                            Replace(Ds_Identificacao_Ocorrenciax, "'", "''") & "', '" & _
                            Replace(Ds_Ocorrencia_Hum, "'", "''") & "', '" & _
                            Replace(Ds_Ocorrencia_Dois, "'", "''") & "', '" & _
                            Replace(Ds_Ocorrencia_Tres, "'", "''") & "', '" & _
                            Replace(Ds_Ocorrencia_Quatro, "'", "''") & "', '" & _
                            Replace(Ds_Ocorrencia_Cinco, "'", "''") & "')")
                End If

                ' Reading the next line is the loop's only advance. Every pass reaches it unless
                ' an abort or an exception leaves the method.
                DelimitedLine = ArquivoOriginal.ReadLine()

            Loop

            ' The cursor is restored only once the whole file has been processed.
            Cursor = Cursors.Default

            ArquivoOriginal.Close()

            ' The grid is reloaded only after every line has been staged.
            Carrega_Grid()

            rsTitulo_Boleto = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any exception ends the import here, such as CLng or CDbl on a malformed field or a
            ' failed INSERT. Rows inserted before the failure remain in the staging table, and the
            ' grid is not reloaded.
            ArquivoOriginal.Close()
            Cursor = Cursors.Default
            ' The message names the current method so the error handler can report where the
            ' import stopped.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
