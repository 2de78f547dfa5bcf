Imports ADODB
Imports System.Reflection

''' <summary>
''' Bank slips of the receivable instalments: nosso número, bar code and digitable line, stored on
''' the instalment and written to TMP_BOLETOS for the user's slip report (rel_Financeiro_Boleto.lay).
''' </summary>
Partial Public Class boleto

    Private Conexao_Boleto As Conexao

    ''' <summary>
    ''' Makes the slips of one instalment (Nr_Parcela > 0: entry Cd_Lancamento) or of every instalment
    ''' of an invoice (Nr_Parcela 0: invoice Cd_Lancamento) under convenio Cd_Convenio.
    ''' Nr_Nosso_Numero is the convenio's last nosso número; a new slip takes the next one and the
    ''' convenio keeps it. X_Novo: instalments without a nosso número of this convenio get one, and
    ''' with X_Substituir those that have one get a new one too. X_Gerar_Sem_Boleto: only the
    ''' instalments without one get one. Neither: the stored numbers are used as they are.
    ''' X_Imprimir (or the host's fast-billing print) prints Nr_Copias of the slips on Ds_Impressora
    ''' (blank: the host's default printer). Returns the nosso número of the last slip, or -1 on a fault.
    ''' </summary>
    Public Function Gerar_Boleto_Bancario(ByVal Cd_Convenio As String, ByVal Nr_Nosso_Numero As String, ByVal Nr_Copias As Integer,
                                          ByVal X_Novo As Boolean, ByVal X_Gerar_Sem_Boleto As Boolean, ByVal Ds_Formulario As String,
                                          ByVal Cd_Lancamento As String, Optional ByVal Nr_Parcela As String = "0",
                                          Optional ByVal X_Substituir As Boolean = False, Optional ByVal X_Imprimir As Boolean = False,
                                          Optional ByVal Ds_Impressora As String = "") As Long
        Try
            st_Status.Text = "Aguarde... Gerando Boleto Bancário."
            Application.DoEvents()

            Dim Convenio As Recordset = Abrir("SELECT * FROM SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = ?", CLng(Val(Cd_Convenio)))
            If Convenio.EOF Then Throw New Exception("Convênio " & Cd_Convenio & " não localizado.")

            Dim Parcelas As Recordset
            If Val(Nr_Parcela) = 0 Then
                Parcelas = Abrir("SELECT * FROM SRE_FINANCEIRO_BOLETOS_PARCELAS WHERE CD_NOTA_FATURAMENTO = ? ORDER BY NR_PARCELA", CLng(Val(Cd_Lancamento)))
            Else
                Parcelas = Abrir("SELECT * FROM SRE_FINANCEIRO_BOLETOS_PARCELAS WHERE CD_LANCAMENTO = ? AND NR_PARCELA = ?", CLng(Val(Cd_Lancamento)), CLng(Val(Nr_Parcela)))
            End If

            Dim Nr_Ultimo As Long = CLng(Val(Nr_Nosso_Numero))
            Dim Nr_Boleto As Long = Nr_Ultimo
            Dim X_Numerou As Boolean = False

            Do While Not Parcelas.EOF
                Dim Nr_Atual As Long = CLng(Val(Campo(Parcelas, "NR_NOSSO_NUMERO")))
                Dim X_Tem As Boolean = Nr_Atual > 0 AndAlso Val(Campo(Parcelas, "CD_CONVENIO")) = Val(Cd_Convenio)

                If (X_Novo AndAlso (Not X_Tem OrElse X_Substituir)) OrElse (X_Gerar_Sem_Boleto AndAlso Not X_Tem) Then
                    Nr_Ultimo += 1
                    Nr_Atual = Nr_Ultimo
                    X_Numerou = True
                End If

                If Nr_Atual > 0 Then
                    Dim Vencimento As String = CStr(CDate(Parcelas.Fields("DT_VENCIMENTO").Value).Date)
                    Dim Vl_Parcela As Decimal = CDec(Parcelas.Fields("VL_PARCELA").Value)
                    Dim Valor As String = Format(Math.Round(Vl_Parcela * 100), "0000000000")
                    Dim Linha_Digitavel As String = ""
                    Dim Codigo_Barras As String = Montar_Codigo_Barras(Convenio, Nr_Atual, Vencimento, Valor, Linha_Digitavel)
                    If Codigo_Barras = "" OrElse Linha_Digitavel = "" Then Return -1

                    Executar("UPDATE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET CD_CONVENIO = ?, NR_NOSSO_NUMERO = ?, DS_CODIGO_BARRA_LINHA_DIGITAVEL = ? WHERE CD_LANCAMENTO = ? AND NR_PARCELA = ?",
                             CLng(Val(Cd_Convenio)), Nr_Atual, Linha_Digitavel, CLng(Parcelas.Fields("CD_LANCAMENTO").Value), CLng(Parcelas.Fields("NR_PARCELA").Value))

                    Executar("INSERT INTO TMP_BOLETOS (CD_USUARIO, CD_LANCAMENTO, NR_PARCELA, NR_DOCUMENTO, CD_SACADO, DS_SACADO, DS_CEDENTE, DT_EMISSAO, DT_VENCIMENTO, VL_PARCELA, " &
                             "NR_BANCO, NR_AGENCIA, NR_CONTACORRENTE, NR_CARTEIRA, NR_CONVENIO, NR_NOSSONUMERO, DS_CODIGO_BARRAS, DS_LINHA_DIGITAVEL) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                             Codigo_Usuario, CLng(Parcelas.Fields("CD_LANCAMENTO").Value), CLng(Parcelas.Fields("NR_PARCELA").Value), Campo(Parcelas, "NR_DOCUMENTO"),
                             CLng(Val(Campo(Parcelas, "CD_SACADO"))), Campo(Parcelas, "DS_SACADO"), Campo(Parcelas, "DS_CEDENTE"), Parcelas.Fields("DT_EMISSAO").Value,
                             CDate(Vencimento), CDbl(Vl_Parcela), Campo(Convenio, "NR_BANCO"), Campo(Convenio, "NR_AGENCIA"),
                             Campo(Convenio, "NR_CONTACORRENTE"), Campo(Convenio, "NR_CARTEIRA"), Campo(Convenio, "NR_CONVENIO"), CStr(Nr_Atual), Codigo_Barras, Linha_Digitavel)
                    Nr_Boleto = Nr_Atual
                End If
                Parcelas.MoveNext()
            Loop
            Parcelas.Close()
            Convenio.Close()

            ' The convenio keeps its last nosso número for the next slip.
            If X_Numerou Then
                Executar("UPDATE TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_NOSSO_NUMERO_INI = ? WHERE CD_CONVENIO = ?", Nr_Ultimo, CLng(Val(Cd_Convenio)))
            End If

            If X_Imprimir OrElse (Conexao_Boleto IsNot Nothing AndAlso Conexao_Boleto.X_Faturar_Automaticamente_Principal AndAlso Conexao_Boleto.X_Imprimir_Boleto_Faturamento_Rapido_Principal) Then
                Imprimir_Boletos(Cd_Convenio, Nr_Copias, Ds_Impressora)
            End If

            st_Status.Text = "Pronto."
            Return Nr_Boleto
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & MethodBase.GetCurrentMethod().Name, Ds_Formulario)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Bar code of the slip for the convenio's bank, with its digitable line in Linha_Digitavel.
    ''' Vencimento is the due date as text, Valor the amount in cents (10 digits).
    ''' </summary>
    Private Function Montar_Codigo_Barras(ByVal Convenio As Recordset, ByVal Nr_Nosso_Numero As Long, ByVal Vencimento As String, ByVal Valor As String, ByRef Linha_Digitavel As String) As String
        Dim Banco As String = Right("000" & Trim(Campo(Convenio, "NR_BANCO")), 3)
        Dim Agencia As String = Right("0000" & Trim(Campo(Convenio, "NR_AGENCIA")), 4)
        Dim Conta As String = Trim(Campo(Convenio, "NR_CONTACORRENTE"))
        Dim Carteira As String = Trim(Campo(Convenio, "NR_CARTEIRA"))
        Dim Nr_Convenio As String = Trim(Campo(Convenio, "NR_CONVENIO"))
        Dim Barras As String

        Select Case Banco
            Case "001"
                ' Banco do Brasil: convenio of 7 digits with a 10-digit number, else of 6 with 5.
                If Len(Nr_Convenio) >= 7 Then
                    Barras = Codigo_Barras_Bradesco(Banco, "9", Vencimento, Valor, "000000" & Right(Nr_Convenio, 7) & Right("0000000000" & Nr_Nosso_Numero, 10) & Right("00" & Carteira, 2))
                Else
                    Barras = Codigo_Barras_Bradesco(Banco, "9", Vencimento, Valor, Right("000000" & Nr_Convenio, 6) & Right("00000" & Nr_Nosso_Numero, 5) & Agencia & Right("00000000" & Conta, 8) & Right("00" & Carteira, 2))
                End If
                Linha_Digitavel = Linha_Digitavel_BB(Banco, "9", Vencimento, Valor, Barras)
            Case Cb_Bradesco
                Barras = Codigo_Barras_Bradesco(Banco, "9", Vencimento, Valor, Agencia & Right("00" & Carteira, 2) & Right("00000000000" & Nr_Nosso_Numero, 11) & Right("0000000" & Conta, 7) & "0")
                Linha_Digitavel = Linha_Digitavel_Bradesco(Banco, "9", Vencimento, Valor, Barras)
            Case Cb_Itau
                Dim Cart As String = Right("000" & Carteira, 3), Nosso As String = Right("00000000" & Nr_Nosso_Numero, 8), Cc As String = Right("00000" & Conta, 5)
                Barras = Codigo_Barras_Itau(Banco, "9", Vencimento, Valor, Cart, Nosso & Modulo_10(Agencia & Cc & Cart & Nosso), Agencia, Cc & Modulo_10(Agencia & Cc) & "000")
                Linha_Digitavel = Linha_Digitavel_Itau(Banco, "9", Vencimento, Valor, Barras)
            Case Cb_Caixa
                ' SIGCB: beneficiary code with its digit and the 15 digits of the number between the
                ' constants 1 (registered) and 4 (issued by the beneficiary).
                Dim Beneficiario As String = Right("000000" & Nr_Convenio, 6), Nosso As String = Right("000000000000000" & Nr_Nosso_Numero, 15)
                Barras = Codigo_Barras_Caixa(Banco, "9", Vencimento, Valor, Beneficiario & CN_DV(Beneficiario, Cb_Caixa, False, 9) & Mid(Nosso, 1, 3) & "1" & Mid(Nosso, 4, 3) & "4" & Mid(Nosso, 7, 9), True)
                Linha_Digitavel = Linha_Digitavel_Caixa(Banco, "9", Vencimento, Valor, Barras)
            Case "033"
                Dim Beneficiario As String = Right("0000000" & Nr_Convenio, 7), Nosso As String = Right("000000000000" & Nr_Nosso_Numero, 12), Cart As String = Right("000" & Carteira, 3)
                Nosso &= CN_DV(Nosso, "033", False, 9)
                Barras = Codigo_Barras_Santander(Banco, "9", Vencimento, Valor, Beneficiario & Nosso & "0" & Cart)
                Linha_Digitavel = Linha_Digitavel_Santander(Banco, "9", Vencimento, Valor, Beneficiario, Nosso, Cart, Barras)
            Case "756"
                ' Sicoob: modality 01, client code, number with its digit (weights 3 7 9 1) and instalment 001.
                Dim Cliente As String = Right("0000000" & Nr_Convenio, 7), Nosso As String = Right("0000000" & Nr_Nosso_Numero, 7), Cart As String = Right("1" & Carteira, 1)
                Barras = Codigo_Barras_Sicoob(Banco, "9", Vencimento, Valor, Cart, Agencia, "01" & Cliente & Nosso & Modulo_11_Sicoob(Agencia & Right("0000000000" & Nr_Convenio, 10) & Nosso, 4) & "001")
                Linha_Digitavel = Linha_Digitavel_Sicoob(Banco, "9", Vencimento, Valor, Cart, Agencia, Barras)
            Case Else
                Throw New Exception("Geração de boleto não disponível para o banco " & Banco & ".")
        End Select
        Return Barras
    End Function

    ''' <summary>
    ''' Prints the user's slips in TMP_BOLETOS through the slip report, after the convenio's
    ''' cedente and guarantor data are filled in.
    ''' </summary>
    Private Sub Imprimir_Boletos(ByVal Cd_Convenio As String, ByVal Nr_Copias As Integer, ByVal Ds_Impressora As String)
        Executar("{call SP_BOLETOS_AVALISTA_CEDENTE(?, ?)}", CLng(Val(Cd_Convenio)), Codigo_Usuario)

        Dim Layout As String = My.Application.Info.DirectoryPath & "\rpt\Personalizado\rel_Financeiro_Boleto.lay"
        If Not IO.File.Exists(Layout) Then Layout = My.Application.Info.DirectoryPath & "\rpt\Grafico\rel_Financeiro_Boleto.lay"

        Using Relatorio As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Relatorio.Load(Layout)
            Relatorio.SetDatabaseLogon(Conexao_Boleto.User_DB_Principal, Conexao_Boleto.Senha_DB_Principal, Conexao_Boleto.Ds_Server_Name_Principal, Conexao_Boleto.Ds_Database_Name_Principal)
            Relatorio.RecordSelectionFormula = "{TMP_BOLETOS.CD_USUARIO} = " & Codigo_Usuario
            Relatorio.PrintOptions.PrinterName = If(Ds_Impressora <> "", Ds_Impressora, Conexao_Boleto.Ds_Impressora_Padrao_Principal & "")
            Relatorio.PrintToPrinter(Math.Max(Nr_Copias, 1), False, 0, 0)
        End Using
    End Sub

    Private Shared Function Campo(ByVal Rs As Recordset, ByVal Nome As String) As String
        Return If(IsDBNull(Rs.Fields(Nome).Value), "", CStr(Rs.Fields(Nome).Value))
    End Function

    Private Shared Function Abrir(ByVal Sql As String, ParamArray Valores() As Object) As Recordset
        Dim Rs As New Recordset
        Rs.CursorLocation = CursorLocationEnum.adUseClient
        Rs.Open(Comando_Parametros(Sql, Valores), , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        Return Rs
    End Function

    Private Shared Sub Executar(ByVal Sql As String, ParamArray Valores() As Object)
        Comando_Parametros(Sql, Valores).Execute()
    End Sub

End Class
