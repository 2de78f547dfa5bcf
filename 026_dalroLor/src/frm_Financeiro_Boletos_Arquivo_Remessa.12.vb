' Builds a fixed-width bank collection remittance text file for the convenio typed on the form,
' from the convenio's settings and the user's pending boletos in a temporary table.
' Gera_Arquivo_Safra asks where to save the file, then writes one header record, one detail record
' per pending row and one trailer record, each closed by a six-digit running sequence number. The
' remittance number in the file is the stored NR_REMESSA plus one. The stored counter is advanced
' only after the file is closed without error, and Atualiza_Titulos_Gerados runs after that.
Imports System.IO
Imports Mivorio.Empresarial.Utilitarios
Imports System.Text
Imports jalneMex
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "Interfaces Próprias de Arquivo"

#Region "Interface Safra"

    ''' <summary>
    ''' Every record is written with Write calls that each add a fixed-width field, so field order
    ''' and widths define the layout. Changing any width shifts every later field in that record.
    ''' The header and trailer add up to 400 characters each if the check digits are one character.
    ''' With one-character check digits, carteira and aceite and an 8-digit CEP, a detail record
    ''' also sums to 400. Shared counters declared here (sequence number, cents total, address
    ''' parts) persist across loop iterations.
    ''' </summary>
    Private Sub Gera_Arquivo_Safra()

        Dim Rst_Empresa As New ADODB.Recordset
        Dim Rst_SQL As String

        Dim Rst_Boleto_Remessa As New ADODB.Recordset
        Dim Rst_Boleto_Convenio As New ADODB.Recordset

        Dim ArquivoExportacao As SaveFileDialog = New System.Windows.Forms.SaveFileDialog

        ' Starts at 1 for the header and is bumped after every record, so the trailer carries the
        ' total record count. One header plus three details gives a trailer with 000005.
        Dim Nr_Sequencial_Registro As Integer = 1
        Dim Bl_Tipo_Juros As String = ""
        Dim Bl_Tipo_Multa As String = ""
        Dim Nr_Juros_Boleto As String = ""
        Dim Linhas As Long = 0
        ' Holds the running total of VL_SALDO in cents as a string. It is summed numerically on
        ' each detail record and printed in the trailer.
        Dim Tp_Documento_Sequencia As String = "0"
        Dim EndEmp As String = ""
        Dim BaiEmp As String = ""
        Dim CepEmp As String = ""
        Dim CidEmp As String = ""
        Dim UFEmp As String = ""
        ' Converted before the Try block, so a non-numeric convenio entry throws here and does not
        ' go through Trata_Erros.
        Dim CodConv As Long = CLng(txt_Convenio.Text)
        Dim Nr_CPFCNPJ_Conta As String = ""

        ' Makes sure the default Remessas folder under the executable exists, since it is used as
        ' the dialog's starting folder when the convenio has no path configured.
        If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") = False Then
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If

        ArquivoExportacao.Title = "Arquivo Texto"
        ArquivoExportacao.FileName = "remessa.txt"
        ArquivoExportacao.Filter = "Texto (*.txt) |*.txt"

        ' Reads DS_CAMINHO_REMESSA for this convenio. When it is non-blank, that folder is created
        ' if needed and the dialog opens there instead of the default folder.
        Dim patch As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & CodConv, "", "")


        If Trim(patch) <> "" Then
            If System.IO.Directory.Exists(patch) = False Then
                System.IO.Directory.CreateDirectory(patch)
            End If
            ArquivoExportacao.InitialDirectory = patch
        Else
            ArquivoExportacao.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If

        If ArquivoExportacao.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If Trim(ArquivoExportacao.FileName) = "" Then
                Exit Sub
            End If

            Dim ArquivoEscrita As StreamWriter
            ' Opened in overwrite mode (False) with ASCII encoding, which turns any non-ASCII
            ' character into '?'. This is why company names and address parts are passed through
            ' the accent-removal helpers before being written.
            ArquivoEscrita = New StreamWriter(ArquivoExportacao.FileName, False, Encoding.ASCII)

            Try

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."

                ' Lets the status bar repaint before the long synchronous database work that
                ' follows.
                Application.DoEvents()

                With Rst_Empresa

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Rst_SQL = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & CodConv
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Empresa, Rst_SQL)
                    Rst_SQL = String.Empty

                    ' With no convenio row, only the message is shown. Execution still falls
                    ' through to close the empty file, increment NR_REMESSA and call
                    ' Atualiza_Titulos_Gerados.
                    If .RecordCount = 0 Then

                        MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Else

                        frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."

                        Application.DoEvents()

                        Nr_CPFCNPJ_Conta = Replace(.Fields("NR_CPFCNPJ_FILIAL").Value, ".", "")
                        Nr_CPFCNPJ_Conta = Replace(Nr_CPFCNPJ_Conta, "/", "")
                        Nr_CPFCNPJ_Conta = Replace(Nr_CPFCNPJ_Conta, "-", "")

                        ArquivoEscrita.Write("01")
                        ArquivoEscrita.Write("REMESSA")
                        ArquivoEscrita.Write("01")
                        ArquivoEscrita.Write("COBRANCA")
                        ArquivoEscrita.Write(Space(7))
                        ' Agency as 4 digits, its check digit, account as 8 digits, its check
                        ' digit. Agency 123 with DV 4 and account 5678 with DV 9 gives
                        ' 012340000056789.
                        ArquivoEscrita.Write(Format(CDbl(.Fields("NR_AGENCIA").Value), "0000") & .Fields("NR_AGENCIA_DV").Value & Format(CDbl(.Fields("NR_CONTACORRENTE").Value), "00000000") & .Fields("NR_CONTACORRENTE_DV").Value)
                        ArquivoEscrita.Write(Space(6))
                        ' Mid caps the name at 30 characters and the {0,-30} format left-aligns
                        ' and space-pads shorter names, so the field is always exactly 30 wide.
                        ArquivoEscrita.Write(String.Format("{0,-30}", Mid(UtilitarioTexto.RemoverAcentos(.Fields("DS_FILIAL").Value), 1, 30)))
                        ArquivoEscrita.Write("422")
                        ArquivoEscrita.Write(String.Format("{0,-11}", "BANCO SAFRA"))
                        ArquivoEscrita.Write(Space(4))
                        ' Uses the date returned by Busca_DataHora_Servidor rather than the local
                        ' clock, formatted as ddMMyy.
                        ArquivoEscrita.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy"))
                        ArquivoEscrita.Write(Space(291))
                        ' The file carries the next remittance number, while the database still
                        ' holds the current one until the UPDATE after the file is written. A
                        ' stored 41 prints 042. Values above 998 print more than three digits and
                        ' widen the record.
                        ArquivoEscrita.Write(Format(CDbl(.Fields("NR_REMESSA").Value) + 1, "000"))
                        ArquivoEscrita.Write(Format(Nr_Sequencial_Registro, "000000") & vbNewLine)
                        Nr_Sequencial_Registro = Nr_Sequencial_Registro + 1

                        With Rst_Boleto_Remessa
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            ' Only rows staged for the logged-in user are exported, so several
                            ' users can prepare remittances for the same convenio without mixing
                            ' boletos.
                            Rst_SQL = String.Format("SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = {0}", Codigo_Usuario)
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Boleto_Remessa, Rst_SQL)
                            Rst_SQL = String.Empty

                            ' The Conexao object is filled from the main form and global
                            ' connection state solely to construct the Boleto instance used below
                            ' for the nosso número check digit.
                            Dim vConexao As New Conexao

                            vConexao.Ds_Usuario = frm_Principal.st_Usuario.Text
                            vConexao.Ds_Periodo = frm_Principal.st_Periodo.Text
                            vConexao.Ds_UF = frm_Principal.st_UF.Text
                            vConexao.st_Status_Principal = frm_Principal.st_Status
                            vConexao.Tag_Exportacao = ""
                            vConexao.frm_Pai_Principal = frm_Principal
                            vConexao.CnBanco_Principal = ConexaoBd.CnBanco
                            vConexao.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                            vConexao.X_Database_Log_Principal = X_Database_Log
                            vConexao.Codigo_Empresa_Principal = Codigo_Empresa
                            vConexao.Codigo_Filial_Principal = Codigo_Filial
                            vConexao.Codigo_Usuario_Principal = Codigo_Usuario
                            vConexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
                            vConexao.img_Menus_Principal = frm_Principal.img_Menus
                            vConexao.sta_Menu_Principal = frm_Principal.sta_Menu
                            vConexao.Loading_Principal = frm_Principal.Loading
                            vConexao.User_DB_Principal = ConexaoBd.User_DB
                            vConexao.Senha_DB_Principal = ConexaoBd.Senha_DB
                            vConexao.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
                            vConexao.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
                            vConexao.frm_Chamou_Principal = frm_Chamou

                            Dim CcArquivo = New Boleto(vConexao)

                            ' Taken from the recordset's current row (the first one) and reused
                            ' unchanged for every detail record as the beneficiary document.
                            Nr_CPFCNPJ_Conta = Replace(Rst_Boleto_Remessa.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", "")
                            Nr_CPFCNPJ_Conta = Replace(Nr_CPFCNPJ_Conta, "/", "")
                            Nr_CPFCNPJ_Conta = Replace(Nr_CPFCNPJ_Conta, "-", "")

                            Dim idt As String = ""

                            If Rst_Boleto_Remessa.RecordCount > 0 Then

                                Dim Nosso_Numero, Nosso_Numero_Dv As String
                                Nosso_Numero = 0
                                Nosso_Numero_Dv = 0

                                Do While Not Rst_Boleto_Remessa.EOF

                                    ' Each of these three blocks prefers the value stored for the
                                    ' entity on the current row when it is greater than zero,
                                    ' otherwise it falls back to the convenio default.
                                    ' Bl_Tipo_Juros ends up holding protest days, not an interest
                                    ' type.
                                    If CDbl(Rst_Boleto_Remessa.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                        Bl_Tipo_Multa = Rst_Boleto_Remessa.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                    Else
                                        Bl_Tipo_Multa = Rst_Empresa.Fields("PR_MULTA_BOLETO").Value
                                    End If

                                    If CDbl(Rst_Boleto_Remessa.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                        Nr_Juros_Boleto = Rst_Boleto_Remessa.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                    Else
                                        Nr_Juros_Boleto = Rst_Empresa.Fields("PR_JUROS_BOLETO").Value
                                    End If

                                    If CDbl(Rst_Boleto_Remessa.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                        Bl_Tipo_Juros = Rst_Boleto_Remessa.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                    Else
                                        Bl_Tipo_Juros = Rst_Empresa.Fields("NR_DIAS_PROTESTO").Value
                                    End If

                                    If CDbl(Rst_Boleto_Remessa.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                        Dim Nr_Dias_Desconto_Boleto As String = Rst_Boleto_Remessa.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                    Else
                                        Dim Nr_Dias_Desconto_Boleto As String = Rst_Empresa.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                    End If

                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(Rst_Boleto_Remessa.Fields("NR_DOCUMENTO").Value), "00000000") & "."

                                    Application.DoEvents()

                                    ' When the convenio does not generate nosso número, both the
                                    ' number and its check digit are written as zeros. Otherwise
                                    ' the row's number, formatted to 8 digits, is passed to CN_DV
                                    ' for the check digit.
                                    If Rst_Empresa.Fields("X_GERANOSSONUMERO").Value = False Then
                                        Nosso_Numero = "0"
                                        Nosso_Numero_Dv = "0"
                                    Else
                                        Nosso_Numero = CStr(Rst_Boleto_Remessa.Fields("NR_NOSSO_NUMERO").Value)
                                        Nosso_Numero_Dv = CcArquivo.CN_DV(Format(CDbl(Nosso_Numero), "00000000"), "422", False, 9)
                                    End If

                                    ArquivoEscrita.Write("1") ' identificação do tipo de registro

                                    ' A 14-digit document after stripping punctuation is treated
                                    ' as CNPJ (02). Any other length is written as 01 and
                                    ' left-padded with zeros to 14.
                                    If Len(Nr_CPFCNPJ_Conta) = 14 Then ' TITULO do cnpj/cpf da empresa
                                        ArquivoEscrita.Write("02")
                                    Else
                                        ArquivoEscrita.Write("01")
                                    End If

                                    ArquivoEscrita.Write(Nr_CPFCNPJ_Conta.PadLeft(14, "0"))

                                    ArquivoEscrita.Write(Format(CDbl(Rst_Empresa.Fields("NR_AGENCIA").Value), "0000") & Rst_Empresa.Fields("NR_AGENCIA_DV").Value & Format(CDbl(Rst_Empresa.Fields("NR_CONTACORRENTE").Value), "00000000") & Rst_Empresa.Fields("NR_CONTACORRENTE_DV").Value)
                                    ArquivoEscrita.Write(Space(6))
                                    ' Participant control field: CR, launch code in 6 digits,
                                    ' installment in 6 digits and 11 spaces, 25 characters in all.
                                    ' Launch 123, installment 2 gives CR000123000002 followed by
                                    ' the spaces.
                                    ArquivoEscrita.Write("CR" & Format(CDbl(Rst_Boleto_Remessa.Fields("CD_LANCAMENTO").Value), "000000") & Format(CDbl(Rst_Boleto_Remessa.Fields("NR_PARCELA").Value), "000000") & Space(11))
                                    ArquivoEscrita.Write(Format(CDbl(Nosso_Numero), "00000000") & Nosso_Numero_Dv)
                                    ArquivoEscrita.Write(Space(30))
                                    ArquivoEscrita.Write("0") ' Mensagem Em Bloqueto
                                    ArquivoEscrita.Write("00")
                                    ArquivoEscrita.Write(Space(1))

                                    ' Protest days are written only when the convenio's
                                    ' DS_PROTESTAR is S. Otherwise 00 is written regardless of the
                                    ' per-entity value.
                                    If Rst_Empresa.Fields("DS_PROTESTAR").Value = "S" Then
                                        ArquivoEscrita.Write(Format(CDbl(Bl_Tipo_Juros), "00"))
                                    Else
                                        ArquivoEscrita.Write("00")
                                    End If

                                    ArquivoEscrita.Write(Rst_Empresa.Fields("NR_CARTEIRA").Value)

                                    ' Occurrence code priority: a pending write-off command first,
                                    ' then a due-date change command, both zero-padded to 2, else
                                    ' 01. Only one code is written per record.
                                    If Rst_Boleto_Remessa.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                        ArquivoEscrita.Write(Rst_Boleto_Remessa.Fields("CD_COMANDO_BAIXA").Value.ToString.PadLeft(2, "0"))
                                    ElseIf Rst_Boleto_Remessa.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then
                                        ArquivoEscrita.Write(Rst_Boleto_Remessa.Fields("CD_COMANDO_ALTERACAO_VENCIMENTO").Value.ToString.PadLeft(2, "0"))
                                    Else
                                        ArquivoEscrita.Write("01")
                                    End If

                                    ' Document number in 7 digits, a hyphen and installment in 2,
                                    ' 10 characters. Document 4567, installment 3 gives
                                    ' 0004567-03.
                                    ArquivoEscrita.Write(Format(CDbl(Rst_Boleto_Remessa.Fields("NR_DOCUMENTO").Value), "0000000") & "-" & Format(CDbl(Rst_Boleto_Remessa.Fields("NR_PARCELA").Value), "00"))
                                    ArquivoEscrita.Write(Format(CDate(Rst_Boleto_Remessa.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                    ' The balance is converted to cents and truncated by Int, not
                                    ' rounded. 150.75 becomes 15075, written as 0000000015075.
                                    ArquivoEscrita.Write(Format(Int(Rst_Boleto_Remessa.Fields("VL_SALDO").Value * 100), "0000000000000"))

                                    ' A numeric correspondent bank code requires a numeric
                                    ' correspondent Bacen number. If that number is missing, the
                                    ' recordsets and the file are closed and the method leaves
                                    ' early. Rows already written stay in the file, and neither
                                    ' NR_REMESSA nor Atualiza_Titulos_Gerados is touched. Without
                                    ' a correspondent code, literal 422 is written.
                                    If IsNumeric(Rst_Boleto_Remessa.Fields("CD_BANCO_CORRESPONDENTE").Value) Then
                                        If Not IsNumeric(Rst_Boleto_Remessa.Fields("NR_BANCO_CORRESPONDENTE").Value) Then
                                            MsgBox("Bacen da Conta Corrente do Banco Correspondente do Convênio não Configurado!" & vbNewLine & _
                                                   "Verifique o Cadastro da Conta Corrente Correspondente do Convêncio." & vbNewLine & _
                                                   "[Menu / Financeiro / Cadastros / Conta Corrente].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                            If Rst_Boleto_Remessa.State = 1 Then
                                                Rst_Boleto_Remessa.Close()
                                            End If
                                            Rst_Boleto_Remessa = Nothing
                                            If Rst_Empresa.State = 1 Then
                                                Rst_Empresa.Close()
                                            End If
                                            Rst_Empresa = Nothing
                                            ArquivoEscrita.Close()
                                            Exit Sub
                                        End If
                                        ArquivoEscrita.Write(Format(CDbl(Rst_Boleto_Remessa.Fields("NR_BANCO_CORRESPONDENTE").Value), "000"))
                                    Else
                                        ArquivoEscrita.Write("422")
                                    End If


                                    ' Agency and DV are concatenated as text before conversion, so
                                    ' agency 123 with DV 4 becomes 1234 and is written as 01234. A
                                    ' non-numeric DV raises here and lands in the Catch.
                                    ArquivoEscrita.Write(Format(CDbl(Rst_Empresa.Fields("NR_AGENCIA").Value & Rst_Empresa.Fields("NR_AGENCIA_DV").Value), "00000"))

                                    ArquivoEscrita.Write(Format(CDbl(Rst_Empresa.Fields("CD_ESPECIE").Value), "00"))
                                    ArquivoEscrita.Write(Rst_Empresa.Fields("DS_ACEITE").Value)
                                    ArquivoEscrita.Write(Format(Rst_Boleto_Remessa.Fields("DT_EMISSAO").Value, "ddMMyy"))

                                    ' Both instruction codes fall back to 00 when the convenio
                                    ' value is blank or non-numeric, keeping the field 2
                                    ' characters wide.
                                    If IsNumeric(Rst_Empresa.Fields("CD_PRIMEIRA_INSTRUCAO").Value) Then
                                        ArquivoEscrita.Write(Format(CDbl(Rst_Empresa.Fields("CD_PRIMEIRA_INSTRUCAO").Value), "00"))
                                    Else
                                        ArquivoEscrita.Write("00")
                                    End If

                                    If IsNumeric(Rst_Empresa.Fields("CD_SEGUNDA_INSTRUCAO").Value) Then
                                        ArquivoEscrita.Write(Format(CDbl(Rst_Empresa.Fields("CD_SEGUNDA_INSTRUCAO").Value), "00"))
                                    Else
                                        ArquivoEscrita.Write("00")
                                    End If

                                    ' The interest amount is written only when the first
                                    ' instruction code is numeric. It is VL_SALDO multiplied by
                                    ' the chosen interest value, rounded by Format to a whole
                                    ' number in 13 digits.
                                    If IsNumeric(Rst_Empresa.Fields("CD_PRIMEIRA_INSTRUCAO").Value) Then
                                        ArquivoEscrita.Write(Format(Rst_Boleto_Remessa.Fields("VL_SALDO").Value * CDbl(Nr_Juros_Boleto), "0000000000000"))
                                    Else
                                        ArquivoEscrita.Write("0000000000000")
                                    End If

                                    ' Discount limit date. It is all zeros when every discount
                                    ' percentage is zero. Otherwise the due date minus the entity
                                    ' discount days is used, or minus the row's discount days, or
                                    ' 999999 when neither day count applies. With entity days of
                                    ' 5, the date written is five days before DT_VENCIMENTO.
                                    If Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO_ENTIDADE").Value = 0 AndAlso Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO").Value = 0 AndAlso Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value = 0 Then
                                        ArquivoEscrita.Write(String.Empty.PadLeft(6, "0"))
                                    ElseIf IsNumeric(Rst_Boleto_Remessa.Fields("NR_DIAS_DESCONTO_BOLETO_ENTIDADE").Value) AndAlso (Not Rst_Boleto_Remessa.Fields("NR_DIAS_DESCONTO_BOLETO_ENTIDADE").Value = 0) AndAlso (IsNumeric(Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO_ENTIDADE").Value) OrElse IsNumeric(Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO").Value)) Then
                                        ArquivoEscrita.Write(Format(CDate(Rst_Boleto_Remessa.Fields("DT_VENCIMENTO").Value).AddDays(-Rst_Boleto_Remessa.Fields("NR_DIAS_DESCONTO_BOLETO_ENTIDADE").Value), "ddMMyy"))
                                    ElseIf IsNumeric(Rst_Boleto_Remessa.Fields("NR_DIAS_DESCONTO_BOLETO").Value) AndAlso (Not Rst_Boleto_Remessa.Fields("NR_DIAS_DESCONTO_BOLETO").Value = 0) AndAlso (IsNumeric(Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO_ENTIDADE").Value) OrElse IsNumeric(Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO").Value)) Then
                                        ArquivoEscrita.Write(Format(CDate(Rst_Boleto_Remessa.Fields("DT_VENCIMENTO").Value).AddDays(-Rst_Boleto_Remessa.Fields("NR_DIAS_DESCONTO_BOLETO").Value), "ddMMyy"))
                                    Else
                                        ArquivoEscrita.Write(String.Empty.PadLeft(6, "9"))
                                    End If

                                    ' Discount amount priority: entity percentage, then
                                    ' checking-account percentage, then the generic percentage.
                                    ' The amount is rounded to 2 decimals and the comma removed
                                    ' before zero-padding to 13. Saldo 200 at 5% gives 10,00, then
                                    ' 1000, then 0000000001000 where the decimal separator is a
                                    ' comma.
                                    If IsNumeric(Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO_ENTIDADE").Value) AndAlso Not Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO_ENTIDADE").Value = 0 Then
                                        ArquivoEscrita.Write(FormatNumber(Rst_Boleto_Remessa.Fields("VL_SALDO").Value * (Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO_ENTIDADE").Value / 100), 2).ToString.Replace(",", "").PadLeft(13, "0"))
                                    ElseIf IsNumeric(Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value) AndAlso Not Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value = 0 Then
                                        ArquivoEscrita.Write(FormatNumber(Rst_Boleto_Remessa.Fields("VL_SALDO").Value * (Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value / 100), 2).ToString.Replace(",", "").PadLeft(13, "0"))
                                    ElseIf IsNumeric(Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO").Value) AndAlso Not Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO").Value = 0 Then
                                        ArquivoEscrita.Write(FormatNumber(Rst_Boleto_Remessa.Fields("VL_SALDO").Value * (Rst_Boleto_Remessa.Fields("PR_DESC_BOLETO").Value / 100), 2).ToString.Replace(",", "").PadLeft(13, "0"))
                                    Else
                                        ArquivoEscrita.Write(String.Empty.PadLeft(13, "0"))
                                    End If

                                    ArquivoEscrita.Write("0000000000000")
                                    ' The day after DT_VENCIMENTO is written as the date paired
                                    ' with the fine percentage that follows.
                                    ArquivoEscrita.Write(Format(CDate(Rst_Boleto_Remessa.Fields("DT_VENCIMENTO").Value).AddDays(1), "ddMMyy"))
                                    ' Fine percentage with two decimals and both separators
                                    ' removed, padded to 4. A 2 becomes 2,00, then 200, then 0200.
                                    ArquivoEscrita.Write(CDbl(Bl_Tipo_Multa).ToString("N2").Replace(",", "").Replace(".", "").PadLeft(4, "0"))
                                    ArquivoEscrita.Write("000")

                                    ' The payer document gets the same punctuation stripping and
                                    ' 14-digit rule as the beneficiary document above: 14 digits
                                    ' gives 02, anything else gives 01.
                                    idt = Replace(Rst_Boleto_Remessa.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                                    idt = Replace(idt, "/", "")
                                    idt = Replace(idt, "-", "")

                                    If Len(idt) = 14 Then ' SOLICITA do CPF/CNPJ do pagador (titulo)
                                        ArquivoEscrita.Write("02")
                                    Else
                                        ArquivoEscrita.Write("01")
                                    End If

                                    idt = idt.PadLeft(14, "0")
                                    ArquivoEscrita.Write(idt.PadLeft(14, "0"))

                                    ArquivoEscrita.Write(String.Format("{0,-40}", Mid(Rst_Boleto_Remessa.Fields("DS_ENTIDADE").Value, 1, 40)))

                                    ' The billing address set is used whenever its street field is
                                    ' non-null; otherwise the main address set is used. EndEmp and
                                    ' BaiEmp live outside the loop and are assigned only from
                                    ' non-null fields, so a null can leave the previous row's
                                    ' value in place.
                                    If Not IsDBNull(Rst_Boleto_Remessa.Fields("DS_ENDERECO_COBRANCA").Value) Then

                                        If Not IsDBNull(Rst_Boleto_Remessa.Fields("DS_ENDERECO_COBRANCA").Value) Then EndEmp = Rst_Boleto_Remessa.Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim.RemoveAcentos
                                        If Not IsDBNull(Rst_Boleto_Remessa.Fields("NR_NUMERO_COBRANCA").Value) Then EndEmp = EndEmp & " " & Rst_Boleto_Remessa.Fields("NR_NUMERO_COBRANCA").Value
                                        If Not IsDBNull(Rst_Boleto_Remessa.Fields("DS_LETRA_COBRANCA").Value) Then EndEmp = EndEmp & " " & Rst_Boleto_Remessa.Fields("DS_LETRA_COBRANCA").Value

                                        If Not IsDBNull(Rst_Boleto_Remessa.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then EndEmp = EndEmp & " " & Rst_Boleto_Remessa.Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim.RemoveAcentos
                                        If Not IsDBNull(Rst_Boleto_Remessa.Fields("DS_BAIRRO_COBRANCA").Value) Then BaiEmp = Rst_Boleto_Remessa.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim.RemoveAcentos

                                    Else

                                        If Not IsDBNull(Rst_Boleto_Remessa.Fields("DS_ENDERECO").Value) Then EndEmp = Rst_Boleto_Remessa.Fields("DS_ENDERECO").Value.ToString.Trim.RemoveAcentos
                                        If Not IsDBNull(Rst_Boleto_Remessa.Fields("NR_NUMERO").Value) Then EndEmp = EndEmp & " " & Rst_Boleto_Remessa.Fields("NR_NUMERO").Value
                                        If Not IsDBNull(Rst_Boleto_Remessa.Fields("DS_LETRA").Value) Then EndEmp = EndEmp & " " & Rst_Boleto_Remessa.Fields("DS_LETRA").Value

                                        If Not IsDBNull(Rst_Boleto_Remessa.Fields("DS_COMPLEMENTO").Value) Then EndEmp = EndEmp & " " & Rst_Boleto_Remessa.Fields("DS_COMPLEMENTO").Value.ToString.Trim.RemoveAcentos
                                        If Not IsDBNull(Rst_Boleto_Remessa.Fields("DS_BAIRRO").Value) Then BaiEmp = Rst_Boleto_Remessa.Fields("DS_BAIRRO").Value.ToString.Trim.RemoveAcentos

                                    End If


                                    ' Street, number, letter and complement are joined with
                                    ' spaces, then cut or space-padded to 40. The district is cut
                                    ' or padded to 10.
                                    ArquivoEscrita.Write(String.Format("{0,-40}", Mid(EndEmp, 1, 40)))

                                    ArquivoEscrita.Write(String.Format("{0,-10}", Mid(BaiEmp, 1, 10)))

                                    ArquivoEscrita.Write(Space(2))

                                    ' Billing CEP, city and UF are used only when both billing
                                    ' city and billing CEP are non-null. Otherwise all three come
                                    ' from the main address, so the two sets are never mixed.
                                    If (Not IsDBNull(Rst_Boleto_Remessa.Fields.Item("DS_CIDADE_COBRANCA").Value)) AndAlso (Not IsDBNull(Rst_Boleto_Remessa.Fields.Item("NR_CEP_COBRANCA").Value)) Then
                                        CepEmp = Replace(Trim(Rst_Boleto_Remessa.Fields.Item("NR_CEP_COBRANCA").Value), "-", "")
                                        CepEmp = Replace(CepEmp, ".", "")
                                        CidEmp = Strings.Left(Trim(Rst_Boleto_Remessa.Fields.Item("DS_CIDADE_COBRANCA").Value), 15)
                                        UFEmp = Rst_Boleto_Remessa.Fields.Item("DS_UF_COBRANCA").Value
                                    Else
                                        CepEmp = Replace(Trim(Rst_Boleto_Remessa.Fields.Item("NR_CEP").Value), "-", "")
                                        CepEmp = Replace(CepEmp, ".", "")
                                        CidEmp = Strings.Left(Trim(Rst_Boleto_Remessa.Fields.Item("DS_CIDADE").Value), 15)
                                        UFEmp = Rst_Boleto_Remessa.Fields.Item("DS_UF").Value
                                    End If

                                    ' The CEP is written as-is after removing hyphen and dot, with
                                    ' no padding. The record keeps its width only when the CEP has
                                    ' exactly 8 digits.
                                    ArquivoEscrita.Write(CepEmp)
                                    ArquivoEscrita.Write(String.Format("{0,-15}", Mid(CidEmp, 1, 15)))
                                    ArquivoEscrita.Write(String.Format("{0,-2}", Mid(UFEmp, 1, 2)))
                                    ArquivoEscrita.Write(Space(30)) ' num
                                    ArquivoEscrita.Write(Space(7))
                                    ArquivoEscrita.Write("422")
                                    ' Repeats the same next remittance number used in the header
                                    ' so every record of the file carries it.
                                    ArquivoEscrita.Write(Format(CDbl(Rst_Empresa.Fields("NR_REMESSA").Value) + 1, "000"))
                                    ArquivoEscrita.Write(Format(Nr_Sequencial_Registro, "000000") & vbNewLine)

                                    ' VB converts the formatted cents string back to a number for
                                    ' the addition, and the sum is stored as a string again.
                                    ' Starting from 0, balances of 150.75 and 99.10 leave 25985.
                                    Tp_Documento_Sequencia = CDbl(Tp_Documento_Sequencia) + Format(Int(Rst_Boleto_Remessa.Fields("VL_SALDO").Value * 100), "0000000000000")

                                    Nr_Sequencial_Registro = Nr_Sequencial_Registro + 1
                                    Rst_Boleto_Remessa.MoveNext()

                                Loop

                                ' Taken after the loop, this is the number of detail records,
                                ' excluding header and trailer.
                                Linhas = Rst_Boleto_Remessa.RecordCount

                                Rst_Boleto_Remessa.Close()
                                Rst_Boleto_Remessa = Nothing

                            End If

                        End With

                        ' Trailer: type 9, 367 spaces, detail count in 8 digits, cents total in
                        ' 15, remittance number in 3 and final sequence in 6, 400 characters. It
                        ' ends without a line break.
                        ArquivoEscrita.Write("9")
                        ArquivoEscrita.Write(Space(367))
                        ArquivoEscrita.Write(Format(CDbl(Linhas), "00000000"))
                        ArquivoEscrita.Write(Format(CDbl(Tp_Documento_Sequencia), "000000000000000"))
                        ArquivoEscrita.Write(Format(CDbl(Rst_Empresa.Fields("NR_REMESSA").Value) + 1, "000"))
                        ArquivoEscrita.Write(Format(Nr_Sequencial_Registro, "000000"))

                    End If

                    ' Closes the convenio recordset only after the trailer, because the trailer
                    ' still reads NR_REMESSA from it.
                    .Close()
                    Rst_Empresa = Nothing

                End With

                ArquivoEscrita.Close()

                frm_Principal.st_Status.Text = "Pronto."
                Application.DoEvents()

                ' The counter is advanced only after the file has been closed, matching the +1
                ' already written into the file. An exception before this line leaves NR_REMESSA
                ' unchanged.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & CodConv)

                ' Called only after the file has been closed and NR_REMESSA advanced; an exception
                ' earlier in the Try skips it.
                Atualiza_Titulos_Gerados()

                MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

                frm_Principal.st_Status.Text = "Pronto."

            Catch ex As Exception

                ' Closes the writer so the partially written file is released, then reports the
                ' error with this method's name. The partial file stays on disk and NR_REMESSA is
                ' not advanced.
                ArquivoEscrita.Close()

                Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

            End Try

        End If

    End Sub

#End Region

#End Region


End Class
