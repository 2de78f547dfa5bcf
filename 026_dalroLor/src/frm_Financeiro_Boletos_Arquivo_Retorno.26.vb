' Imports a bank return file in the 400-column CNAB layout and stages each detail record into
' DBO.TMP_FINANCEIRO_BOLETOS_RETORNO for the current user, then refreshes the form's grid. The
' method first validates the agreement code in txt_Convenio. It then reads the agreement's date
' option, bank code and carteira through Busca_Campo_Tabela, and clears this user's earlier staged
' rows before reading any record. Each line then takes a fixed path: header lines starting with
' "02" are checked against the agreement's bank, and lines starting with "1" are cut by column
' position, matched to a receivable installment by launch and installment number or by nosso
' número, and inserted with amounts rewritten as decimal-point text. Class-level fields
' X_Boleto_Agrupado_CR, Cod_Banco_Arquivo and X_Lancar_Tarfica_Desconto are shared with the rest
' of the partial class, and Carrega_Grid runs only after the whole file has been staged.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Math
Imports Mivorio.Empresarial.Entities.TBL
Imports System.IO
Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits Form


#Region "Leitor de Retorno BluCredi/Sicoob/Bradesco"
    ''' <summary>
    ''' Column positions come from Mid, which is 1-based, so Mid(Registro, 77, 3) covers columns 77
    ''' to 79. An exception inside the loop stops the import, and rows already inserted stay in the
    ''' temporary table, because each insert runs on its own on CnBanco with no transaction in this
    ''' method.
    ''' </summary>
    Private Sub Ler_Retorno_BluCredi_Sicoob_Correspondente_Bradesco(ByVal Ds_Arquivo As String)
        ' Set to 1 when the current detail line found an installment with a numeric balance,
        ' otherwise 0; the value is written to X_LOCALIZADO as '1' or '0'.
        Dim Sts_StatusProcesso As Long = 0
        'Variaveis CNAB400
        Dim Dt_Liquidacao_Titulo_Arquivo As String
        ' The three _Arquivo pairs feed DT_CREDITO; they start at columns 176–181 and are replaced
        ' from another range when the first pair is "00".
        Dim Dt_Vencimento_Titulo_Arquivo As String
        Dim Dt_Credito_Titulo_Arquivo As String
        'Variaveis de Localização de Parcela
        Dim CD_LANCAMENTO_Parcela As String = ""
        ' Reset to empty at the top of every loop pass, so a nota found for one line never carries
        ' over to the next, and turned into 0 before the insert when not numeric.
        Dim CD_NOTA_FATURAMENTO_NF As String = ""
        Dim Cd_Cliente_Parcela As String = ""
        Dim Nr_Parcela_Arquivo As String = ""
        Dim Vl_Saldo_Parcela As String = ""
        Dim CD_Retorno_Ocorrencia As String = ""
        Dim Vl_Saldo_Parcela_Original_Titulo_Agrupado As String = ""
        ' Written to VL_DESPESAS; forced to 0 when X_Lancar_Tarfica_Desconto is False.
        Dim TARIFA_DESCONTAR As String = ""

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        ' DoEvents after each status message lets the status bar repaint between blocking calls on
        ' the UI thread.
        Application.DoEvents()

        ' Only a numeric agreement code passes, because txt_Convenio.Text is joined unquoted into
        ' every WHERE clause used below.
        If Not IsNumeric(txt_Convenio.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' When Verifica_ErrorProvider reports a pending error on this form, including the one just
        ' set for the agreement, the import stops before the file is opened.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        Dim Tipo_Data_Baixa_Titulo_Arquivo_Retorno As Long
        Dim Arquivo As StreamReader
        Dim Registro As String

        ' File.OpenText reads the file as UTF-8 text; every early Exit Sub below closes this
        ' reader before leaving.
        Arquivo = File.OpenText(Ds_Arquivo)

        ' The first line is read here so its length can be checked; the loop then processes this
        ' same line again as the header.
        Registro = Arquivo.ReadLine

        ' Only the first line's length is checked. Len of Nothing is 0, so an empty file also
        ' shows this message.
        If Len(Registro) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" & vbCrLf & "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbCrLf & "Não foi Possível Importar o Arquivo Retorno.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Arquivo.Close()
            Arquivo = Nothing
            ' Focus returns to the agreement box so the user can pick another agreement and retry.
            txt_Convenio.Focus()
            Exit Sub
        End If

        'Variaveis CNAB400
        Dim Dt_Liquidacao_Titulo As String = ""
        ' Dt_Liquidacao_Titulo, Dt_Vencimento_Titulo and Dt_Credito_Titulo hold columns 147–148,
        ' 149–150 and 151–152 and feed DT_VENCIMENTO.
        Dim Dt_Vencimento_Titulo As String = ""
        Dim Dt_Credito_Titulo As String = ""

        ' One recordset is reused for every detail line; it is closed at the end of each pass so
        ' Abrir_RecordSet can open it again.
        Dim Rst_Parcela_Titulo As New Recordset
        Dim SQL_Parcela_Titulo As String
        ' None of the five motive descriptions is assigned anywhere in this method, so each insert
        ' writes empty strings to the five DS_MOTIVO_OCORRENCIA columns.
        Dim Ds_Motivo_Ocorrencia_Hum As String = ""
        Dim Ds_Motivo_Ocorrencia_Dois As String = ""
        Dim Ds_Motivo_Ocorrencia_Tres As String = ""
        Dim Ds_Motivo_Ocorrencia_Quatro As String = ""
        Dim Ds_Motivo_Ocorrencia_Cinco As String = ""

        ' Holds the trimmed nosso número text, cut by the same carteira and column 105 rules as
        ' the lookup, or "0" when that range is blank.
        Dim Nr_Nosso_Numero As String = ""
        Dim Vl_Titulo_Arquivo As String = ""
        ' These amounts are built as text with a comma before the last two digits, so the CDbl
        ' calls below rely on the current culture using the comma as decimal separator.
        Dim Vl_Pago_Parcela_Sicoob As String = ""
        Dim Vl_Desconto_Sicoob As String = ""
        Dim Vl_Juros_Sicoob As String = ""
        Dim Vl_Multa_Sicoob As String = ""

        'Instancia Classe Arquivos
        Dim Conexao_Bd_Academia As New jalneMex.Conexao
        ' The connection object is filled with the user, period, state, the main form's
        ' connection, credentials, database and server names and UI elements; in this method it is
        ' used only to construct Boleto.
        Conexao_Bd_Academia.Ds_Usuario = frm_Principal.st_Usuario.Text          '- Passar o Login do Usurio, para carregar os dados do Form Conexao_Bd
        Conexao_Bd_Academia.Ds_Periodo = frm_Principal.st_Periodo.Text          'Period Schedule
        Conexao_Bd_Academia.Ds_UF = frm_Principal.st_UF.Text
        '//Globais//
        Conexao_Bd_Academia.st_Status_Principal = frm_Principal.st_Status
        Conexao_Bd_Academia.Tag_Exportacao = ""
        Conexao_Bd_Academia.frm_Pai_Principal = frm_Principal
        Conexao_Bd_Academia.CnBanco_Principal = CnBanco
        Conexao_Bd_Academia.Codigo_Empresa_Principal = Codigo_Empresa
        Conexao_Bd_Academia.Codigo_Filial_Principal = Codigo_Filial
        Conexao_Bd_Academia.Codigo_Usuario_Principal = Codigo_Usuario
        Conexao_Bd_Academia.ErrorProvider_Principal = frm_Principal.ErrorProvider
        Conexao_Bd_Academia.img_Menus_Principal = frm_Principal.img_Menus
        Conexao_Bd_Academia.sta_Menu_Principal = frm_Principal.sta_Menu
        Conexao_Bd_Academia.Loading_Principal = frm_Principal.Loading
        Conexao_Bd_Academia.User_DB_Principal = User_DB
        Conexao_Bd_Academia.Senha_DB_Principal = Senha_DB
        '//Server BD_Server//
        Conexao_Bd_Academia.Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
        Conexao_Bd_Academia.Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
        '//Server BD_Server//
        Conexao_Bd_Academia.frm_Chamou_Principal = frm_Chamou
        '//Globais//
        'Fim da Instancia

        'Instancia Classe Boleto
        Dim Boleto As New jalneMex.Boleto(Conexao_Bd_Academia)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        ' Val turns the looked-up NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO into a number, so an empty
        ' or non-numeric value becomes 0. Only the value 2 changes behaviour below: it picks
        ' columns 296–301 instead of 111–116 when the date at 176–181 starts with "00".
        Application.DoEvents()

        'Carregar Tipo_Data_Baixa_Titulo_Arquivo_Retorno Baixa do Título Conforme Configuração do Convênio
        Tipo_Data_Baixa_Titulo_Arquivo_Retorno = Val(Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name,
                                                                    Name,
                                                                    "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO",
                                                                    "SEL_FINANCEIRO_BOLETOS_CONVENIOS",
                                                                    "CD_CONVENIO = " & txt_Convenio.Text,
                                                                    "",
                                                                    ""))

        'Carregar Código Bacen do Convênio
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()
        ' NR_BANCO is compared as text with header columns 77–79, so it must match character for
        ' character; for example "001" and "1" do not match.
        Dim Nr_Banco_Arquivo_Convenio As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name,
                                                                     Name,
                                                                     "NR_BANCO",
                                                                     "SEL_FINANCEIRO_BOLETOS_CONVENIOS",
                                                                     "CD_CONVENIO = " & txt_Convenio.Text,
                                                                     "",
                                                                     "")

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira do Convênio."
        Application.DoEvents()
        ' CD_CARTEIRA chooses where the nosso número sits when column 105 is blank: carteira 1
        ' uses columns 71–78, carteira 9 uses 71–82, and any other value uses 63–73.
        Dim Nr_Carteira_Arquivo_Convenio As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name,
                                                                        Name,
                                                                        "CD_CARTEIRA",
                                                                        "SEL_FINANCEIRO_BOLETOS_CONVENIOS",
                                                                         "CD_CONVENIO = " & txt_Convenio.Text,
                                                                         "",
                                                                         "")

        ' A non-numeric bank code stops the import before the temporary table is touched; the
        ' reader is closed first.
        If Not IsNumeric(Nr_Banco_Arquivo_Convenio) Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Arquivo.Close()
            txt_Convenio.Focus()
            Exit Sub
        End If

        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            ' Only this user's staged rows are deleted, so other users' rows in the same table are
            ' kept. The delete runs before the header check, so a later bank mismatch leaves this
            ' user's staging empty.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)
            ' The loop ends when ReadLine returns Nothing at end of file. Lines starting with
            ' neither "02" nor "1", such as trailers, are read and skipped.
            While Not Registro Is Nothing
                ' The class field X_Boleto_Agrupado_CR and the nota code are reset for every line,
                ' so a grouped flag from one detail line cannot leak into the next.
                Me.Cursor = Cursors.WaitCursor

                'Limpa Variavel NF
                CD_NOTA_FATURAMENTO_NF = ""

                'Limpar Variaveis Boleto Agrupado
                X_Boleto_Agrupado_CR = 0

                ' Header line: columns 77–79 hold the bank code. Cod_Banco_Arquivo is a class
                ' field, so the code from the last header read stays available to the rest of the
                ' form.
                If Mid(Registro, 1, 2) = "02" Then
                    Cod_Banco_Arquivo = Mid(Registro, 77, 3)
                    If Cod_Banco_Arquivo <> Nr_Banco_Arquivo_Convenio Then
                        ' The text from header columns 80–94 is shown under the label for the
                        ' file's bank. A mismatch closes the file and leaves without staging more
                        ' rows or loading the grid.
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbCrLf & vbCrLf & "Banco do Arquivo Retorno: " & Mid(Registro, 80, 15), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Arquivo.Close()
                        Me.Cursor = Cursors.Default
                        txt_Convenio.Focus()
                        Exit Sub
                    End If
                End If

                ' Detail line. Every position below is a fixed CNAB400 column. If a line is
                ' shorter than a position, Mid returns an empty or shorter string rather than
                ' raising.
                If Mid(Registro, 1, 1) = "1" Then
                    'Armazenando Variaveis que serao usadas no tratamento
                    Dt_Liquidacao_Titulo = Mid(Registro, 147, 2)
                    Dt_Vencimento_Titulo = Mid(Registro, 149, 2)
                    Dt_Credito_Titulo = Mid(Registro, 151, 2)

                    ' Columns 176–181 are read as three two-character pairs. When the first pair
                    ' is "00", all three pairs are taken from another range chosen by the
                    ' agreement's date option.
                    Dt_Liquidacao_Titulo_Arquivo = Mid(Registro, 176, 2)
                    Dt_Vencimento_Titulo_Arquivo = Mid(Registro, 178, 2)
                    Dt_Credito_Titulo_Arquivo = Mid(Registro, 180, 2)

                    ' With option 2 and "00" at columns 176–177, the pairs come from 296–297,
                    ' 298–299 and 300–301. With any other option they come from 111–112, 113–114
                    ' and 115–116.
                    If Dt_Liquidacao_Titulo_Arquivo = "00" Then
                        If Tipo_Data_Baixa_Titulo_Arquivo_Retorno = 2 Then
                            Dt_Liquidacao_Titulo_Arquivo = Mid(Registro, 296, 2)
                            Dt_Vencimento_Titulo_Arquivo = Mid(Registro, 298, 2)
                            Dt_Credito_Titulo_Arquivo = Mid(Registro, 300, 2)
                        Else
                            Dt_Liquidacao_Titulo_Arquivo = Mid(Registro, 111, 2)
                            Dt_Vencimento_Titulo_Arquivo = Mid(Registro, 113, 2)
                            Dt_Credito_Titulo_Arquivo = Mid(Registro, 115, 2)
                        End If
                    End If

                    ' "CR" at columns 38–39 marks a line whose columns 40–45 and 46–51 carry the
                    ' launch code and installment number directly. Otherwise both stay blank and
                    ' the lookup goes by nosso número.
                    If Mid(Registro, 38, 2) = "CR" Then
                        CD_LANCAMENTO_Parcela = Mid(Registro, 40, 6)
                        Nr_Parcela_Arquivo = Mid(Registro, 46, 6)
                    Else
                        ' Blank values fail the IsNumeric test in the lookup, which sends the
                        ' query to the nosso número branch.
                        CD_LANCAMENTO_Parcela = ""
                        Nr_Parcela_Arquivo = ""
                    End If

                    ' The two-character occurrence code at columns 109–110 is translated by
                    ' Boleto.Get_Ocorrencia_Sicoob and stored as DS_IDENTIFICACAO_OCORRENCIA; the
                    ' raw code is stored separately as a number in CD_RETORNO_BANCO.
                    CD_Retorno_Ocorrencia = Boleto.Get_Ocorrencia_Sicoob(Mid(Registro, 109, 2))

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & CD_LANCAMENTO_Parcela & " ]"
                    Application.DoEvents()

                    ' A client-side cursor is set so that RecordCount returns the real number of
                    ' matched rows after the query opens.
                    With Rst_Parcela_Titulo
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        'Busca Cliente e Vl_Saldo_Parcela da Parcela
                        If IsNumeric(CD_LANCAMENTO_Parcela) And IsNumeric(Nr_Parcela_Arquivo) Then
                            'Tratamento por Codigo do Titulo
                            SQL_Parcela_Titulo = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                                 "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                                 "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                                 "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & CD_LANCAMENTO_Parcela & ") AND " & _
                                                 "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = " & Nr_Parcela_Arquivo & ") AND " & _
                                                 "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                        Else
                            'Verificar a Carteira do Convênio
                            If Trim(Mid(Registro, 105, 1)) = "" Then
                                'Obter Nosso Numero e identificar na Carteira Buscar pelos 7 + 1 DV ou 10 + 1 DV
                                Select Case Nr_Carteira_Arquivo_Convenio
                                    'Regaistrada Caixa Econômica
                                    Case 1
                                        'Buscar Pelos 7 Número + 1 DV
                                        SQL_Parcela_Titulo = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                                             "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                                             "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(Not IsNumeric(Mid(Registro, 71, 8)), 0, Mid(Registro, 71, 8)) & ") AND " & _
                                                             "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                                    ' Carteira 9 compares against columns 71–82. As in every nosso
                                    ' número branch, a non-numeric slice is replaced by 0, so the
                                    ' query then looks for NR_NOSSO_NUMERO = 0.
                                    Case 9
                                        'Buscar Pelos 10 + 1 DV
                                        SQL_Parcela_Titulo = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                                             "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                                             "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(Not IsNumeric(Mid(Registro, 71, 12)), 0, Mid(Registro, 71, 12)) & ") AND " & _
                                                             "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                                    ' Any other carteira, and also the branch below when column
                                    ' 105 is not blank, search by columns 63–73. The slice is sent
                                    ' unquoted as a numeric literal, and every query is limited to
                                    ' the typed agreement.
                                    Case Else
                                        'Buscar Pelo NN como é
                                        SQL_Parcela_Titulo = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                                             "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                                             "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(Not IsNumeric(Mid(Registro, 63, 11)), 0, Mid(Registro, 63, 11)) & ") AND " & _
                                                             "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                                End Select
                            Else
                                'Buscar Pelo NN como é
                                SQL_Parcela_Titulo = "SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " & _
                                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " & _
                                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " & _
                                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " & _
                                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " & _
                                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " & _
                                                     "FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " & _
                                                     "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " & _
                                                     "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(Not IsNumeric(Mid(Registro, 63, 11)), 0, Mid(Registro, 63, 11)) & ") AND " & _
                                                     "(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & txt_Convenio.Text & ")"
                            End If
                        End If

                        ' Each line builds its own query before this call, so the SQL text can be
                        ' cleared right after opening.
                        Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Name, 0, Rst_Parcela_Titulo, SQL_Parcela_Titulo)
                        SQL_Parcela_Titulo = String.Empty

                        'Carrega Nr Nosso Numero e Nr da Parcela
                        If .RecordCount > 0 Then
                            ' When several rows match, only the first row's values are used. The
                            ' launch and installment numbers from the file are replaced by the
                            ' database values for the insert.
                            CD_LANCAMENTO_Parcela = .Fields("CD_LANCAMENTO").Value
                            If Not IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) Then
                                CD_NOTA_FATURAMENTO_NF = .Fields("CD_NOTA_FATURAMENTO").Value
                            End If
                            Cd_Cliente_Parcela = .Fields("CD_CLIENTE").Value
                            ' A NULL original grouped value becomes "0", so the later CDbl
                            ' conversion succeeds.
                            Vl_Saldo_Parcela_Original_Titulo_Agrupado = If(IsDBNull(.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), "0", .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)
                            Vl_Saldo_Parcela = .Fields("VL_SALDO").Value
                            Nr_Parcela_Arquivo = .Fields("NR_PARCELA").Value
                            ' A true X_BOLETO_AGRUPADO sets the class flag to 1. That flag is
                            ' inserted as X_BOLETO_AGRUPADO and also switches lbl_Boleto_Agrupado
                            ' to "Sim".
                            If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                X_Boleto_Agrupado_CR = 1
                            End If
                        Else
                            ' No match: the balance and grouped value are emptied so the IsNumeric
                            ' test below marks the line as not located. Launch and installment
                            ' become 0 so the insert still has numeric values.
                            Vl_Saldo_Parcela = ""
                            Vl_Saldo_Parcela_Original_Titulo_Agrupado = ""
                            CD_LANCAMENTO_Parcela = 0
                            Nr_Parcela_Arquivo = 0
                        End If
                        .Close()
                    End With

                    ' Whether a line counts as located depends only on the balance. A numeric
                    ' VL_SALDO gives status 1; otherwise balance, client and installment are
                    ' zeroed and status 0 is written.
                    If Not IsNumeric(Vl_Saldo_Parcela) Then
                        Vl_Saldo_Parcela = 0
                        Cd_Cliente_Parcela = 0
                        Sts_StatusProcesso = 0
                        Nr_Parcela_Arquivo = 0
                    Else
                        Sts_StatusProcesso = 1
                    End If

                    ' The stored nosso número is cut by the same carteira and column 105 rules as
                    ' the lookup, but it stays as trimmed text instead of being forced to a
                    ' number.
                    If Trim(Mid(Registro, 105, 1)) = "" Then
                        Select Case Nr_Carteira_Arquivo_Convenio
                            Case 1
                                'Buscar Pelos 7 Número + 1 DV
                                If Trim(Mid(Registro, 71, 8)) <> "" Then
                                    Nr_Nosso_Numero = Trim(Mid(Registro, 71, 8))
                                Else
                                    ' A blank range stores 0; since Nr_Nosso_Numero is a String,
                                    ' it holds "0".
                                    Nr_Nosso_Numero = 0
                                End If
                            Case 9
                                'Buscar Pelos 10 + 1 DV
                                If Trim(Mid(Registro, 71, 12)) <> "" Then
                                    Nr_Nosso_Numero = Trim(Mid(Registro, 71, 12))
                                Else
                                    Nr_Nosso_Numero = 0
                                End If
                            Case Else
                                'Buscar Pelo NN como é
                                If Trim(Mid(Registro, 63, 11)) <> "" Then
                                    Nr_Nosso_Numero = Trim(Mid(Registro, 63, 11))
                                Else
                                    Nr_Nosso_Numero = 0
                                End If
                        End Select
                    Else
                        If Trim(Mid(Registro, 63, 11)) <> "" Then
                            Nr_Nosso_Numero = Trim(Mid(Registro, 63, 11))
                        Else
                            Nr_Nosso_Numero = 0
                        End If
                    End If

                    ' Face value at columns 153–165 has two implied decimals: "00000001500" & ","
                    ' & "25" gives "00000001500,25", which CDbl reads as 1500.25.
                    Vl_Titulo_Arquivo = Mid(Registro, 153, 11) & "," & Mid(Registro, 164, 2)
                    ' The paid amount comes from columns 254–266 and the discount from 241–253,
                    ' built the same way.
                    Vl_Pago_Parcela_Sicoob = Mid(Registro, 254, 11) & "," & Mid(Registro, 265, 2)
                    Vl_Desconto_Sicoob = Mid(Registro, 241, 11) & "," & Mid(Registro, 252, 2)

                    'Carrega Valores Sicoob
                    Vl_Juros_Sicoob = Mid(Registro, 267, 11) & "," & Mid(Registro, 278, 2)
                    ' Interest at 267–279 and fine at 280–292 are added together below, so VL_JURO
                    ' holds both; for example 10,50 interest plus 2,00 fine is stored as 12.5.
                    Vl_Multa_Sicoob = Mid(Registro, 280, 11) & "," & Mid(Registro, 291, 2)

                    ' The tariff at columns 189–201 uses the same eleven-plus-two digit format.
                    TARIFA_DESCONTAR = Mid(Registro, 189, 11) & "," & Mid(Registro, 200, 2)
                    Vl_Juros_Sicoob = CStr(CDbl(Vl_Juros_Sicoob) + CDbl(Vl_Multa_Sicoob))
                    ' When the file reports any paid amount, the staged paid value is replaced by
                    ' the face value from columns 153–165; a zero paid amount stays zero.
                    If CDbl(Vl_Pago_Parcela_Sicoob) > 0 Then
                        Vl_Pago_Parcela_Sicoob = Vl_Titulo_Arquivo
                    End If

                    ' A missing or non-numeric nota is written as 0, so its unquoted value in the
                    ' insert is numeric.
                    If Not IsNumeric(CD_NOTA_FATURAMENTO_NF) Then
                        CD_NOTA_FATURAMENTO_NF = 0
                    End If

                    ' The label is set to "Sim" here and never cleared in this method, so one
                    ' grouped line in the file is enough to show it.
                    If X_Boleto_Agrupado_CR = 1 Then
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If Not IsNumeric(Vl_Saldo_Parcela_Original_Titulo_Agrupado) Then
                        Vl_Saldo_Parcela_Original_Titulo_Agrupado = "0"
                    End If

                    If X_Lancar_Tarfica_Desconto = False Then
                        TARIFA_DESCONTAR = 0
                    End If

                    ' Columns 117–124 carry the document number shown in the status bar and
                    ' stored, digits only, in NR_DOCUMENTO.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(Registro, 117, 8) & " ]"
                    ' CLng on columns 109–110 in the insert raises for a non-numeric occurrence
                    ' code. That jumps to the Catch and ends the import, leaving the rows staged
                    ' so far in place.
                    Application.DoEvents()
                    ' Amounts pass through CDbl and then have the comma replaced with a point, so
                    ' 1500,25 is written as 1500.25. Text values double their single quotes to
                    ' stay inside their literals. NR_DOCUMENTO keeps only the digits of columns
                    ' 117–124, so "12-34/5 " becomes 12345, and a blank range becomes 0. Each date
                    ' joins its three pairs in reverse column order and is wrapped in CONVERT
                    ' style 102, or becomes NULL when its last pair is "00".
                    CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (" & _
                                    "    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO," & _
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
                                    "VALUES                                         (" & Replace(CDbl(Vl_Saldo_Parcela_Original_Titulo_Agrupado), ",", ".") & ", " & _
                                                                                    CD_LANCAMENTO_Parcela & ", " & _
                                                                                    X_Boleto_Agrupado_CR & ", " & _
                                                                                    Nr_Parcela_Arquivo & ", " & _
                                                                                    CD_NOTA_FATURAMENTO_NF & ", " & _
                                                                                    Cd_Cliente_Parcela & ", " & _
                                                                                    Codigo_Usuario & ", " & _
                                                                                    CLng(Mid(Registro, 109, 2)) & ", " & _
                                                                                    IIf(Trim(Mid(Registro, 117, 8)) = "", 0, String.Join(Nothing, Regex.Split(Mid(Registro, 117, 8), "[^\d]"))) & ", '" & _
                                                                                    Replace(Mid(Registro, 127, 20), "'", "''") & "', '" & _
                                                                                    Replace(Nr_Nosso_Numero, "'", "''") & "', " & _
                                                                                    IIf(Trim(Dt_Credito_Titulo) <> "00", " CONVERT(DATETIME, '" & Replace(Dt_Credito_Titulo & Dt_Vencimento_Titulo & Dt_Liquidacao_Titulo, "'", "''") & "', 102), ", "NULL,") & _
                                                                                    IIf(Trim(Dt_Credito_Titulo_Arquivo) <> "00", " CONVERT(DATETIME, '" & Replace(Dt_Credito_Titulo_Arquivo & Dt_Vencimento_Titulo_Arquivo & Dt_Liquidacao_Titulo_Arquivo, "'", "''") & "', 102), ", "NULL,") & _
                                                                                    Replace(CDbl(TARIFA_DESCONTAR), ",", ".") & ", " & _
                                                                                    Replace(CDbl(Vl_Titulo_Arquivo), ",", ".") & ", " & _
                                                                                    Replace(CDbl(Vl_Pago_Parcela_Sicoob), ",", ".") & ", " & _
                                                                                    Replace(CDbl(Vl_Desconto_Sicoob), ",", ".") & ", " & _
                                                                                    Replace(CDbl(Vl_Juros_Sicoob), ",", ".") & ", " & _
                                                                                    Replace(CDbl(Vl_Saldo_Parcela), ",", ".") & ", '" & _
                                                                                    Sts_StatusProcesso & "', '" & _
                                                                                    Replace(CD_Retorno_Ocorrencia, "'", "''") & "', '" & _
                                                                                    Replace(Ds_Motivo_Ocorrencia_Hum, "'", "''") & "', '" & _
                                                                                    Replace(Ds_Motivo_Ocorrencia_Dois, "'", "''") & "', '" & _
                                                                                    Replace(Ds_Motivo_Ocorrencia_Tres, "'", "''") & "', '" & _
                                                                                    Replace(Ds_Motivo_Ocorrencia_Quatro, "'", "''") & "', '" & _
                                                                                    Replace(Ds_Motivo_Ocorrencia_Cinco, "'", "''") & "')")
                End If

                'Recebendo Arquivo
                Registro = Arquivo.ReadLine()

                ' The cursor returns to default after every line and DoEvents runs again, so the
                ' form keeps responding between lines.
                Me.Cursor = Cursors.Default
                Application.DoEvents()
            End While
            ' Reached only when the loop ends at end of file. Carrega_Grid then runs once, after
            ' every detail line of the file has been staged.
            Arquivo.Close()

            'Pode carrega porque já foi montado a movimentação
            Carrega_Grid()

            ' Only the reference is dropped; the recordset was already closed inside the loop.
            Rst_Parcela_Titulo = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On any failure the file is closed, the cursor restored and the message reported with
            ' the method name through Trata_Erros. The grid is not reloaded, and the status bar
            ' keeps its last message.
            Arquivo.Close()
            Me.Cursor = Cursors.Default
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region


End Class
