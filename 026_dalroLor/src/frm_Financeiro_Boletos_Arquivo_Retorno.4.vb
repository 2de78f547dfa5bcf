' Imports bank return files into a per-user temporary table so the form's grid can show them.
' Ler_Retorno_Citibank first validates the selected agreement and rejects files whose first line
' is shorter than 400 characters. It then reads two agreement settings from the database and
' clears this user's rows in TMP_FINANCEIRO_BOLETOS_RETORNO. Each detail line is parsed by fixed
' column positions, matched against a receivable installment and written with one INSERT, and
' Carrega_Grid runs only once the whole file has been read. The method also reads and writes
' X_Boleto_Agrupado_CR, Cod_Banco_Arquivo and X_Lancar_Tarfica_Desconto, which are not declared
' inside it, while the Unibanco and Real readers only show a message.
Imports System.IO
Imports ADODB
Imports jalneMex

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ds_Arquivo is the path of the return file. Checks before the Try block must close the reader
    ''' themselves on every exit that happens after the file is opened. From the temporary-table
    ''' DELETE onward, any exception is caught: the reader and recordset are closed, the cursor is
    ''' restored and the error is handed to Trata_Erros without loading the grid.
    ''' </summary>
    Public Sub Ler_Retorno_Citibank(ByVal Ds_Arquivo As String)

        Dim Arquivo As StreamReader
        Dim Linha As String
        Dim Dt_Char_Dia As String
        Dim Dt_Char_Mes As String
        Dim Dt_Char_Ano As String
        Dim Dt_CR_Dia As String
        Dim Dt_CR_Mes As String
        Dim Dt_CR_Ano As String
        ' Holds the installment balance from VL_SALDO and also acts as the located test: if it is
        ' not numeric after the lookup, the title counts as not found.
        Dim Vl_CR_Ch_Inteiro As String 'Valores de CR para Receber o arquivo selecionado *
        Dim Rs As Recordset
        Dim Sql As String
        Dim CR_Codigo As String
        Dim CR_Sequencia As String
        Dim Nr_Cod_Empresa As String
        Dim X_NF As String
        Dim Vl_Tarifa As String
        Dim Vl_Juros As String
        Dim Vl_Abatimento As String
        Dim Vl_Pago As String
        Dim Vl_Titulo_Ch As String
        Dim CR_Codigo_Persistentes As String
        Dim Vl_Persistentes As String
        Dim Nr_Nosso_Numero_Arquivo As String
        Dim Nr_Documento_Arquivo As String
        Dim OcorrenciaCod As String
        Dim MotivoCod As String
        Dim MotivoDs As String
        Dim Nr_Cod_Empresa_Original_Antes_Baixar As String
        ' Set to 1 when a numeric balance was found for the current line and 0 otherwise, and
        ' written to X_LOCALIZADO.
        Dim X_Localizado_CR As Int64
        Dim Sql_Cnn As String
        Dim Cn_Arquivos As Conexao
        Dim Boleto_Arquivo As Boleto
        ' A value of 1 makes the credit date come from columns 111-116 of each detail line. Any
        ' other value, including 0 when the setting is missing or not numeric, uses columns
        ' 296-301.
        Dim Nr_Data_Baixa_Titulo_Arquivo_Retorno As Int64
        Dim Cod_Bacen_Arquivo_Retorno As String
        Dim Vl_Parcela_Original_Agrupado As String

        '// LEGENDA DOS NOMES DAS VARIAVES PARA AJUDAR A IDENTIFICAR
        '// COMO O REGISTRO FOI DECLARADO:

        '// _Ch = Quer dizer que é tipo Character
        '// _Int = Quer dizer que é tipo Inteiro
        '// _Cur = Quer dizer que é tipo Moeda
        '// _Sng = Quer dizer que é tipo Single (Ponto Flutuante)
        '// _Dbl = Quer dizer que é tipo Double (Ponto Flutuante)
        '// _Bol = Quer dizer que é tipo Boolean (Verdadeiro / Falso)

        '// Atualiza Tela.
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        Application.DoEvents()

        '// Verifica se os Campos Obrigátorios foram informados...
        If Not IsNumeric(txt_Convenio.Text) Then
            ' Flags the agreement box instead of exiting at once, so the Verifica_ErrorProvider
            ' check below reports it together with any other flagged control on the form.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        ' This exit happens before the file is opened, so there is nothing to close on this path.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        ' The first line is read here only to check its length, but the same line then enters the
        ' loop, so it is also processed as a record.
        Arquivo = File.OpenText(Ds_Arquivo)
        Linha = Arquivo.ReadLine


        '//Vrefia o tamanhoda linha do arquivo retorno vindo do Banco
        If Len(Linha) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" + vbNewLine + "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." + vbNewLine + "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Arquivo.Close()
            Arquivo = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If

        '//Começar a ler arquivo de retorno

        Dt_Char_Dia = ""
        Dt_Char_Mes = ""
        Dt_Char_Ano = ""
        Dt_CR_Dia = ""
        Dt_CR_Mes = ""
        Dt_CR_Ano = ""
        Rs = New Recordset
        Vl_CR_Ch_Inteiro = ""
        CR_Codigo = ""
        CR_Sequencia = ""
        Nr_Cod_Empresa = ""
        X_NF = ""
        Vl_Tarifa = ""
        Vl_Juros = ""
        Vl_Abatimento = ""
        Vl_Pago = ""
        Vl_Titulo_Ch = ""
        CR_Codigo_Persistentes = ""
        Vl_Persistentes = ""
        Nr_Nosso_Numero_Arquivo = ""
        Nr_Documento_Arquivo = ""
        OcorrenciaCod = ""
        MotivoCod = ""
        MotivoDs = ""
        Nr_Cod_Empresa_Original_Antes_Baixar = ""
        X_Localizado_CR = 0
        Vl_Parcela_Original_Agrupado = ""

        ' Builds a connection context by copying the main form's session, database and UI handles.
        ' Its only use in this method is to construct Boleto_Arquivo, whose Citibank lookups
        ' translate the occurrence and reason codes.
        Cn_Arquivos = New Conexao
        Cn_Arquivos.Ds_Usuario = frm_Principal.st_Usuario.Text
        Cn_Arquivos.Ds_Periodo = frm_Principal.st_Periodo.Text
        Cn_Arquivos.Ds_UF = frm_Principal.st_UF.Text
        Cn_Arquivos.st_Status_Principal = frm_Principal.st_Status
        Cn_Arquivos.Tag_Exportacao = ""
        Cn_Arquivos.frm_Pai_Principal = frm_Principal
        Cn_Arquivos.CnBanco_Principal = CnBanco
        Cn_Arquivos.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
        Cn_Arquivos.Codigo_Filial_Principal = Variaveis.Codigo_Filial
        Cn_Arquivos.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
        Cn_Arquivos.ErrorProvider_Principal = frm_Principal.ErrorProvider
        Cn_Arquivos.img_Menus_Principal = frm_Principal.img_Menus
        Cn_Arquivos.sta_Menu_Principal = frm_Principal.sta_Menu
        Cn_Arquivos.Loading_Principal = frm_Principal.Loading
        Cn_Arquivos.User_DB_Principal = User_DB
        Cn_Arquivos.Senha_DB_Principal = Senha_DB
        Cn_Arquivos.Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
        Cn_Arquivos.Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
        Cn_Arquivos.frm_Chamou_Principal = Variaveis.frm_Chamou

        Boleto_Arquivo = New Boleto(Cn_Arquivos)

        '//Solicitar Data de Baixa do Arquivo no Banco de Dados
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()
        ' Val turns a missing or non-numeric setting into 0, which selects the default credit-date
        ' columns. The agreement number is concatenated straight into the filter, which is why it
        ' must have passed IsNumeric above.
        Nr_Data_Baixa_Titulo_Arquivo_Retorno = Val(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

        '//Solicitar Código Bacen do Convênio Selecionado no comboBox
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()
        ' Kept as text because it is compared as a string with the three-character bank code read
        ' from the header line.
        Cod_Bacen_Arquivo_Retorno = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

        '//Verifica Se o Convenio Selecionado possui Bacen

        If Not IsNumeric(Cod_Bacen_Arquivo_Retorno) Then
            ' The import needs a numeric bank code to compare against the header line, so it stops
            ' here and closes the reader.
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Arquivo.Close()
            txt_Convenio.Focus()
            Exit Sub
        End If

        '//Prosseguir

        '// Seta Status do Cursor para Hourglass (Embagulhado...)
        Me.Cursor = Windows.Forms.Cursors.WaitCursor

        Try

            '//Limpar Tabela Temporaria
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            ' Removes only this user's earlier rows, so rows another user left in the same table
            ' are untouched. Every INSERT below tags its row with the same CD_USUARIO.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            ' ReadLine returns Nothing at end of file, which ends the loop. Every line is read,
            ' but only lines starting with 02 or 1 do anything.
            Do While Linha IsNot Nothing

                ' Resets values that are only assigned when the lookup finds a match, so a
                ' previous line's invoice, grouped amount or grouped flag cannot carry into this
                ' record.
                X_NF = ""
                Vl_Parcela_Original_Agrupado = ""
                X_Boleto_Agrupado_CR = 0

                If Mid(Linha, 1, 2) = "02" Then
                    ' Columns 77-79 hold the bank code, and columns 80-94 are shown as the bank
                    ' name when the codes differ. A mismatch aborts the import, but rows already
                    ' inserted for earlier lines stay in the temporary table.
                    Cod_Banco_Arquivo = Mid(Linha, 77, 3)

                    If Cod_Banco_Arquivo <> Cod_Bacen_Arquivo_Retorno Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." + vbNewLine + vbNewLine + _
                               "Banco do Arquivo Retorno: " & Mid(Linha, 80, 15), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Me.Cursor = Windows.Forms.Cursors.Default
                        Arquivo.Close()
                        txt_Convenio.Focus()
                        Exit Sub
                    End If
                End If

                ' Detail records start with 1. The due date comes from columns 147-152 as day,
                ' month and two-digit year.
                If Mid(Linha, 1, 1) = "1" Then
                    Dt_Char_Dia = Mid(Linha, 147, 2)
                    Dt_Char_Mes = Mid(Linha, 149, 2)
                    Dt_Char_Ano = Mid(Linha, 151, 2)

                    Dt_CR_Dia = Mid(Linha, 296, 2)
                    Dt_CR_Mes = Mid(Linha, 298, 2)
                    Dt_CR_Ano = Mid(Linha, 300, 2)

                    ' Setting 1 takes the credit date from columns 111-116; any other value takes
                    ' it from columns 296-301. Both use day, month, two-digit year.
                    If Nr_Data_Baixa_Titulo_Arquivo_Retorno = 1 Then
                        Dt_CR_Dia = Mid(Linha, 111, 2)
                        Dt_CR_Mes = Mid(Linha, 113, 2)
                        Dt_CR_Ano = Mid(Linha, 115, 2)
                    Else
                        Dt_CR_Dia = Mid(Linha, 296, 2)
                        Dt_CR_Mes = Mid(Linha, 298, 2)
                        Dt_CR_Ano = Mid(Linha, 300, 2)
                    End If

                    ' Columns 40-45 and 46-51 give the launch code and the installment number. If
                    ' both are numeric the lookup uses them; otherwise it falls back to the
                    ' 12-character bank number in columns 65-76. Columns 117-124 hold the document
                    ' number.
                    CR_Codigo = Mid(Linha, 40, 6)
                    CR_Sequencia = Mid(Linha, 46, 6)
                    Nr_Nosso_Numero_Arquivo = Mid(Linha, 65, 12)
                    Nr_Documento_Arquivo = Mid(Linha, 117, 8)

                    '//Faz Leitura Dos Motivos

                    OcorrenciaCod = Boleto_Arquivo.Get_Ocorrencia_Citibank(Mid(Linha, 109, 2))
                    ' Boleto_Arquivo translates the two-character occurrence code from columns
                    ' 109-110. The reason lookup also receives columns 302-305, trimmed.
                    MotivoCod = Boleto_Arquivo.Get_Motivo_Ocorrencia_Citibank(Mid(Linha, 109, 2), Trim(Mid(Linha, 302, 4)))

                    '//Solicita saldo.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & CR_Codigo & " ]"
                    Application.DoEvents()

                    ' One recordset serves every line: it is reconnected, opened by
                    ' Abrir_RecordSet and closed again in each iteration.
                    With Rs
                        '*** Conexão com o Banco de Dados ***
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount return the real row count, which
                        ' the check below depends on.
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' Both queries also filter on the agreement number typed in txt_Convenio,
                        ' so a title registered under another agreement is treated as not found.
                        If IsNumeric(CR_Codigo) And IsNumeric(CR_Sequencia) Then
                            Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO," & _
                                         " dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO," & _
                                         " dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE," & _
                                         " dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO," & _
                                         " dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO," & _
                                         " dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO," & _
                                         " dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA" & _
                                         " FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER" & _
                                         " INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO" & _
                                         " WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & CR_Codigo & ")" & _
                                         " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & CR_Sequencia & ")" & _
                                         " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"

                        Else
                            ' A blank bank number becomes 0 so the SQL stays valid. Val also drops
                            ' leading zeros, so 000000012345 becomes 12345.
                            Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO," & _
                                             " dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO," & _
                                             " dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE," & _
                                             " dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO," & _
                                             " dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO," & _
                                             " dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO," & _
                                             " dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA" & _
                                             " FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER" & _
                                             " INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO" & _
                                             " WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(Trim(Nr_Nosso_Numero_Arquivo) = "", 0, Val(Nr_Nosso_Numero_Arquivo)) & ")" & _
                                             " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                        End If

                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, Sql)
                        Sql = String.Empty
                        ' Only the first returned row is used. On a match, the launch code and
                        ' installment are replaced with the stored values, which matters on the
                        ' bank-number path where the file columns were not numeric.
                        If .RecordCount > 0 Then
                            CR_Codigo = .Fields("CD_LANCAMENTO").Value
                            If IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) = False Then
                                X_NF = .Fields("CD_NOTA_FATURAMENTO").Value
                            End If
                            Nr_Cod_Empresa = .Fields("CD_CLIENTE").Value
                            Vl_Parcela_Original_Agrupado = .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value.ToString
                            Vl_CR_Ch_Inteiro = .Fields("VL_SALDO").Value
                            CR_Sequencia = .Fields("NR_PARCELA").Value

                            ' The grouped flag is only ever raised here, so it stays 0 for titles
                            ' that were not found, thanks to the reset at the top of the loop.
                            If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                X_Boleto_Agrupado_CR = 1
                            End If

                        Else
                            ' When nothing matches, the codes become 0 and the balance blank, so
                            ' the numeric test below marks the line as not located.
                            Vl_CR_Ch_Inteiro = ""
                            CR_Codigo = 0
                            CR_Sequencia = 0
                        End If

                        .Close()
                    End With

                    ' A balance that is missing or not a number, including the blank left by a
                    ' failed lookup, zeroes the client, installment and balance so the INSERT
                    ' still receives numeric values.
                    If Not IsNumeric(Vl_CR_Ch_Inteiro) Then
                        Vl_CR_Ch_Inteiro = 0
                        Nr_Cod_Empresa = 0
                        X_Localizado_CR = 0
                        CR_Sequencia = 0
                    Else
                        X_Localizado_CR = 1
                    End If

                    ' Each amount is 11 integer digits plus 2 decimals joined with a comma. For
                    ' example, 00000012345 and 67 give 00000012345,67, which CDbl reads as
                    ' 12345.67 and the INSERT writes as 12345.67 with a dot. This relies on the
                    ' current culture using a comma as its decimal separator.
                    Vl_Titulo_Ch = Mid(Linha, 153, 11) & "," & Mid(Linha, 164, 2)
                    Vl_Pago = Mid(Linha, 254, 11) & "," & Mid(Linha, 265, 2)
                    Vl_Abatimento = Mid(Linha, 241, 11) & "," & Mid(Linha, 252, 2)
                    Vl_Juros = Mid(Linha, 267, 11) & "," & Mid(Linha, 278, 2)
                    Vl_Tarifa = Mid(Linha, 176, 11) & "," & Mid(Linha, 187, 2)

                    ' Normalises the interest text; for example, 00000000001,50 becomes 1,5.
                    Vl_Juros = CStr(CDbl(Vl_Juros))

                    ' Any positive paid amount is replaced by the face value from columns 153-165,
                    ' so a paid line records the title value rather than the figure from the
                    ' paid-amount columns. A zero stays zero.
                    If CDbl(Vl_Pago) > 0 Then
                        Vl_Pago = Vl_Titulo_Ch
                    End If

                    Vl_Tarifa = "0,00" 'Campo "Tarifa" Neste convenio Não Vem Valor

                    ' Titles with no invoice, and titles that were not found, store 0 in
                    ' CD_NOTA_FATURAMENTO.
                    If Not IsNumeric(X_NF) Then
                        X_NF = 0
                    End If

                    ' In this method the label is only ever set to Sim, so once any grouped title
                    ' appears it stays that way for the rest of the import.
                    If X_Boleto_Agrupado_CR = 1 Then
                        '//Se caso o Boleto tiver sido Agrupado, Irá Mostrar Sim
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If Not IsNumeric(Vl_Parcela_Original_Agrupado) Then
                        Vl_Parcela_Original_Agrupado = "0"
                    End If

                    ' When X_Lancar_Tarfica_Desconto is off, VL_DESPESAS is written as 0.
                    If X_Lancar_Tarfica_Desconto = False Then
                        Vl_Tarifa = 0
                    End If

                    '// Atualiza Tela.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(Linha, 117, 10) & " ]"
                    Application.DoEvents()

                    ' Every amount goes through CDbl and then has its comma swapped for a dot, so
                    ' SQL Server reads it as a decimal literal. Dates are built as yymmdd text for
                    ' CONVERT style 102, and a year of 00 writes NULL instead. Text values have
                    ' their single quotes doubled. The occurrence code is stored both as a number
                    ' through CLng and as translated text.
                    Sql_Cnn = "INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO,                  CD_LANCAMENTO,          X_BOLETO_AGRUPADO,            NR_PARCELA,         CD_NOTA_FATURAMENTO,                     CD_CLIENTE,          CD_USUARIO,             CD_RETORNO_BANCO,              NR_DOCUMENTO,                                          DS_IDENTIFICACAO_TITULO,           NR_NOSSO_NUMERO,          DT_VENCIMENTO,                                                                            DT_CREDITO,                                                                                           VL_DESPESAS,                            VL_TITULO,                            VL_PAGO,                                VL_DESCONTO,                            VL_JURO,                             VL_SALDO,                                   X_LOCALIZADO,           DS_IDENTIFICACAO_OCORRENCIA,           DS_MOTIVO_OCORRENCIA_HUM,           DS_MOTIVO_OCORRENCIA_DOIS,           DS_MOTIVO_OCORRENCIA_TRES,           DS_MOTIVO_OCORRENCIA_QUATRO,           DS_MOTIVO_OCORRENCIA_CINCO)VALUES                                         (" & _
                              Replace(CStr(CDbl(Vl_Parcela_Original_Agrupado)), ",", ".") & ", " & CR_Codigo & ", " & X_Boleto_Agrupado_CR & ", " & CR_Sequencia & ", " & X_NF & ", " & Nr_Cod_Empresa & ", " & Variaveis.Codigo_Usuario & ", " & CLng(Mid(Linha, 109, 2)) & ", " & _
                              IIf(Trim(Nr_Documento_Arquivo) = "", 0, Val(Nr_Documento_Arquivo)) & ", '" & Replace(Mid(Linha, 127, 20), "'", "''") & "', '" & Replace(Nr_Nosso_Numero_Arquivo, "'", "''") & "', " & _
                              IIf(Trim(Dt_Char_Ano) <> "00", " CONVERT(DATETIME, '" & Replace(Dt_Char_Ano & Dt_Char_Mes & Dt_Char_Dia, "'", "''") & "', 102), ", "NULL,") & _
                              IIf(Trim(Dt_CR_Ano) <> "00", " CONVERT(DATETIME, '" & Replace(Dt_CR_Ano & Dt_CR_Mes & Dt_CR_Dia, "'", "''") & "', 102), ", "NULL,") & _
                              Replace(CStr(CDbl(Vl_Tarifa)), ",", ".") & ", " & Replace(CStr(CDbl(Vl_Titulo_Ch)), ",", ".") & ", " & Replace(CStr(CDbl(Vl_Pago)), ",", ".") & ", " & Replace(CStr(CDbl(Vl_Abatimento)), ",", ".") & ", " & Replace(CStr(CDbl(Vl_Juros)), ",", ".") & ", " & Replace(CStr(CDbl(Vl_CR_Ch_Inteiro)), ",", ".") & _
                              ", '" & X_Localizado_CR & "', '" & Replace(OcorrenciaCod, "'", "''") & "', '" & Replace(MotivoCod, "'", "''") & "', '" & Replace(MotivoDs, "'", "''") & "', '" & Replace(Vl_Persistentes, "'", "''") & "', '" & Replace(CR_Codigo_Persistentes, "'", "''") & "', '" & Replace(Nr_Cod_Empresa_Original_Antes_Baixar, "'", "''") & "')"

                    ' Each detail line gets its own INSERT. An exception here leaves the earlier
                    ' lines in the temporary table, and the catch block skips loading the grid.
                    CnBanco.Execute(Sql_Cnn)

                End If

                Linha = Arquivo.ReadLine
            Loop
            ' The grid is loaded only after the file is closed and every line has been inserted.
            Me.Cursor = Windows.Forms.Cursors.Default
            Arquivo.Close()
            Carrega_Grid()
            '//Atualiza Tela.
            Rs = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Cleanup mirrors the success path, but the grid is not reloaded and the status text
            ' keeps the last progress message.
            Arquivo.Close()
            Fechar_Recordset(Rs)
            Me.Cursor = Windows.Forms.Cursors.Default
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Takes a file path like the Citibank reader but only shows a not-available message; the file
    ''' is never opened.
    ''' </summary>
    Public Sub Ler_Retorno_Unibanco(ByVal Ds_Arquivo As String)

        MsgBox("FUNÇÃO NÃO DISPONÍVEL NESSA VERSÃO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Like the Unibanco reader, this only shows the message and ignores the path.
    ''' </summary>
    Public Sub Ler_Retorno_Real(ByVal Ds_Arquivo As String)

        MsgBox("FUNÇÃO NÃO DISPONÍVEL NESSA VERSÃO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Exit Sub

    End Sub

End Class
