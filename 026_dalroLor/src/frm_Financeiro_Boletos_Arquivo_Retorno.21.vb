' Imports a CNAB400 bank return file into a per-user staging table and then reloads the form's
' grid. Ler_Retorno_Mercantil first validates the agreement code and checks that the first line is
' at least 400 characters long. It then reads the agreement's bank code, clears the user's staged
' rows and walks the file line by line. A "02" line must carry the agreement's bank code, and each
' "1" line is matched to a receivable installment and inserted with its dates, amounts and
' occurrence texts. Valor_Sql turns the fixed-width amount strings into SQL literals that use a
' dot.
Imports ADODB
Imports jalneMex
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

#Region "Rotinas Gerais"

#Region "READ TXT RETORNO MERCANTIL"

    ''' <summary>
    ''' Reads the return file at Ds_Arquivo using the agreement typed in txt_Convenio. It leaves one
    ''' TMP_FINANCEIRO_BOLETOS_RETORNO row per detail line for the current user, then calls
    ''' Carrega_Grid. Every early exit closes the file before leaving.
    ''' </summary>
    Public Sub Ler_Retorno_Mercantil(ByVal Ds_Arquivo As String)

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
        ' DoEvents lets the status bar repaint before the blocking work that follows; the same
        ' pattern repeats before each lookup below.
        Application.DoEvents()

        '=======================================================================================================================================================================
        '=== COMEÇO VALIDAÇÃO CAMPOS OBRIGATÓRIOS ===============================================================================================================================
        '=======================================================================================================================================================================

        If IsNumeric(Me.txt_Convenio.Text) = False Then
            ' The agreement code is later concatenated straight into SQL filters, so a non-numeric
            ' value is flagged here and stops the import at the check below.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        'Início da Validação do Formulário
        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation +
                                                                                                           MsgBoxStyle.OkOnly, My.Application.Info.Title)
            ' Moves focus to the first control flagged by the error provider so the user lands on
            ' the field to fix.
            Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        '=======================================================================================================================================================================
        '=== COMEÇO PROCESSO IMPORTAÇÃO ARQUIVO RETORNO ========================================================================================================================
        '=======================================================================================================================================================================

        'Leitura do Arquivo Retorno.
        Dim RSArquivoRetorno = System.IO.File.OpenText(Ds_Arquivo)
        ' The first line is the file header; it is kept and processed again as the first pass of
        ' the main loop.
        Dim StringLeitura_Retorno As String = RSArquivoRetorno.ReadLine


        ' On an empty file ReadLine returns Nothing, Len gives 0, and the same CNAB400 message is
        ' shown.
        If Len(StringLeitura_Retorno) < 400 Then
            MsgBox("Layout do Convênio deve ser de CNAB400!" & vbNewLine &
                   "Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio." & vbNewLine &
                   "Não foi Possível Importar o Arquivo Retorno.", vbOKOnly + vbExclamation, My.Application.Info.Title)
            RSArquivoRetorno.Close()
            RSArquivoRetorno = Nothing
            Me.txt_Convenio.Focus()
            Exit Sub
        End If

        'ESTES CAMPOS SÃO PARA PEGAR A DATA DE CREDITO NO DADO DE ARQUIVO 1 POSIÇÃO DE 147 a 152 AAMMDD E NO ARQUIVO DE DATA DE OCORRENCIA
        'O CAMPO É 296 A 301 AAMMDD SO QUE É EM STRING POR ISSO CONVERTI NO COMANDO SQL EM DDMMAA PARA GRAVAR COMO DATE NA TABELA
        Dim Dt_Mov_Crebito_Banco_Dia As String = ""
        Dim Dt_Mov_Crebito_Banco_Mes As String = ""
        Dim Dt_Mov_Crebito_Banco_Ano As String = ""

        'Variável para Guardar Dia, Mês e Ano da Posição 296 a 301 que é a de Ocorrência
        Dim Dt_Mov_Banco_Dia_Ocorr As String = ""
        Dim Dt_Mov_Banco_Mes_Ocorr As String = ""
        Dim Dt_Mov_Banco_Ano_Ocorr As String = ""

        'Tabelas Virtuais.
        Dim RsTemp As New ADODB.Recordset
        Dim stSQL As String
        Dim Cod_Lancamento As String = ""
        Dim CD_NOTA_FATURAMENTO As String = ""
        Dim Cod_Cliente As String = ""
        Dim NR_PARCELA As String = ""

        Dim Vl_Desp_Bancarias As String = ""
        Dim VL_DESCONTO As String = ""
        Dim VL_DESPESAS As String = ""
        Dim VL_PAGO As String = ""
        Dim Vl_Parte1 As String = ""
        Dim Vl_Parte2 As String = ""
        Dim VL_SALDO As String = ""
        Dim Desc_Identificacao_Ocorrencia As String = ""
        Dim Desc_Motivo_Ocorrencia_Hum As String = ""
        Dim Desc_Motivo_Ocorrencia_Dois As String = ""
        Dim Desc_Motivo_Ocorrencia_Tres As String = ""
        Dim Desc_Motivo_Ocorrencia_Quatro As String = ""
        Dim Desc_Motivo_Ocorrencia_Cinco As String = ""
        ' Set to 1 when an installment was matched and its balance was numeric, 0 otherwise;
        ' stored as X_LOCALIZADO.
        Dim X_Titulo_Localizado As Long = 0
        Dim VL_PARCELA_ORIGINAL_TITULO_AGRUPADO As String = ""

        ' Carries the session context (user, period, state, connection, credentials, main form
        ' controls) that the Boleto object below is built with.
        Dim ADOAuxiliar_Boleto_Arquivos As New jalneMex.Conexao
        ADOAuxiliar_Boleto_Arquivos.Ds_Usuario = frm_Principal.st_Usuario.Text
        ADOAuxiliar_Boleto_Arquivos.Ds_Periodo = frm_Principal.st_Periodo.Text
        ADOAuxiliar_Boleto_Arquivos.Ds_UF = frm_Principal.st_UF.Text
        ADOAuxiliar_Boleto_Arquivos.st_Status_Principal = frm_Principal.st_Status
        ADOAuxiliar_Boleto_Arquivos.Tag_Exportacao = ""
        ADOAuxiliar_Boleto_Arquivos.frm_Pai_Principal = frm_Principal
        ADOAuxiliar_Boleto_Arquivos.CnBanco_Principal = ConexaoBd.CnBanco
        ADOAuxiliar_Boleto_Arquivos.Codigo_Empresa_Principal = Codigo_Empresa
        ADOAuxiliar_Boleto_Arquivos.Codigo_Filial_Principal = Codigo_Filial
        ADOAuxiliar_Boleto_Arquivos.Codigo_Usuario_Principal = Codigo_Usuario
        ADOAuxiliar_Boleto_Arquivos.ErrorProvider_Principal = frm_Principal.ErrorProvider
        ADOAuxiliar_Boleto_Arquivos.img_Menus_Principal = frm_Principal.img_Menus
        ADOAuxiliar_Boleto_Arquivos.sta_Menu_Principal = frm_Principal.sta_Menu
        ADOAuxiliar_Boleto_Arquivos.Loading_Principal = frm_Principal.Loading
        ADOAuxiliar_Boleto_Arquivos.User_DB_Principal = ConexaoBd.User_DB
        ADOAuxiliar_Boleto_Arquivos.Senha_DB_Principal = ConexaoBd.Senha_DB
        ADOAuxiliar_Boleto_Arquivos.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
        ADOAuxiliar_Boleto_Arquivos.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
        ADOAuxiliar_Boleto_Arquivos.frm_Chamou_Principal = frm_Chamou

        ' Used only to turn the two-digit occurrence and motive codes from each detail line into
        ' description texts.
        Dim Class_Boleto_Arquivos As New Boleto(ADOAuxiliar_Boleto_Arquivos)

        Dim Tag_Geracao_Arquivo As String  'Armazena Qual a Geração Será Considerada para Leiuara do Arquivo, se Vai Ler pelo Título Ou pelo Nosso Número.
        Dim Tipo_Data_Baixa_Titulo_Arquivo_Retorno As Long 'Armazena Qual Tipo de Data de Baixa do Título a Ser Exportado, Crédito ou Baixa.

        'Pesquisa Tipo Data Baixa Arquivo Retorno, Crédito Baixa
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Data Baixa Título Arquivo Retorno."
        Application.DoEvents()
        ' Val yields 0 for a missing or non-numeric setting, so CLng never fails here.
        Tipo_Data_Baixa_Titulo_Arquivo_Retorno = CLng(Val(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Me.txt_Convenio.Text, "", "")))

        'Pesquisa Código do Banco no Convênio para Validar o Arquivo Retorno.
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Bacen do Convênio."
        Application.DoEvents()
        ' Kept as text and compared as text with the bank code in the header line, so both must
        ' have the same digits; for example "033" and "33" do not match.
        Dim Cod_Banco_Convenio As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BANCO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Me.txt_Convenio.Text, "", "")

        'Pesquisa qual o Tipo do Arquivo Exportado Nosso Número ou Título
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Geração do Arquivo."
        Application.DoEvents()
        Tag_Geracao_Arquivo = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_GERANOSSONUMERO", "SEL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Me.txt_Convenio.Text, "", "")

        ' A non-numeric bank code would make every header line fail the bank check, so the import
        ' stops here and closes the file.
        If IsNumeric(Cod_Banco_Convenio) = False Then
            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            RSArquivoRetorno.Close()
            Me.txt_Convenio.Focus()
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        Try
            'Apaga a Tabela Temporária TMP_FINANCEIRO_BOLETOS_RETORNO Sempre ao Iniciar a Rotina.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            ' Only the current user's staged rows are removed, so each run replaces that user's
            ' previous import without touching other users' rows.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' ReadLine returns Nothing at end of file, which ends the loop; every line is
            ' inspected, but only "1" lines produce rows.
            Do While StringLeitura_Retorno IsNot Nothing

                'Zera Dta Para Validar Exportação.
                CD_NOTA_FATURAMENTO = ""
                ' These three are reset for each line because they are only assigned when a lookup
                ' finds data; without the reset a previous line's invoice or grouped flag would
                ' leak into an unmatched line.
                X_Boleto_Agrupado_CR = 0
                VL_PARCELA_ORIGINAL_TITULO_AGRUPADO = ""

                'No Caso do Mercantil Não Tem Box de Prefixo pois o Prefixo já é Enviado no Nosso Número!

                If Mid(StringLeitura_Retorno, 1, 2) = "02" Then
                    Me.Cod_Banco_Arquivo = Mid(StringLeitura_Retorno, 77, 3)

                    If Cod_Banco_Arquivo <> Cod_Banco_Convenio Then
                        MsgBox("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio." & vbNewLine & vbNewLine &
                               "Banco do Arquivo Retorno: " & Mid(StringLeitura_Retorno, 80, 15), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        ' Leaves the whole import without reaching Carrega_Grid; rows already
                        ' inserted by earlier lines stay in the staging table.
                        RSArquivoRetorno.Close()
                        Me.Cursor = Cursors.Default
                        Me.txt_Convenio.Focus()
                        Exit Sub
                    End If
                End If

                ' Only detail records starting with "1" are staged; header and any other record
                ' types fall through to the next ReadLine.
                If Mid(StringLeitura_Retorno, 1, 1) = "1" Then

                    'CTB SUFIXO DATA DE CREDITO NO ARQUIVO DE RETORNO ===================================================================================
                    Dt_Mov_Crebito_Banco_Ano = (Mid(StringLeitura_Retorno, 147, 2))
                    ' The credit date is read year first from positions 147-152 and later joined
                    ' as day, month, year. Example: "250314" gives year "25", month "03", day
                    ' "14", sent as "14/03/25". The occurrence date at 296-301 is split the same
                    ' way, and a day of "00" stages either date as NULL.
                    Dt_Mov_Crebito_Banco_Mes = (Mid(StringLeitura_Retorno, 149, 2))
                    Dt_Mov_Crebito_Banco_Dia = (Mid(StringLeitura_Retorno, 151, 2))
                    'CTB ===============================================================================================================================

                    'CTB SUFIXO DATA DE Ocorrencia DE RETORNO ===================================================================================
                    Dt_Mov_Banco_Ano_Ocorr = (Mid(StringLeitura_Retorno, 296, 2))
                    Dt_Mov_Banco_Mes_Ocorr = (Mid(StringLeitura_Retorno, 298, 2))
                    Dt_Mov_Banco_Dia_Ocorr = (Mid(StringLeitura_Retorno, 300, 2))
                    'CTB ===============================================================================================================================

                    Cod_Lancamento = Mid(StringLeitura_Retorno, 40, 6)
                    NR_PARCELA = Mid(StringLeitura_Retorno, 46, 6)

                    Desc_Identificacao_Ocorrencia = Class_Boleto_Arquivos.Get_Ocorrencia_Mercantil(Mid(StringLeitura_Retorno, 109, 2))
                    Desc_Motivo_Ocorrencia_Hum = Class_Boleto_Arquivos.Get_Motivo_Ocorrencia_Mercantil(Mid(StringLeitura_Retorno, 378, 2))

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Saldo Título Código [ " & Cod_Lancamento & " ]"
                    Application.DoEvents()

                    ' A non-numeric launch code skips the database lookup entirely and the line is
                    ' staged as not located.
                    If IsNumeric(Cod_Lancamento) = True Then

                        With RsTemp
                            .ActiveConnection = ConexaoBd.CnBanco
                            ' A client-side cursor is needed so RecordCount returns the real row
                            ' count instead of -1, which the test below relies on.
                            .CursorLocation = CursorLocationEnum.adUseClient


                            ' The first condition is already true in this branch, so the choice
                            ' depends on NR_PARCELA. A numeric installment searches by launch code
                            ' and installment; otherwise the search uses NR_NOSSO_NUMERO from
                            ' positions 67-76, or a literal NULL when that slice is not numeric.
                            If IsNumeric(Cod_Lancamento) = True And IsNumeric(NR_PARCELA) = True Then

                                stSQL = "SELECT " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                                             "FROM " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                                             "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = " & Cod_Lancamento & ")" &
                                              " AND (NR_PARCELA = " & NR_PARCELA & ") AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & Me.txt_Convenio.Text & ")"
                            Else

                                stSQL = "SELECT " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA " &
                                             "FROM " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN " &
                                             "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO " &
                                             "WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = " & IIf(IsNumeric(Mid(StringLeitura_Retorno, 67, 10)), Mid(StringLeitura_Retorno, 67, 10), "NULL") & ")" &
                                             " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = " & Me.txt_Convenio.Text & ")"
                            End If

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTemp, stSQL)
                            stSQL = String.Empty
                            ' If several installments match, only the first row is read.
                            If .RecordCount > 0 Then
                                ' The launch code and installment are replaced by the database
                                ' values, so a line found by NR_NOSSO_NUMERO still stages its real
                                ' launch and installment.
                                Cod_Lancamento = .Fields("CD_LANCAMENTO").Value

                                If IsDBNull(.Fields("CD_NOTA_FATURAMENTO").Value) = False Then
                                    CD_NOTA_FATURAMENTO = .Fields("CD_NOTA_FATURAMENTO").Value
                                End If

                                Cod_Cliente = .Fields("CD_CLIENTE").Value

                                ' A missing original grouped amount is staged as 0.
                                VL_PARCELA_ORIGINAL_TITULO_AGRUPADO = If(IsDBNull(.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), "0", .Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)

                                VL_SALDO = .Fields("VL_SALDO").Value

                                NR_PARCELA = .Fields("NR_PARCELA").Value

                                If .Fields("X_BOLETO_AGRUPADO").Value = True Then
                                    X_Boleto_Agrupado_CR = 1
                                End If
                            Else
                                ' Clearing the balance here makes the IsNumeric check below mark
                                ' the line as not located and zero the client too.
                                VL_SALDO = ""
                                Cod_Lancamento = 0
                                NR_PARCELA = 0
                            End If

                            .Close()
                        End With
                    Else
                        VL_SALDO = ""
                        Cod_Lancamento = 0
                        NR_PARCELA = 0
                    End If

                    ' An unmatched line is still inserted with zero keys and X_LOCALIZADO 0, so it
                    ' appears in the grid rather than being dropped.
                    If IsNumeric(VL_SALDO) = False Then
                        VL_SALDO = 0
                        Cod_Cliente = 0
                        X_Titulo_Localizado = 0
                        NR_PARCELA = 0
                    Else
                        X_Titulo_Localizado = 1
                    End If

                    'CTB JUROS/MULTAS ==================================================================================================================
                    Vl_Parte1 = Mid(StringLeitura_Retorno, 153, 11) & "." & Mid(StringLeitura_Retorno, 164, 2)
                    VL_DESCONTO = Mid(StringLeitura_Retorno, 254, 11) & "." & Mid(StringLeitura_Retorno, 265, 2)
                    VL_DESPESAS = Mid(StringLeitura_Retorno, 241, 11) & "." & Mid(StringLeitura_Retorno, 252, 2)
                    VL_PAGO = Mid(StringLeitura_Retorno, 202, 11) & "." & Mid(StringLeitura_Retorno, 213, 2)
                    Vl_Parte2 = Mid(StringLeitura_Retorno, 280, 11) & "." & Mid(StringLeitura_Retorno, 291, 2)
                    Vl_Desp_Bancarias = Mid(StringLeitura_Retorno, 189, 11) & "." & Mid(StringLeitura_Retorno, 200, 2)
                    ' Val reads both parts with a dot as decimal mark, but assigning the Double
                    ' back to a String formats it in the current culture. For example 100.50 +
                    ' 2.25 may become "102,75", which the Replace turns back into "102.75".
                    VL_PAGO = Val(VL_PAGO) + Val(Vl_Parte2)
                    VL_PAGO = Replace(VL_PAGO, ",", ".")

                    ' Non-numeric amount slices, such as blanks, are replaced with "0" so the SQL
                    ' literals below stay valid.
                    If IsNumeric(Vl_Parte1) = False Then Vl_Parte1 = "0"
                    If IsNumeric(VL_DESPESAS) = False Then VL_DESPESAS = "0"
                    If IsNumeric(Vl_Desp_Bancarias) = False Then Vl_Desp_Bancarias = "0"

                    ' When the discount field at positions 254-266 is above zero, the value read
                    ' from positions 153-165 is staged in its place.
                    If VL_DESCONTO > 0 Then
                        VL_DESCONTO = Vl_Parte1
                    End If

                    ' A missing invoice number goes in as 0 rather than an empty SQL value.
                    If IsNumeric(CD_NOTA_FATURAMENTO) = False Then
                        CD_NOTA_FATURAMENTO = 0
                    End If

                    If X_Boleto_Agrupado_CR = 1 Then
                        ' Once a grouped slip is met the label reads "Sim"; this method never sets
                        ' it back for later lines.
                        lbl_Boleto_Agrupado.Text = "Sim"
                    End If

                    If IsNumeric(VL_PARCELA_ORIGINAL_TITULO_AGRUPADO) = False Then
                        VL_PARCELA_ORIGINAL_TITULO_AGRUPADO = "0"
                    End If

                    ' When bank fees are not to be posted, the fee amount is staged as 0.
                    If X_Lancar_Tarfica_Desconto = False Then Vl_Desp_Bancarias = 0

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Retorno Título [ " & Mid(StringLeitura_Retorno, 117, 10) & " ]"
                    Application.DoEvents()
                    ' Values are listed by position, so any column added or moved must be mirrored
                    ' at the same place in the VALUES list. Text taken from the file has its
                    ' single quotes doubled. Numeric values go through Valor_Sql or a comma-to-dot
                    ' Replace so the server always sees a dot decimal. CLng on the occurrence code
                    ' at 109-110 throws on non-digits, which lands in the Catch and stops the
                    ' import.
                    CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO (" & _
                                    "    VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " & _
                                    "    CD_LANCAMENTO, " & _
                                    "    X_BOLETO_AGRUPADO, " & _
                                    "    NR_PARCELA, " & _
                                    "    CD_NOTA_FATURAMENTO, " & _
                                    "    CD_CLIENTE, " & _
                                    "    CD_USUARIO, " & _
                                    "    CD_RETORNO_BANCO, " & _
                                    "    NR_DOCUMENTO, " & _
                                    "    DS_IDENTIFICACAO_TITULO, " & _
                                    "    NR_NOSSO_NUMERO, " & _
                                    "    DT_VENCIMENTO, " & _
                                    "    DT_CREDITO, " & _
                                    "    VL_DESPESAS, " & _
                                    "    VL_TITULO, " & _
                                    "    VL_PAGO, " & _
                                    "    VL_DESCONTO, " & _
                                    "    VL_JURO, " & _
                                    "    VL_SALDO, " & _
                                    "    X_LOCALIZADO, " & _
                                    "    DS_IDENTIFICACAO_OCORRENCIA, " & _
                                    "    DS_MOTIVO_OCORRENCIA_HUM, " & _
                                    "    DS_MOTIVO_OCORRENCIA_DOIS, " & _
                                    "    DS_MOTIVO_OCORRENCIA_TRES, " & _
                                    "    DS_MOTIVO_OCORRENCIA_QUATRO, " & _
                                    "    DS_MOTIVO_OCORRENCIA_CINCO" & _
                                    ")VALUES " & _
                                    "(" & Replace(CDbl(VL_PARCELA_ORIGINAL_TITULO_AGRUPADO), ",", ".") & ", " & _
                                    Cod_Lancamento & ", " & _
                                     X_Boleto_Agrupado_CR & ", " & _
                                    NR_PARCELA & ", " & _
                                    CD_NOTA_FATURAMENTO & ", " & _
                                    Cod_Cliente & ", " & _
                                    Codigo_Usuario & ", " & _
                                    CLng(Mid(StringLeitura_Retorno, 109, 2)) & ", " & _
                                    IIf(IsNumeric(Replace(Mid(StringLeitura_Retorno, 117, 8), "-", "")), Replace(Mid(StringLeitura_Retorno, 117, 8), "-", ""), 0) & ", '" & _
                                    Replace(Mid(StringLeitura_Retorno, 127, 20), "'", "''") & "', '" & _
                                    Replace(Mid(StringLeitura_Retorno, 77, 4), "'", "''") & "', " & _
                                    IIf(Trim(Dt_Mov_Crebito_Banco_Dia) <> "00", " CONVERT(DATETIME, '" & Replace(Dt_Mov_Crebito_Banco_Dia & "/" & Dt_Mov_Crebito_Banco_Mes & "/" & Dt_Mov_Crebito_Banco_Ano, "'", "''") & "', 3), ", "NULL,") & _
                                    IIf(Trim(Dt_Mov_Banco_Dia_Ocorr) <> "00", " CONVERT(DATETIME, '" & Replace(Dt_Mov_Banco_Dia_Ocorr & "/" & Dt_Mov_Banco_Mes_Ocorr & "/" & Dt_Mov_Banco_Ano_Ocorr, "'", "''") & "', 3), ", "NULL,") & _
                                    Valor_Sql(Vl_Desp_Bancarias) & ", " & _
                                    Valor_Sql(Vl_Parte1) & ", " & _
                                    Valor_Sql(Replace(VL_DESCONTO, ",", ".")) & ", " & _
                                    Valor_Sql(Replace(VL_DESPESAS, ",", ".")) & ", " & _
                                    Valor_Sql(Replace(VL_PAGO, ",", ".")) & ", " & _
                                    Replace(CDbl(VL_SALDO), ",", ".") & ", '" & _
                                    X_Titulo_Localizado & "', '" & _
                                    Replace(Desc_Identificacao_Ocorrencia, "'", "''") & "', '" & _
                                    Replace(Desc_Motivo_Ocorrencia_Hum, "'", "''") & "', '" & _
                                    Desc_Motivo_Ocorrencia_Dois & "', '" & _
                                    Desc_Motivo_Ocorrencia_Tres & "', '" & _
                                    Desc_Motivo_Ocorrencia_Quatro & "', '" & _
                                    Desc_Motivo_Ocorrencia_Cinco & "')")
                End If

                'Pega Próxima Linha Retorno CNAB
                StringLeitura_Retorno = RSArquivoRetorno.ReadLine
            Loop

            ' The cursor is restored before the grid reload.
            Cursor = Cursors.Default

            'Fecha o Arquivo RETORNO.
            RSArquivoRetorno.Close()

            ' Runs only after the whole file is staged; failures and early exits skip it.
            Carrega_Grid()

            ' Drops the reference to the recordset; it was closed after each lookup inside the
            ' loop.
            RsTemp = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On any failure the file is closed and the error is reported. Rows inserted before
            ' the failing line remain staged, the grid is not reloaded and the status is not set
            ' to "Pronto.".
            RSArquivoRetorno.Close()
            Cursor = Cursors.Default
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Val reads leading digits with a dot as decimal mark and stops at the first other character,
    ''' giving 0 when nothing is numeric. Formatting with InvariantCulture always writes a dot, so
    ''' "00000000012.34" becomes "12.34" and "abc" becomes "0".
    ''' </summary>
    Private Function Valor_Sql(ByVal Valor As String) As String
        Return Val(Valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region

#End Region

End Class
