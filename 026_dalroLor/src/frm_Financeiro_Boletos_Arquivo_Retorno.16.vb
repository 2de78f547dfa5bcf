' Imports a bank return file in the fixed-width 400-column layout and fills a per-user temporary
' table that the form's grid then shows. Ler_Retorno_Banrisul checks the selected agreement,
' checks the header line and the bank code, then walks each detail line. For each one it looks up
' the matching receivable installment, converts the amount fields and appends one row.
' Adiciona_Parametro_Retorno builds the positional parameters for that insert, and
' Valor_Numerico_Retorno parses the dot-decimal amount strings. X_Boleto_Agrupado_CR and
' lbl_Boleto_Agrupado are shared form state, and this routine sets them line by line.
Imports Mivorio.Empresarial.Bibliotecas.Procedures
Imports Mivorio.Empresarial.Bibliotecas
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas.Variaveis

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

#Region "DOIS"

    ''' <summary>
    ''' Reads the file at Ds_Arquivo line by line. Errors inside the Try close the reader and go to
    ''' Trata_Erros, and Carrega_Grid is then skipped. Rows already inserted for this user stay in
    ''' the temporary table.
    ''' </summary>
    Sub Ler_Retorno_Banrisul(ByVal Ds_Arquivo As String)
      frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
      System.Windows.Forms.Application.DoEvents()

      ' The agreement code is put straight into several filters below, so it must be numeric
      ' before the file is even opened.
      If Not IsNumeric(txt_Convenio.Text) Then
        Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
      End If

      If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
        MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
        Exit Sub
      End If

      ' The reader is opened before the remaining checks, so each early Exit Sub below closes it
      ' first.
      Dim arquivoRetorno As System.IO.StreamReader = System.IO.File.OpenText(Ds_Arquivo)
      Dim Linha As String
      Linha = arquivoRetorno.ReadLine()

      ' An empty file makes ReadLine return Nothing, and Len(Nothing) is 0, so it also fails this
      ' check. Any first line shorter than 400 characters is rejected as not CNAB400.
      If Len(Linha) < 400 Then
        MsgBox("Layout do Convênio deve ser de CNAB400!" + vbCrLf + "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." + vbCrLf + "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        arquivoRetorno.Close()
        arquivoRetorno = Nothing
        txt_Convenio.Focus()
        Exit Sub
      End If

      Dim DD_Credito As String = ""
      Dim MM_Credito As String = ""
      Dim AA_Credito As String = ""
      Dim DD_Ocorrencia As String = ""
      Dim MM_Ocorrencia As String = ""
      Dim AA_Ocorrencia As String = ""
      Dim Rst_Titulos_Receber As New ADODB.Recordset
      Dim Sql As String
      Dim CD_LancamentoAReceber As String = ""
      Dim NR_Nota_Fatura As String = ""
      Dim CD_Cliente_AReceber As String = ""
      Dim NR_Parcela_AReceber As String = ""
      Dim Ds_Ocorrencia As String = ""
      Dim Ds_Motivo As String = ""
      Dim CD_Instrucao_Rejeitada_Secundaria As String = ""
      Dim CD_Instrucao_Rejeitada_Terceira As String = ""
      Dim CD_Instrucao_Rejeitada_Quarta As String = ""
      Dim CD_Instrucao_Rejeitada_Quinta As String = ""
      Dim Validar_Titulo As Long = 0
      Dim VL_AReceber As String = ""
      Dim VL_Credito_ContaCorrente As String = ""
      Dim VL_Desconto As String = ""
      Dim Dt_Credito As String = ""
      Dim Dt_AVencer As String = ""
      Dim VL_Despesas As String = ""
      Dim VL_Acrescimo_Baixado As String = ""
      Dim Dt_Vencimento As String = ""
      Dim VL_AReceber_Original As String = ""
      ' These properties pass the main form's connection, user and UI handles to the object that
      ' Mivorio_Boletos is built from. Mivorio_Boletos is used only to turn occurrence and reason
      ' codes into text.
      Dim Mivorio_Exportacao As New jalneMex.Conexao

      Mivorio_Exportacao.Ds_Usuario = frm_Principal.st_Usuario.Text
      Mivorio_Exportacao.Ds_Periodo = frm_Principal.st_Periodo.Text
      Mivorio_Exportacao.Ds_UF = frm_Principal.st_UF.Text
      Mivorio_Exportacao.st_Status_Principal = frm_Principal.st_Status
      Mivorio_Exportacao.Tag_Exportacao = ""
      Mivorio_Exportacao.frm_Pai_Principal = frm_Principal
      Mivorio_Exportacao.CnBanco_Principal = CnBanco
      Mivorio_Exportacao.Codigo_Empresa_Principal = Codigo_Empresa
      Mivorio_Exportacao.Codigo_Filial_Principal = Codigo_Filial
      Mivorio_Exportacao.Codigo_Usuario_Principal = Codigo_Usuario
      Mivorio_Exportacao.ErrorProvider_Principal = frm_Principal.ErrorProvider
      Mivorio_Exportacao.img_Menus_Principal = frm_Principal.img_Menus
      Mivorio_Exportacao.sta_Menu_Principal = frm_Principal.sta_Menu
      Mivorio_Exportacao.Loading_Principal = frm_Principal.Loading
      Mivorio_Exportacao.User_DB_Principal = User_DB
      Mivorio_Exportacao.Senha_DB_Principal = Senha_DB
      Mivorio_Exportacao.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
      Mivorio_Exportacao.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
      Mivorio_Exportacao.frm_Chamou_Principal = frm_Chamou

      Dim Mivorio_Boletos As New jalneMex.Boleto(Mivorio_Exportacao)

      Dim Cod_Banco_Convenio As String
      Dim X_Tipo_Data_Baixa As Long

      frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
      System.Windows.Forms.Application.DoEvents()

      ' Val turns a missing or non-numeric value into 0.
      X_Tipo_Data_Baixa = Val(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", ""))

      frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
      System.Windows.Forms.Application.DoEvents()

      Cod_Banco_Convenio = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & txt_Convenio.Text, "", "")

      ' The bank code from the agreement is compared with the header record later, so a
      ' non-numeric value stops the import before any table is touched.
      If Not IsNumeric(Cod_Banco_Convenio) Then
        MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        arquivoRetorno.Close()
        txt_Convenio.Focus()
        Exit Sub
      End If

      Try
        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
        System.Windows.Forms.Application.DoEvents()

        ' Clears only this user's earlier rows, so the grid shows this file alone and other users'
        ' imports are untouched.
        CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

        Do While Not Linha Is Nothing

          ' Colocando o mouse em modo de espera
          Me.Cursor = Cursors.WaitCursor

          NR_Nota_Fatura = ""
          VL_AReceber_Original = ""

          ' Shared flag reset per line, so a grouped installment on one line does not mark the
          ' next line.
          X_Boleto_Agrupado_CR = 0

          ' A line starting with "02" is the header record. Columns 77 to 79 carry the bank code,
          ' and the comparison is textual, so the configured code must be exactly the same three
          ' characters.
          If Mid(Linha, 1, 2) = "02" Then
            Cod_Banco_Arquivo = Mid(Linha, 77, 3)
            If Cod_Banco_Arquivo <> Cod_Banco_Convenio Then
              MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." + vbCrLf + vbCrLf + "Banco do Arquivo Retorno: " & Mid(Linha, 80, 15), MsgBoxStyle.Exclamation, My.Application.Info.Title)
              arquivoRetorno.Close()
              Me.Cursor = Cursors.Default
              txt_Convenio.Focus()
              Exit Sub
            End If
          End If

          ' Only detail records, which start with "1", are imported. Any other record type is read
          ' and skipped.
          If Mid(Linha, 1, 1) = "1" Then
            DD_Credito = Mid(Linha, 147, 2)
            MM_Credito = Mid(Linha, 149, 2)
            AA_Credito = Mid(Linha, 151, 2)

            DD_Ocorrencia = Mid(Linha, 296, 2)
            MM_Ocorrencia = Mid(Linha, 298, 2)
            AA_Ocorrencia = Mid(Linha, 300, 2)

            ' The identification layout depends on "CR" at columns 38 to 39. With it, the launch
            ' code is columns 40 to 45 and the installment is 46 to 51. Without it, they are 53 to
            ' 60 and 61 to 62.
            If Mid(Linha, 38, 2) = "CR" Then
              CD_LancamentoAReceber = Mid(Linha, 40, 6)
              NR_Parcela_AReceber = Mid(Linha, 46, 6)
            Else
              CD_LancamentoAReceber = Mid(Linha, 53, 8)
              NR_Parcela_AReceber = Mid(Linha, 61, 2)
            End If

            ' CLng throws on a non-numeric occurrence code at columns 109 to 110, and that ends
            ' the whole import through the Catch.
            Ds_Ocorrencia = Mivorio_Boletos.Get_Ocorrencia_Banrisul(CLng(Mid(Linha, 109, 2)))
            Ds_Motivo = Mivorio_Boletos.Get_Motivo_Ocorrencia_Banrisul(Mid(Linha, 383, 2))

            CD_Instrucao_Rejeitada_Secundaria = ""
            CD_Instrucao_Rejeitada_Terceira = ""
            CD_Instrucao_Rejeitada_Quarta = ""
            CD_Instrucao_Rejeitada_Quinta = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " + CD_LancamentoAReceber + " ]"
            System.Windows.Forms.Application.DoEvents()

            ' A lookup is tried when either the parsed launch code or the bank number at columns
            ' 63 to 72 is numeric. Otherwise the title is treated as not found.
            If IsNumeric(CD_LancamentoAReceber) Or IsNumeric(Mid(Linha, 63, 10)) Then
              ' Montando Rst Titulos a Receber
              With Rst_Titulos_Receber
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Filters in priority order: launch code plus installment, then the bank number,
                ' each limited to the selected agreement. The last branch filters on launch code
                ' 0.
                If IsNumeric(CD_LancamentoAReceber) And IsNumeric(NR_Parcela_AReceber) Then
                  Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                        "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                        "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & CD_LancamentoAReceber & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & NR_Parcela_AReceber & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                Else
                  If IsNumeric(Mid(Linha, 63, 10)) Then
                    Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                    "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                    "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(Trim(Mid(Linha, 63, 10)) = "", 0, Mid(Linha, 63, 10)) & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                  Else
                    Sql = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                         "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                         "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = 0) AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " + txt_Convenio.Text + ")"
                  End If
                End If

                ' The client-side cursor set above is what makes RecordCount a real row count here
                ' rather than -1.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Titulos_Receber, Sql)

                Sql = String.Empty
                ' When found, the database values replace the ones parsed from the line, including
                ' the installment number. Only the first row is used.
                If .RecordCount > 0 Then
                  CD_LancamentoAReceber = .Fields("CD_LANCAMENTO").Value
                  If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                    NR_Nota_Fatura = .Fields("CD_NOTA_FATURAMENTO").Value
                  End If
                  CD_Cliente_AReceber = .Fields("CD_CLIENTE").Value
                  ' A null original grouped amount becomes "0", so the CDbl in the insert does not
                  ' fail.
                  VL_AReceber_Original = If(IsDBNull(.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), "0", .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)
                  VL_AReceber = .Fields("VL_SALDO").Value
                  NR_Parcela_AReceber = .Fields("NR_PARCELA").Value
                  If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                    X_Boleto_Agrupado_CR = 1
                  End If
                Else
                  ' Empty balance marks the title as not found. The check below turns that into
                  ' zeros and X_LOCALIZADO "0".
                  VL_AReceber = ""
                  CD_LancamentoAReceber = 0
                  NR_Parcela_AReceber = 0
                End If

                'Fechando o RecordSet.
                .Close()
              End With
            Else
              VL_AReceber = ""
              CD_LancamentoAReceber = 0
              NR_Parcela_AReceber = 0
            End If

            ' A numeric balance is the only sign that a title was matched. Validar_Titulo becomes
            ' the X_LOCALIZADO flag of the row.
            If Not IsNumeric(VL_AReceber) Then
              VL_AReceber = 0
              CD_Cliente_AReceber = 0
              Validar_Titulo = 0
              NR_Parcela_AReceber = 0
            Else
              Validar_Titulo = 1
            End If

            ' Each amount field holds 13 digits with two implied decimals: 11 integer digits, then
            ' 2 decimal digits. Joining them with "." lets Valor_Numerico_Retorno parse them with
            ' the invariant culture, so "00000012345" and "67" give 12345.67.
            Dt_Vencimento = Mid(Linha, 153, 11) + "." + Mid(Linha, 164, 2)
            Dt_Credito = Mid(Linha, 254, 11) + "." + Mid(Linha, 265, 2)
            Dt_AVencer = Mid(Linha, 241, 11) + "." + Mid(Linha, 252, 2)
            ' These four use "," because they are summed with CDbl, which reads the comma as
            ' decimal separator under a comma-decimal culture.
            VL_Credito_ContaCorrente = Mid(Linha, 267, 11) + "," + Mid(Linha, 278, 2)
            VL_Desconto = Mid(Linha, 280, 11) + "," + Mid(Linha, 291, 2)
            VL_Despesas = Mid(Linha, 176, 11) + "," + Mid(Linha, 187, 2)
            VL_Acrescimo_Baixado = Mid(Linha, 189, 11) + "," + Mid(Linha, 200, 2)

            ' The net credit plus discount is stored back as a string. For example, 100,00 plus
            ' 5,00 gives "105". The comma is then swapped for a dot, so the invariant parse of the
            ' insert accepts it.
            VL_Credito_ContaCorrente = CDbl(VL_Credito_ContaCorrente) + CDbl(VL_Desconto)
            VL_Credito_ContaCorrente = Replace(VL_Credito_ContaCorrente, ",", ".")
            VL_Desconto = Replace(VL_Desconto, ",", ".")

            ' Expenses and the added charge are summed the same way. The dot conversion is needed
            ' because Valor_Numerico_Retorno does not accept a comma.
            VL_Despesas = CDbl(VL_Despesas) + CDbl(VL_Acrescimo_Baixado)
            VL_Despesas = Replace(VL_Despesas, ",", ".")
            VL_Acrescimo_Baixado = Replace(VL_Acrescimo_Baixado, ",", ".")

            If CDbl(Dt_Credito) > 0 Then
              Dt_Credito = Dt_Vencimento
            End If

            If Not IsNumeric(NR_Nota_Fatura) Then
              NR_Nota_Fatura = 0
            End If

            ' The label is only set here, so once one grouped title appears in the file it stays
            ' "Sim" for the rest of this import.
            If X_Boleto_Agrupado_CR = 1 Then
              lbl_Boleto_Agrupado.Text = "Sim"
            End If

            If Not IsNumeric(VL_AReceber_Original) Then
              VL_AReceber_Original = "0"
            End If

            ' Unless X_Lancar_Tarfica_Desconto is set, no expense value is recorded for the title.
            If Not X_Lancar_Tarfica_Desconto Then
              VL_Despesas = 0
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(Linha, 117, 10) & " ]"
            System.Windows.Forms.Application.DoEvents()

            '------------------------------------------------------------------------------  
            ' Inserindo Dados Tabela Temporária.
            '------------------------------------------------------------------------------  
            Dim Cmd_Retorno As New ADODB.Command
            Cmd_Retorno.ActiveConnection = CnBanco
            Cmd_Retorno.CommandType = CommandTypeEnum.adCmdText
            Cmd_Retorno.CommandText = "INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO " & _
            "(    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO," & _
            "                  CD_LANCAMENTO," & _
            "          X_BOLETO_AGRUPADO," & _
            "            NR_PARCELA," & _
            "         CD_NOTA_FATURAMENTO," & _
            "                     CD_CLIENTE," & _
            "          CD_USUARIO," & _
            "             CD_RETORNO_BANCO," & _
            "              NR_DOCUMENTO,  " & _
                                                             "                                                              DS_IDENTIFICACAO_TITULO," & _
            "          NR_NOSSO_NUMERO," & _
            "                DT_VENCIMENTO, " & _
                                                                                                             "                                                                              DT_CREDITO," & _
                                                                                                                                                                                             "                                 VL_DESPESAS," & _
            "         VL_TITULO," & _
            "         VL_PAGO," & _
            "             VL_DESCONTO," & _
            "         VL_JURO," & _
            "          VL_SALDO," & _
                               "                                  X_LOCALIZADO," & _
                                                                                    "           DS_IDENTIFICACAO_OCORRENCIA," & _
                                                                                                                                  "           DS_MOTIVO_OCORRENCIA_HUM," & _
                                                                                                                                                                       "           DS_MOTIVO_OCORRENCIA_DOIS," & _
                                                                                                                                                                                                               "           DS_MOTIVO_OCORRENCIA_TRES," & _
                                                                                                                                                                                                                                                     "           DS_MOTIVO_OCORRENCIA_QUATRO," & _
                                                                                                                                                                                                                                                                                           "           DS_MOTIVO_OCORRENCIA_CINCO)" & _
            "VALUES                                         (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, CONVERT(DATETIME, ?, 102), CONVERT(DATETIME, ?, 102), ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"

            ' The parameters bind by position, so this Append order must match the column list.
            ' The values go in this order: original amount, launch, grouped flag, installment,
            ' invoice, client and user. Then come the occurrence code, the document number from
            ' columns 117 to 124, the title id and the bank number, and after those the two dates,
            ' expenses, and the four amounts from columns 153, 254, 241 and 267. Last come the
            ' balance, the found flag and the texts.
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adDouble, CDbl(VL_AReceber_Original))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adBigInt, CLng(CD_LancamentoAReceber))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adBigInt, CLng(X_Boleto_Agrupado_CR))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adBigInt, CLng(NR_Parcela_AReceber))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adBigInt, CLng(NR_Nota_Fatura))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adBigInt, CLng(CD_Cliente_AReceber))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adBigInt, CLng(Codigo_Usuario))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adBigInt, CLng(Mid(Linha, 109, 2)))
            ' A blank document number becomes "0" so CLng does not throw.
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adBigInt, CLng(IIf(Trim(Mid(Linha, 117, 8)) <> "", Mid(Linha, 117, 8), "0")))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adVarChar, Mid(Linha, 127, 20))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adVarChar, Mid(Linha, 63, 10))
            ' Dates are sent as year, month and day concatenated for CONVERT style 102. A year of
            ' "00" passes Nothing, which the helper turns into a database null.
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adVarChar, IIf(Trim(CStr(AA_Credito)) <> "00", AA_Credito + MM_Credito + DD_Credito, Nothing))
            ' The occurrence date also becomes null when its year is blank.
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adVarChar, IIf(Trim(CStr(AA_Ocorrencia)) <> "00" And Trim(CStr(AA_Ocorrencia)) <> "", AA_Ocorrencia + MM_Ocorrencia + DD_Ocorrencia, Nothing))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adDouble, Valor_Numerico_Retorno(VL_Despesas))
            ' Positionally this goes to VL_TITULO, the next to VL_PAGO, then VL_DESCONTO, and the
            ' credit plus discount sum to VL_JURO.
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adDouble, Valor_Numerico_Retorno(Dt_Vencimento))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adDouble, Valor_Numerico_Retorno(Dt_Credito))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adDouble, Valor_Numerico_Retorno(Dt_AVencer))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adDouble, Valor_Numerico_Retorno(VL_Credito_ContaCorrente))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adDouble, CDbl(VL_AReceber))
            ' Stored as the text "1" or "0".
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adVarChar, CStr(Validar_Titulo))
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adVarChar, Ds_Ocorrencia)
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adVarChar, Ds_Motivo)
            ' The four secondary reason texts are always empty strings on this path. The helper
            ' gives them size 1, not null.
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adVarChar, CD_Instrucao_Rejeitada_Secundaria)
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adVarChar, CD_Instrucao_Rejeitada_Terceira)
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adVarChar, CD_Instrucao_Rejeitada_Quarta)
            Adiciona_Parametro_Retorno(Cmd_Retorno, DataTypeEnum.adVarChar, CD_Instrucao_Rejeitada_Quinta)

            Cmd_Retorno.Execute()
            '------------------------------------------------------------------------------  
          End If

          ' ReadLine returns Nothing at end of file, which ends the loop. The cursor reset and
          ' DoEvents keep the form responsive between lines.
          Linha = arquivoRetorno.ReadLine()
          ' Removendo mouse em modo de espera
          Me.Cursor = Cursors.Default
          System.Windows.Forms.Application.DoEvents()

        Loop

        ' The grid is reloaded only after every line has been inserted and the reader closed.
        arquivoRetorno.Close()
        Carrega_Grid()
        Rst_Titulos_Receber = Nothing
        frm_Principal.st_Status.Text = "Pronto."


      Catch ex As Exception
        arquivoRetorno.Close()

        ' Removendo mouse em modo de espera
        Me.Cursor = Cursors.Default

        Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

      End Try

    End Sub

    ''' <summary>
    ''' Appends one positional input parameter to Cmd. For adVarChar the size is the text length, at
    ''' least 1, because ADO needs a size for variable-length text. "ABC" gives size 3, and Nothing
    ''' gives size 1 with a DBNull value. Other types keep size 0 and take their value as given.
    ''' </summary>
    Private Sub Adiciona_Parametro_Retorno(ByVal Cmd As ADODB.Command, ByVal Tipo As DataTypeEnum, ByVal Valor As Object)
      Dim Tamanho As Integer = 0
      If Tipo = DataTypeEnum.adVarChar Then
        Tamanho = Math.Max(1, Len(If(Valor Is Nothing, "", CStr(Valor))))
      End If
      Cmd.Parameters.Append(Cmd.CreateParameter("", Tipo, ParameterDirectionEnum.adParamInput, Tamanho, If(Valor Is Nothing, DBNull.Value, Valor)))
    End Sub

    ''' <summary>
    ''' Parses with the invariant culture and NumberStyles.Float, which allows a sign, a dot decimal
    ''' point and an exponent but no thousands separators. So "12345.67" gives 12345.67, and a
    ''' comma-decimal string throws FormatException, which the import's Catch handles.
    ''' </summary>
    Private Function Valor_Numerico_Retorno(ByVal Valor As String) As Double
      Return Double.Parse(Valor, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region


End Class
