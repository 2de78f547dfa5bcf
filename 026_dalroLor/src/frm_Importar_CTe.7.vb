' Creates the accounts-payable title for one purchase entry. It first checks whether a title
' already exists for that entry and stops if one does. Otherwise it inserts the header from the
' view SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA, reads back its CD_LANCAMENTO,
' optionally lowers the header value by the withheld taxes, and copies the entry's installments
' under that code. Every step shares the CnBanco connection, the globals Codigo_Empresa,
' Codigo_Filial and Codigo_Usuario, and the status bar of frm_Principal. The header must be
' inserted and re-read before the installments, because each installment row carries its
' CD_LANCAMENTO.
Imports ADODB

Imports Microsoft.VisualBasic.FileIO
Imports calviFen.IntegracaoContabil

Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form


#Region "Try_Catch_Resume_Resume_Next"
    '*******************************************************************************************************************************
    '* Descricao   : Foi Utilizado Try_Catch_Resume_Resume_Next na Sub
    '*
    '* Chamadas as Sub e Function:
    '*                            Sub Trata_Erros
    '*
    '*******************************************************************************************************************************
#End Region


#Region "Gera_Titulos_APagar"

    '***************************************************************************************************
    '*-------- Procedure para Verificar Antes de Gerar os Titulos a Pagar, se Ja Existe, 
    '         se Existe Cancela Senao Gere os Titulos a Pagar da Tabela de Contas a Pagar -------------
    '*
    '***************************************************************************************************

    Private Function Gera_Contas_APagar(ByVal Cod_Entrada As String, Cd_Forma_Pagamento As String) As Boolean
        ' Any exception is reported through Trata_Erros and the function returns False. No
        ' transaction is started here, so rows already inserted before the failure stay in the
        ' database.
        Try
            Dim Cd_Gerador_SQL As Long
            Dim Desconta_Retido As Boolean
            Dim Rst As Recordset

            ' Company and branch setting for discounting retentions. It only takes effect together
            ' with the payment method's own flag, as both must be True at the nested checks
            ' further down.
            Desconta_Retido = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_DESCONTAR_RETIDOS_CONFORME_CONFIGURACAO_FORMA_PAGAMENTO", "TBL_CONFIGURACOES_COMPRAS",
                                                 "CD_EMPRESA = " & Codigo_Empresa &
                                                 " AND CD_FILIAL = " & Codigo_Filial, "", "")


            Rst = New Recordset
            Dim sSql As String = ""

            ' A client-side cursor gives a real RecordCount after opening, and the checks below
            ' depend on it; with a server-side cursor ADO may report -1.
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            sSql = "SELECT CD_LANCAMENTO " &
                        "FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR " &
                        "WHERE CD_ENTRADA_COMPRA  = " & CLng(Cod_Entrada)

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, sSql)
            sSql = String.Empty

            ' Keeps the import from creating duplicates. If any title is already linked to this
            ' entry, the function reports success without inserting, updating or copying
            ' installments.
            If Rst.RecordCount > 0 Then
                Rst.Close()
                Rst = Nothing
                Return True
            End If


            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Pagar."
            ' DoEvents lets the form repaint so the status text shows during the long database
            ' work. The INSERT that follows copies one header per view row matching the entry. It
            ' stores the fixed origin value 16, the current user as both creator and updater, and
            ' VL_TOTAL as VL_TITULO.
            Application.DoEvents()


            '---------------------------------------------------------------------------------------------------
            '--- Insere os Cabeçalhos dos Titulos a Pagar 
            '---------------------------------------------------------------------------------------------------

            CnBanco.Execute("INSERT INTO dbo.TBL_FINANCEIRO_TITULOS_APAGAR(CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_HISTORICO, " &
                            "              CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ENTRADA_COMPRA, CD_ORIGEM_DADOS,     CD_USUARIO,             CD_USUARIOAT,       CD_PORTADOR, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, DS_ESPECIE) " &
                            "SELECT " & vbTab & "    " & vbTab & vbTab & "       " & vbTab & vbTab & "           CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_HISTORICO_CP_AUTOMATICO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ENTRADA,        16,              " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_PORTADOR, DT_EMISSAO, DT_ENTRADA,    NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TOTAL,  DS_ESPECIE " &
                            "FROM DBO.SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA " &
                            "WHERE CD_ENTRADA = " & CLng(Cod_Entrada))

            ' The first recordset is closed only now, since it stayed open from the existence
            ' check when no title was found.
            Rst.Close()
            Rst = Nothing

            '*******************************************************************************************************************
            '-- Mostra a Pesquisa Efetuada
            '*******************************************************************************************************************
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Gerado pelo Cabeçalho."
            Application.DoEvents()

            Rst = New Recordset

            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With


            ' Re-reads the table with the same filter to find the code the INSERT generated. If
            ' the view gave several rows, only the first returned code is used from here on.
            sSql = "SELECT CD_LANCAMENTO " &
                        "FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR " &
                        "WHERE CD_ENTRADA_COMPRA  = " & CLng(Cod_Entrada)

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, sSql)
            sSql = String.Empty

            If Rst.RecordCount = 0 Then
                ' Zero when the view had no row for this entry. The later UPDATE and installment
                ' inserts then target CD_LANCAMENTO 0.
                Cd_Gerador_SQL = 0
            Else
                Cd_Gerador_SQL = Rst.Fields("CD_LANCAMENTO").Value
            End If

            Rst.Close()
            Rst = Nothing


            Dim Rst_Para_Parcelas As Recordset
            Dim sSql_Para_Parcelas As String
            Dim bConfig_Desconta_Retido_Parcelas As Boolean
            Dim Desconto_Retido_WK As String

            Desconto_Retido_WK = ""
            bConfig_Desconta_Retido_Parcelas = False


            Rst_Para_Parcelas = New Recordset
            frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Pagamento."
            Application.DoEvents()

            With Rst_Para_Parcelas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            sSql_Para_Parcelas = "SELECT X_ENTRADA_PERCENTUAL, X_DESCONTA_RETENCAO_PARCELAS " &
                                    "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                                    "WHERE (CD_FORMA_PAGAMENTO = " & CLng(Cd_Forma_Pagamento) & ")"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Para_Parcelas, sSql_Para_Parcelas)
            sSql_Para_Parcelas = String.Empty

            ' When the payment method is not found, the flag stays False, and no retention
            ' discount is applied whatever the company setting.
            If Rst_Para_Parcelas.RecordCount > 0 Then
                bConfig_Desconta_Retido_Parcelas = Rst_Para_Parcelas.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value
            End If

            Rst_Para_Parcelas.Close()
            Rst_Para_Parcelas = Nothing

            If Desconta_Retido Then
                If bConfig_Desconta_Retido_Parcelas Then
                    Dim Retido_Forma As Recordset
                    Retido_Forma = New Recordset
                    With Retido_Forma
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With


                    ' Adds the six withheld taxes of the entry. The inner ISNULL treats each
                    ' missing tax as 0, and the outer one returns 0 when the entry has no
                    ' retention rows.
                    sSql_Para_Parcelas = ("SELECT ISNULL(SUM(ISNULL(VL_INSS,0) + ISNULL(VL_ISSQN,0) + ISNULL(VL_IRRF,0) + ISNULL(VL_PIS,0) + ISNULL(VL_COFINS,0) + ISNULL(VL_CSLL,0)),0) AS VL_RETIDO " &
                                            "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO " &
                                            "WHERE (CD_ENTRADA = " & CLng(Cod_Entrada) & ")")

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Retido_Forma, sSql_Para_Parcelas)
                    sSql_Para_Parcelas = String.Empty


                    If Retido_Forma.RecordCount > 0 Then
                        ' The Double is stored in a String variable, so it is rendered with the
                        ' current culture's decimal separator.
                        Desconto_Retido_WK = CDbl(Retido_Forma.Fields("VL_RETIDO").Value)
                    End If

                    Retido_Forma.Close()
                    Retido_Forma = Nothing


                    ' Guards the case where no row was read and the variable is still empty, so
                    ' the comparison below never converts an empty string.
                    If Not IsNumeric(Desconto_Retido_WK) Then
                        Desconto_Retido_WK = "0"
                    End If


                    If CDbl(Desconto_Retido_WK) > 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Calculando Desconto Retenção Imposto."
                        Application.DoEvents()
                        ' Only the header value is reduced; the installments below keep their full
                        ' VL_PARCELA. The comma is replaced so SQL reads a decimal point. Example:
                        ' VL_TITULO 1000 with 45,5 withheld becomes "VL_TITULO - 45.5", leaving
                        ' 954.5.
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR SET VL_TITULO = VL_TITULO - " & Replace(CDbl(Desconto_Retido_WK), ",", ".") &
                                                            " WHERE  CD_LANCAMENTO = " & Cd_Gerador_SQL)
                    End If

                End If
            End If


            '****************************************************************************************************
            '-- Abre Um Segundo Cursos para Inserir as Parcelas quando for Pagamento Parcelado
            '****************************************************************************************************
            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas do Titulos a Pagar."
            Application.DoEvents()

            Dim Rst_Parcelas As Recordset
            Rst_Parcelas = New Recordset

            With Rst_Parcelas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With


            ' Installments come from the purchase entry, not from the view, and are copied one by
            ' one under the generated CD_LANCAMENTO.
            sSql = "SELECT CD_ENTRADA, NR_PARCELA, DT_VENCIMENTO, DT_ACEITE_BOLETO, VL_PARCELA, DS_CODIGO_BARRA, DS_LINHA_DIGITAVEL " &
                   "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " &
                   "WHERE CD_ENTRADA  = " & CLng(Cod_Entrada)

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Parcelas, sSql)
            sSql = String.Empty


            If Rst_Parcelas.RecordCount > 0 Then
                ' Holds SQL text rather than a date: either the literal NULL or a CONVERT
                ' expression. It is rebuilt on every row, so a value from a previous installment
                ' never carries over.
                Dim Dt_Aceite_Boleto_Wk As String = "NULL"

                While Not Rst_Parcelas.EOF

                    If IsDBNull(Rst_Parcelas.Fields("DT_ACEITE_BOLETO").Value) Then
                        Dt_Aceite_Boleto_Wk = "NULL"
                    Else
                        ' The date is written as yyyy-MM-dd text so the SQL literal does not
                        ' depend on the machine's regional date format. DT_VENCIMENTO is built the
                        ' same way in the inserts below.
                        Dt_Aceite_Boleto_Wk = "CONVERT(DATETIME, '" & Format(CDate(Rst_Parcelas.Fields("DT_ACEITE_BOLETO").Value), "yyyy-MM-dd") & "', 102)"
                    End If

                    ' Four branches cover every null/non-null combination of barcode and digitable
                    ' line. A null column is sent as SQL Null; text is quoted with its apostrophes
                    ' doubled so it cannot close the literal. In every branch VL_PARCELA has its
                    ' comma replaced by a dot, so 250,75 is sent as 250.75.
                    If IsDBNull(Rst_Parcelas.Fields("DS_CODIGO_BARRA").Value) = True And IsDBNull(Rst_Parcelas.Fields("DS_LINHA_DIGITAVEL").Value) = True Then
                        CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(    CD_LANCAMENTO,            NR_PARCELA,                         DT_ACEITE_BOLETO,         CD_USUARIO,             CD_USUARIOAT,                              DT_VENCIMENTO,                                                              VL_PARCELA,                                     DS_CODIGO_BARRA, DS_LINHA_DIGITAVEL) " &
                                                    "VALUES                                                (" & Cd_Gerador_SQL & " , " & Rst_Parcelas.Fields("NR_PARCELA").Value & ", " & Dt_Aceite_Boleto_Wk & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(Rst_Parcelas.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(Rst_Parcelas.Fields("VL_PARCELA").Value, ",", ".") & ", Null,            Null)")

                    ElseIf IsDBNull(Rst_Parcelas.Fields("DS_CODIGO_BARRA").Value) = False And IsDBNull(Rst_Parcelas.Fields("DS_LINHA_DIGITAVEL").Value) = True Then
                        CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(    CD_LANCAMENTO,            NR_PARCELA,                         DT_ACEITE_BOLETO,         CD_USUARIO,             CD_USUARIOAT,                              DT_VENCIMENTO,                                                              VL_PARCELA,                                        DS_CODIGO_BARRA,    DS_LINHA_DIGITAVEL) " &
                                                    "VALUES                                                (" & Cd_Gerador_SQL & " , " & Rst_Parcelas.Fields("NR_PARCELA").Value & ", " & Dt_Aceite_Boleto_Wk & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(Rst_Parcelas.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(Rst_Parcelas.Fields("VL_PARCELA").Value, ",", ".") & ", '" & Replace(Rst_Parcelas.Fields("DS_CODIGO_BARRA").Value, "'", "''") & "', Null)")

                    ElseIf IsDBNull(Rst_Parcelas.Fields("DS_CODIGO_BARRA").Value) = True And IsDBNull(Rst_Parcelas.Fields("DS_LINHA_DIGITAVEL").Value) = False Then
                        CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(    CD_LANCAMENTO,            NR_PARCELA,                         DT_ACEITE_BOLETO,         CD_USUARIO,             CD_USUARIOAT,                              DT_VENCIMENTO,                                                              VL_PARCELA,                                     DS_CODIGO_BARRA,  DS_LINHA_DIGITAVEL) " &
                                                    "VALUES                                                (" & Cd_Gerador_SQL & " , " & Rst_Parcelas.Fields("NR_PARCELA").Value & ", " & Dt_Aceite_Boleto_Wk & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(Rst_Parcelas.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(Rst_Parcelas.Fields("VL_PARCELA").Value, ",", ".") & ", Null,             '" & Replace(Rst_Parcelas.Fields("DS_LINHA_DIGITAVEL").Value, "'", "''") & "')")
                    Else
                        CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(    CD_LANCAMENTO,            NR_PARCELA,                         DT_ACEITE_BOLETO,         CD_USUARIO,             CD_USUARIOAT,                              DT_VENCIMENTO,                                                              VL_PARCELA,                                        DS_CODIGO_BARRA,    DS_LINHA_DIGITAVEL) " &
                                                    "VALUES                                                (" & Cd_Gerador_SQL & " , " & Rst_Parcelas.Fields("NR_PARCELA").Value & ", " & Dt_Aceite_Boleto_Wk & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", CONVERT(DATETIME, '" & Format(CDate(Rst_Parcelas.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & Replace(Rst_Parcelas.Fields("VL_PARCELA").Value, ",", ".") & ", '" & Replace(Rst_Parcelas.Fields("DS_CODIGO_BARRA").Value, "'", "''") & "', '" & Replace(Rst_Parcelas.Fields("DS_LINHA_DIGITAVEL").Value, "'", "''") & "')")
                    End If

                    ' Without MoveNext the loop would repeat the same installment forever.
                    Rst_Parcelas.MoveNext()
                End While
            End If

            Rst_Parcelas.Close()
            Rst_Parcelas = Nothing


            frm_Principal.st_Status.Text = "Pronto. Titulos Gerados com Sucesso."

            Cd_Gerador_SQL = 0

            ' Also reached when the entry has no installments, so a header alone still counts as
            ' success.
            Return True
        Catch ex As Exception
            ' The method name is appended so the error report shows which step of the import
            ' failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

#End Region

End Class
