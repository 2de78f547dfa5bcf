' Builds a fixed-width text remittance file for one boleto agreement and, after the file is
' written, advances that agreement's remittance counter and calls Atualiza_Titulos_Gerados.
' Gera_Arquivo_Mercantil reads the agreement row first and writes a header from it. It then walks
' the current user's rows in SRE_TMP_FINANCEIRO_BOLETOS_REMESSA, writing one detail line per
' title, and ends with a trailer. Every line carries a six-digit sequence number from one counter
' that the header, the details and the trailer share in that order. A jalneMex.Boleto object,
' built from the main form's session and connection values, supplies the CN_DV value written
' beside each nosso número.
Imports ADODB
Imports System.IO
Imports nMivorio.Tools
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Errors go to Trata_Erros and leave the file on disk. The counter and the titles are updated
    ''' only after the file is closed, so a failure before that UPDATE leaves both unchanged.
    ''' </summary>
    Private Sub Gera_Arquivo_Mercantil()
        '***************************************************************************
        'CODIGOS DE ERROS MAIS COMUNS 
        'MN06 - NAO HA ACAO CONJUGADA PARA O COD_MOTIVO 01 
        'PJ30 - CONTEUDO DO CAMPO NOME DE SACADOR INVALIDO 
        'NE89 - NUMERO DO DOCTO. (COD_UNICO DO COBRANCA INVALIDO) 
        'CC09 - CEP E ENDERECO COM CIDADE NAO CONDIZ 
        'NE23 - NUMERO DO CLI/SAC INVALIDO 
        'R005 - COD_UNICO DO DOCUMENTO INVALIDO (DV) 
        '***************************************************************************
        Dim rsConvenio As New Recordset
        Dim ds_Sql As String
        Dim rsTitulosGerados_Detalhe As New Recordset
        Dim rsTitulosGerados As New Recordset
        Dim Arquivo_Gerado As New SaveFileDialog
        ' Sequence number shared by all lines: the header takes 000001 and each later line takes
        ' the next value. With three titles, the details get 000002 to 000004 and the trailer gets
        ' 000005.
        Dim X_Numero_Registro As Integer = 1
        Dim ValorDescontoComponente As String = ""
        Dim ValorDescontoBoleto As String = ""
        Dim X_Endereco As String = ""
        Dim X_CEP As String = ""
        Dim X_Cidade As String = ""
        Dim X_UF As String = ""
        ' The text box is converted to Long implicitly, so non-numeric text raises an exception
        ' here, before any dialog opens.
        Dim Convenio As Long = txt_Convenio.Text
        Dim Numero_Cpf_Cnpj As String = ""

        ' The default Remessas folder under the program directory is created on every run, even
        ' when the agreement has its own path, so it is always there to fall back on.
        If Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") = False Then
            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If

        Arquivo_Gerado.Title = "Arquivo Texto"
        Arquivo_Gerado.FileName = "remessa.txt"
        Arquivo_Gerado.Filter = "Texto (*.txt) |*.txt"

        ' Remittance folder set for this agreement; when it is blank, the dialog opens in the
        ' default folder instead.
        Dim Caminho_Remessa = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Convenio, "", "")

        If Trim(Caminho_Remessa) <> "" Then
            If Not Directory.Exists(Caminho_Remessa) Then
                Directory.CreateDirectory(Caminho_Remessa)
            End If

            Arquivo_Gerado.InitialDirectory = Caminho_Remessa
        Else
            Arquivo_Gerado.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If

        ' Nothing is written, and no counter changes, if the user cancels the dialog or leaves the
        ' name empty.
        If (Arquivo_Gerado.ShowDialog = Windows.Forms.DialogResult.OK) AndAlso Trim(Arquivo_Gerado.FileName) <> "" Then
            ' False overwrites any file with the chosen name. The ASCII encoding writes one byte
            ' per character and turns any character outside ASCII into '?', so column widths hold.
            ' Address parts, the payer name and the city pass through RemoveAcentos first; the
            ' other text fields are written as read.
            Dim Aquivo_Gerado_txt = New StreamWriter(Arquivo_Gerado.FileName, False, System.Text.Encoding.ASCII)
            Try
                ' DoEvents after each status change lets the status bar repaint while the
                ' synchronous work runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                Application.DoEvents()
                With rsConvenio
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The header and the per-title defaults (fine, interest, protest and discount
                    ' days, agency, carteira, agreement number, species, aceite, instructions)
                    ' come from this agreement row.
                    ds_Sql = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & Convenio
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConvenio, ds_Sql)
                    ds_Sql = String.Empty

                    ' With no agreement row, a message is shown, the empty file is removed and the
                    ' counter and the titles stay as they were.
                    If .RecordCount = 0 Then
                        MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        .Close()
                        Aquivo_Gerado_txt.Close()
                        File.Delete(Arquivo_Gerado.FileName)
                        frm_Principal.st_Status.Text = "Pronto."
                        Exit Sub
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                        Application.DoEvents()

                        ' The branch's CPF/CNPJ is stripped of dots, slashes and hyphens and then
                        ' zero-padded to 15 for the header. The header adds up to 400 characters:
                        ' 26 for the fixed opening and carteira, then 4, 15, 1, 30, 3, 15, 6, 281,
                        ' 5, 3, 5 and 6.
                        Numero_Cpf_Cnpj = Replace(.Fields("NR_CPFCNPJ_FILIAL").Value, ".", "")
                        Numero_Cpf_Cnpj = Replace(Numero_Cpf_Cnpj, "/", "")
                        Numero_Cpf_Cnpj = Replace(Numero_Cpf_Cnpj, "-", "")

                        'CABEÇALHO PARA TÍTULOS
                        Aquivo_Gerado_txt.Write("01REMESSA" & Format(CDbl(.Fields("NR_CARTEIRA").Value), "00") & "COBRANCA       ")
                        Aquivo_Gerado_txt.Write(Format(CDbl(.Fields("NR_AGENCIA").Value), "0000"))
                        Aquivo_Gerado_txt.Write(Numero_Cpf_Cnpj.PadLeft(15, "0"c))
                        Aquivo_Gerado_txt.Write(Space(1))
                        Aquivo_Gerado_txt.Write(String.Format("{0,-30}", Mid(.Fields("DS_FILIAL").Value, 1, 30)))
                        Aquivo_Gerado_txt.Write("389")
                        Aquivo_Gerado_txt.Write(String.Format("{0,-15}", "BANCANTIL"))
                        ' The file date comes from the server clock through
                        ' Busca_DataHora_Servidor, not from the local machine.
                        Aquivo_Gerado_txt.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy"))
                        Aquivo_Gerado_txt.Write(Space(281))
                        Aquivo_Gerado_txt.Write("01600")
                        Aquivo_Gerado_txt.Write(Space(3))
                        ' The header carries the stored remittance number plus one; the table is
                        ' incremented only after the file is complete. For example, a stored 41 is
                        ' written as 00042 and becomes 42 after the UPDATE below.
                        Aquivo_Gerado_txt.Write(Format(CDbl(.Fields("NR_REMESSA").Value) + 1, "00000"))
                        ' The header ends with sequence 000001, followed by a line break.
                        Aquivo_Gerado_txt.Write(Format(X_Numero_Registro, "000000") & vbCrLf)
                        X_Numero_Registro = X_Numero_Registro + 1

                        'DETALHE PARA TÍTULOS
                        With rsTitulosGerados_Detalhe
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                            ' Only rows staged for the logged-in user are exported, so users
                            ' staging remittances at the same time do not mix titles.
                            ds_Sql = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario
                            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsTitulosGerados_Detalhe, ds_Sql)
                            ds_Sql = String.Empty

                            ' This object carries the main form's session, connection and UI
                            ' references into the jalneMex.Boleto constructor. In this method the
                            ' Boleto object is used only for CN_DV.
                            Dim falta_gerar As New jalneMex.Conexao
                            falta_gerar.Ds_Usuario = frm_Principal.st_Usuario.Text
                            falta_gerar.Ds_Periodo = frm_Principal.st_Periodo.Text
                            falta_gerar.Ds_UF = frm_Principal.st_UF.Text
                            falta_gerar.st_Status_Principal = frm_Principal.st_Status
                            falta_gerar.Tag_Exportacao = ""
                            falta_gerar.frm_Pai_Principal = frm_Principal
                            falta_gerar.CnBanco_Principal = CnBanco
                            falta_gerar.CnBanco_Log_Principal = CnBanco_Log
                            falta_gerar.X_Database_Log_Principal = X_Database_Log
                            falta_gerar.Codigo_Empresa_Principal = Codigo_Empresa
                            falta_gerar.Codigo_Filial_Principal = Codigo_Filial
                            falta_gerar.Codigo_Usuario_Principal = Codigo_Usuario
                            falta_gerar.ErrorProvider_Principal = frm_Principal.ErrorProvider
                            falta_gerar.img_Menus_Principal = frm_Principal.img_Menus
                            falta_gerar.sta_Menu_Principal = frm_Principal.sta_Menu
                            falta_gerar.Loading_Principal = frm_Principal.Loading
                            falta_gerar.User_DB_Principal = User_DB
                            falta_gerar.Senha_DB_Principal = Senha_DB
                            falta_gerar.Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
                            falta_gerar.Ds_Server_Name_Principal = Ds_ServerName_Relatorio
                            falta_gerar.frm_Chamou_Principal = frm_Chamou
                            Dim GeraBoleto As New jalneMex.Boleto(falta_gerar)

                            ' The company CPF/CNPJ is taken from the recordset's current row when
                            ' it opens, stripped of separators, and reused unchanged on every
                            ' standard detail line, padded to 15.
                            Numero_Cpf_Cnpj = Replace(rsTitulosGerados_Detalhe.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", "")
                            Numero_Cpf_Cnpj = Replace(Numero_Cpf_Cnpj, "/", "")
                            Numero_Cpf_Cnpj = Replace(Numero_Cpf_Cnpj, "-", "")

                            Dim X_Cgc_Cpf_Cliente As String = ""

                            ' With no staged rows no detail lines are written, but the header and
                            ' trailer still are, and the trailer then takes sequence 000002.
                            If .RecordCount > 0 Then
                                Dim X_Nosso_Numero As String = 0
                                Dim X_Nosso_Numero_DV As String = 0

                                Do Until rsTitulosGerados_Detalhe.EOF
                                    ' For the fine and interest percentages, a positive value on
                                    ' the title's entity overrides the agreement default. A zero
                                    ' or negative entity value falls back to the agreement.
                                    If CDbl(rsTitulosGerados_Detalhe.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                        ValorDescontoComponente = rsTitulosGerados_Detalhe.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                    Else
                                        ValorDescontoComponente = rsConvenio.Fields("PR_MULTA_BOLETO").Value
                                    End If

                                    If CDbl(rsTitulosGerados_Detalhe.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                        ValorDescontoBoleto = rsTitulosGerados_Detalhe.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                    Else
                                        ValorDescontoBoleto = rsConvenio.Fields("PR_JUROS_BOLETO").Value
                                    End If

                                    If CDbl(rsTitulosGerados_Detalhe.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                        Dim ValorDescontoEntidade As String = rsTitulosGerados_Detalhe.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                    Else
                                        Dim ValorDescontoEntidade As String = rsConvenio.Fields("NR_DIAS_PROTESTO").Value
                                    End If

                                    If CDbl(rsTitulosGerados_Detalhe.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                        Dim ValorDescontoEntidadeDiasDesconto As String = rsTitulosGerados_Detalhe.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                    Else
                                        Dim ValorDescontoEntidadeDiasDesconto As String = rsConvenio.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                    End If

                                    ' Status shows the document number zero-padded to eight digits
                                    ' while the title is processed.
                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(rsTitulosGerados_Detalhe.Fields("NR_DOCUMENTO").Value), "00000000") & "."
                                    Application.DoEvents()

                                    ' A title flagged for write-off or for a due-date change gets
                                    ' an occurrence line. Almost all of its fields are
                                    ' zero-filled, and its occurrence code comes from
                                    ' GetCodigoOcorrencia. Any other title gets a standard
                                    ' registration line.
                                    If rsTitulosGerados_Detalhe.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Or rsTitulosGerados_Detalhe.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then
                                        Aquivo_Gerado_txt.Write("1")
                                        Aquivo_Gerado_txt.Write("00")
                                        X_Nosso_Numero = rsTitulosGerados_Detalhe.Fields("NR_NOSSO_NUMERO").Value
                                        ' CN_DV receives the four-digit agency followed by the
                                        ' ten-digit nosso número, plus the literal arguments
                                        ' shown; its result is written right after that same
                                        ' agency and number pair.
                                        X_Nosso_Numero_DV = GeraBoleto.CN_DV(Format(CDbl(rsConvenio.Fields("NR_AGENCIA").Value), "0000") & Format(CDbl(X_Nosso_Numero), "0000000000"), "389", vbFalse, 9)
                                        Aquivo_Gerado_txt.Write("0")
                                        Aquivo_Gerado_txt.Write("0000000000000")
                                        Aquivo_Gerado_txt.Write("000000")
                                        Aquivo_Gerado_txt.Write(Space(5))
                                        Aquivo_Gerado_txt.Write("000000000")
                                        Aquivo_Gerado_txt.Write("  000000000000" & Space(11))
                                        Aquivo_Gerado_txt.Write(Format(CDbl(rsConvenio.Fields("NR_AGENCIA").Value), "0000"))
                                        Aquivo_Gerado_txt.Write(Format(CDbl(rsTitulosGerados_Detalhe.Fields("NR_NOSSO_NUMERO").Value), "0000000000"))
                                        Aquivo_Gerado_txt.Write(X_Nosso_Numero_DV)
                                        Aquivo_Gerado_txt.Write(Space(5))
                                        Aquivo_Gerado_txt.Write("000000000000000")
                                        Aquivo_Gerado_txt.Write("0000000000")
                                        Aquivo_Gerado_txt.Write(rsConvenio.Fields("NR_CARTEIRA").Value)
                                        Aquivo_Gerado_txt.Write(GetCodigoOcorrencia(rsTitulosGerados_Detalhe.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, rsTitulosGerados_Detalhe.Fields("NR_CONVENIO").Value))
                                        Aquivo_Gerado_txt.Write("0000000-00")

                                        ' A new due date is written only for a pure due-date
                                        ' change; when the write-off flag is also set, six zeros
                                        ' go there instead.
                                        If rsTitulosGerados_Detalhe.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso rsTitulosGerados_Detalhe.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                            Aquivo_Gerado_txt.Write(Format(CDate(rsTitulosGerados_Detalhe.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                        Else
                                            Aquivo_Gerado_txt.Write("000000")
                                        End If

                                        ' A write-off reports the installment value and a due-date
                                        ' change reports the open balance. Both are in cents,
                                        ' truncated by Int: a balance of 123.456 becomes 12345 and
                                        ' is written as 0000000012345.
                                        If rsTitulosGerados_Detalhe.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                            Aquivo_Gerado_txt.Write(Format(Int(rsTitulosGerados_Detalhe.Fields("VL_PARCELA").Value * 100), "0000000000000"))
                                        Else
                                            Aquivo_Gerado_txt.Write(Format(Int(rsTitulosGerados_Detalhe.Fields("VL_SALDO").Value * 100), "0000000000000"))
                                        End If
                                        Aquivo_Gerado_txt.Write("000")
                                        Aquivo_Gerado_txt.Write("00000")
                                        Aquivo_Gerado_txt.Write("00")
                                        Aquivo_Gerado_txt.Write(" ")
                                        Aquivo_Gerado_txt.Write("000000")
                                        Aquivo_Gerado_txt.Write("00")
                                        Aquivo_Gerado_txt.Write("00")
                                        Aquivo_Gerado_txt.Write("0000000000000")
                                        Aquivo_Gerado_txt.Write("000000")
                                        Aquivo_Gerado_txt.Write("0000000000000")
                                        Aquivo_Gerado_txt.Write("0000000000000")
                                        Aquivo_Gerado_txt.Write("0000000000000")
                                    Else
                                        Aquivo_Gerado_txt.Write("1")
                                        ' A positive fine percentage switches the code after the
                                        ' record type from 00 to 09 and fills the fine block that
                                        ' follows.
                                        If CDbl(ValorDescontoComponente) > 0 Then
                                            Aquivo_Gerado_txt.Write("09")
                                        Else
                                            Aquivo_Gerado_txt.Write("00")
                                        End If
                                        X_Nosso_Numero = rsTitulosGerados_Detalhe.Fields("NR_NOSSO_NUMERO").Value
                                        X_Nosso_Numero_DV = GeraBoleto.CN_DV(Format(CDbl(rsConvenio.Fields("NR_AGENCIA").Value), "0000") & Format(CDbl(X_Nosso_Numero), "0000000000"), "389", vbFalse, 9)

                                        ' Fine block: the type flag 2, the percentage and the
                                        ' start date. The percentage is formatted with two
                                        ' decimals and then stripped of its comma. With a
                                        ' comma-decimal culture, 2.5 becomes 00000000002,50 and
                                        ' then 0000000000250, which is 13 characters. A culture
                                        ' that uses a dot would keep 14 characters.
                                        If CDbl(ValorDescontoComponente) > 0 Then
                                            Aquivo_Gerado_txt.Write("2")
                                            Aquivo_Gerado_txt.Write(Replace(Format(CDbl(ValorDescontoComponente), "00000000000.00"), ",", ""))
                                            Aquivo_Gerado_txt.Write(Format(CDate(rsTitulosGerados_Detalhe.Fields("DT_VENCIMENTO").Value).AddDays(1), "ddMMyy"))  'AddDays Prevenir divergencia de feriados
                                        Else '1=Percentual '2=Valor 
                                            Aquivo_Gerado_txt.Write("0")
                                            Aquivo_Gerado_txt.Write("0000000000000")
                                            Aquivo_Gerado_txt.Write("000000")
                                        End If
                                        Aquivo_Gerado_txt.Write(Space(5))
                                        ' The agreement number is padded to nine digits, then
                                        ' comes the control field: CR, the six-digit entry code,
                                        ' the six-digit installment and 11 spaces.
                                        Aquivo_Gerado_txt.Write(Format(CDbl(rsConvenio.Fields("NR_CONVENIO").Value), "000000000"))
                                        Aquivo_Gerado_txt.Write("CR" & Format(CDbl(rsTitulosGerados_Detalhe.Fields("CD_LANCAMENTO").Value), "000000") & Format(CDbl(rsTitulosGerados_Detalhe.Fields("NR_PARCELA").Value), "000000") & Space(11))
                                        Aquivo_Gerado_txt.Write(Format(CDbl(rsConvenio.Fields("NR_AGENCIA").Value), "0000"))
                                        Aquivo_Gerado_txt.Write(Format(CDbl(rsTitulosGerados_Detalhe.Fields("NR_NOSSO_NUMERO").Value), "0000000000"))
                                        Aquivo_Gerado_txt.Write(X_Nosso_Numero_DV)
                                        Aquivo_Gerado_txt.Write(Space(5))
                                        ' Company CPF/CNPJ, read from the first staged row, padded
                                        ' to 15.
                                        Aquivo_Gerado_txt.Write(Numero_Cpf_Cnpj.PadLeft(15, "0"c))
                                        Aquivo_Gerado_txt.Write("0000000000")
                                        Aquivo_Gerado_txt.Write(rsConvenio.Fields("NR_CARTEIRA").Value)
                                        Aquivo_Gerado_txt.Write("01")
                                        ' The document field is the seven-digit document, a hyphen
                                        ' and the two-digit installment, so document 1234
                                        ' installment 3 is written as 0001234-03.
                                        Aquivo_Gerado_txt.Write(Format(CDbl(rsTitulosGerados_Detalhe.Fields("NR_DOCUMENTO").Value), "0000000") & "-" & Format(CDbl(rsTitulosGerados_Detalhe.Fields("NR_PARCELA").Value), "00"))
                                        Aquivo_Gerado_txt.Write(Format(CDate(rsTitulosGerados_Detalhe.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                        ' The open balance is written in cents, truncated by Int
                                        ' and padded to 13 digits.
                                        Aquivo_Gerado_txt.Write(Format(Int(rsTitulosGerados_Detalhe.Fields("VL_SALDO").Value * 100), "0000000000000"))
                                        Aquivo_Gerado_txt.Write("389")
                                        Aquivo_Gerado_txt.Write("00000")
                                        Aquivo_Gerado_txt.Write(Format(CDbl(rsConvenio.Fields("CD_ESPECIE").Value), "00"))
                                        ' Only an aceite value of exactly A produces S; anything
                                        ' else, including null or lower case, produces N.
                                        If (rsConvenio.Fields("DS_ACEITE").Value = "A") Then
                                            Aquivo_Gerado_txt.Write("S")
                                        Else
                                            Aquivo_Gerado_txt.Write("N")
                                        End If
                                        Aquivo_Gerado_txt.Write(Format(rsTitulosGerados_Detalhe.Fields("DT_EMISSAO").Value, "ddMMyy"))
                                        ' An instruction code that is not numeric is written as
                                        ' 00.
                                        If IsNumeric(rsConvenio.Fields("CD_PRIMEIRA_INSTRUCAO").Value) Then
                                            Aquivo_Gerado_txt.Write(Format(CDbl(rsConvenio.Fields("CD_PRIMEIRA_INSTRUCAO").Value), "00"))
                                        Else
                                            Aquivo_Gerado_txt.Write("00")
                                        End If
                                        ' The second instruction is written only when it is
                                        ' numeric and differs from the first; a repeated code
                                        ' becomes 00.
                                        If IsNumeric(rsConvenio.Fields("CD_SEGUNDA_INSTRUCAO").Value) Then
                                            If rsConvenio.Fields("CD_PRIMEIRA_INSTRUCAO").Value <> rsConvenio.Fields("CD_SEGUNDA_INSTRUCAO").Value Then
                                                Aquivo_Gerado_txt.Write(Format(CDbl(rsConvenio.Fields("CD_SEGUNDA_INSTRUCAO").Value), "00"))
                                            Else
                                                Aquivo_Gerado_txt.Write("00")
                                            End If
                                        Else
                                            Aquivo_Gerado_txt.Write("00")
                                        End If
                                        ' Balance times the interest percentage chosen above,
                                        ' rounded to a whole number by the 13-zero format. For
                                        ' example, 100 times 0.033 gives 3.3, which is written as
                                        ' 0000000000003.
                                        Aquivo_Gerado_txt.Write(Format(rsTitulosGerados_Detalhe.Fields("VL_SALDO").Value * CDbl(ValorDescontoBoleto), "0000000000000"))
                                        Aquivo_Gerado_txt.Write("000000")
                                        Aquivo_Gerado_txt.Write("0000000000000")
                                        Aquivo_Gerado_txt.Write("0000000000000")
                                        Aquivo_Gerado_txt.Write("0000000000000")
                                    End If

                                    ' The payer document is stripped of separators. Exactly 14
                                    ' digits is written as type 02 and any other length as 01,
                                    ' then the value is left-padded to 14. For example,
                                    ' 123.456.789-09 becomes 12345678909, gets 01 and is written
                                    ' as 00012345678909.
                                    X_Cgc_Cpf_Cliente = Replace(rsTitulosGerados_Detalhe.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                                    X_Cgc_Cpf_Cliente = Replace(X_Cgc_Cpf_Cliente, "/", "")
                                    X_Cgc_Cpf_Cliente = Replace(X_Cgc_Cpf_Cliente, "-", "")

                                    If Len(X_Cgc_Cpf_Cliente) = 14 Then
                                        Aquivo_Gerado_txt.Write("02")
                                    Else
                                        Aquivo_Gerado_txt.Write("01")
                                    End If

                                    X_Cgc_Cpf_Cliente = X_Cgc_Cpf_Cliente.PadLeft(14, "0"c)

                                    Aquivo_Gerado_txt.Write(X_Cgc_Cpf_Cliente.PadLeft(14, "0"c))
                                    ' The payer name loses its accents and is cut or space-padded
                                    ' to exactly 40 characters.
                                    Aquivo_Gerado_txt.Write(String.Format("{0,-40}", Mid(rsTitulosGerados_Detalhe.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos(), 1, 40)))
                                    ' The collection address is used whenever its street is
                                    ' present; otherwise the main address parts are joined.
                                    ' Street, number, letter, complement and district are each
                                    ' added with a space when not null.
                                    If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                        If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                            X_Endereco = RemoveAcentos(rsTitulosGerados_Detalhe.Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim)
                                        End If
                                        If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("NR_NUMERO_COBRANCA").Value) Then
                                            X_Endereco = X_Endereco & " " & rsTitulosGerados_Detalhe.Fields("NR_NUMERO_COBRANCA").Value
                                        End If
                                        If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("DS_LETRA_COBRANCA").Value) Then
                                            X_Endereco = X_Endereco & " " & rsTitulosGerados_Detalhe.Fields("DS_LETRA_COBRANCA").Value
                                        End If
                                        If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                            X_Endereco = X_Endereco & " " & RemoveAcentos(rsTitulosGerados_Detalhe.Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim)
                                        End If
                                        If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                            X_Endereco = X_Endereco & " " & RemoveAcentos(rsTitulosGerados_Detalhe.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim)
                                        End If
                                        If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                            RemoveAcentos(rsTitulosGerados_Detalhe.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim)
                                        End If
                                    Else
                                        If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("DS_ENDERECO").Value) Then
                                            X_Endereco = RemoveAcentos(rsTitulosGerados_Detalhe.Fields("DS_ENDERECO").Value.ToString.Trim)
                                        Else
                                            X_Endereco = ""
                                        End If
                                        If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("NR_NUMERO").Value) Then
                                            X_Endereco = X_Endereco & " " & rsTitulosGerados_Detalhe.Fields("NR_NUMERO").Value
                                        End If
                                        If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("DS_LETRA").Value) Then
                                            X_Endereco = X_Endereco & " " & rsTitulosGerados_Detalhe.Fields("DS_LETRA").Value
                                        End If
                                        If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("DS_COMPLEMENTO").Value) Then
                                            X_Endereco = X_Endereco & " " & RemoveAcentos(rsTitulosGerados_Detalhe.Fields("DS_COMPLEMENTO").Value.ToString.Trim)
                                        End If
                                        If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("DS_BAIRRO").Value) Then
                                            X_Endereco = X_Endereco & " " & RemoveAcentos(rsTitulosGerados_Detalhe.Fields("DS_BAIRRO").Value.ToString.Trim)
                                        End If
                                        If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("DS_BAIRRO").Value) Then
                                            RemoveAcentos(rsTitulosGerados_Detalhe.Fields("DS_BAIRRO").Value.ToString.Trim)
                                        End If
                                    End If
                                    ' The joined address is cut or space-padded to 52 characters
                                    ' so the columns after it stay in place.
                                    Aquivo_Gerado_txt.Write(String.Format("{0,-52}", Mid(X_Endereco, 1, 52)))
                                    ' The collection CEP, city and UF are used only when both the
                                    ' collection city and the collection CEP are present;
                                    ' otherwise all three come from the main address. The city
                                    ' loses its accents and is cut to 15.
                                    If Not IsDBNull(rsTitulosGerados_Detalhe.Fields("DS_CIDADE_COBRANCA").Value) AndAlso _
                                       Not IsDBNull(rsTitulosGerados_Detalhe.Fields("NR_CEP_COBRANCA").Value) Then
                                        X_CEP = Replace(Trim(rsTitulosGerados_Detalhe.Fields("NR_CEP_COBRANCA").Value), "-", "")
                                        X_Cidade = Strings.Left(Trim(rsTitulosGerados_Detalhe.Fields("DS_CIDADE_COBRANCA").Value).RemoveAcentos(), 15)
                                        X_UF = rsTitulosGerados_Detalhe.Fields("DS_UF_COBRANCA").Value
                                    Else
                                        X_CEP = Replace(Trim(rsTitulosGerados_Detalhe.Fields("NR_CEP").Value), "-", "")
                                        X_Cidade = Strings.Left(Trim(rsTitulosGerados_Detalhe.Fields("DS_CIDADE").Value).RemoveAcentos(), 15)
                                        X_UF = rsTitulosGerados_Detalhe.Fields("DS_UF").Value
                                    End If
                                    ' The CEP is written after only its hyphen is removed, so its
                                    ' width depends on the stored value.
                                    Aquivo_Gerado_txt.Write(X_CEP)
                                    Aquivo_Gerado_txt.Write(String.Format("{0,-15}", Mid(X_Cidade, 1, 15)))
                                    Aquivo_Gerado_txt.Write(String.Format("{0,-2}", Mid(X_UF, 1, 2)))
                                    Aquivo_Gerado_txt.Write(Space(30))
                                    Aquivo_Gerado_txt.Write(Space(12))
                                    Aquivo_Gerado_txt.Write("1")
                                    ' Each detail line ends with the next sequence number and a
                                    ' line break before the counter advances and the cursor moves
                                    ' to the next row.
                                    Aquivo_Gerado_txt.Write(Format(X_Numero_Registro, "000000") & vbCrLf)
                                    X_Numero_Registro = X_Numero_Registro + 1
                                    rsTitulosGerados_Detalhe.MoveNext()
                                Loop
                                ' Closing here happens only when rows existed; with no rows the
                                ' recordset stays open until the method ends.
                                rsTitulosGerados_Detalhe.Close()
                                rsTitulosGerados_Detalhe = Nothing
                            End If
                        End With

                        'RODAPÉ PARA TÍTULOS
                        Aquivo_Gerado_txt.Write("9")
                        ' The trailer is 400 characters: 9, then 393 spaces, then the final
                        ' sequence number, with no closing line break.
                        Aquivo_Gerado_txt.Write(Space(393))
                        Aquivo_Gerado_txt.Write(Format(X_Numero_Registro, "000000"))
                    End If

                    .Close()
                    rsConvenio = Nothing
                End With
                ' The file is closed before the database is touched, so the counter and the titles
                ' change only once every line has been written.
                Aquivo_Gerado_txt.Close()

                frm_Principal.st_Status.Text = "Pronto."
                Application.DoEvents()

                ' The counter advances in TBL_FINANCEIRO_BOLETOS_CONVENIOS, while the header read
                ' its value through SRE_FINANCEIRO_BOLETOS_CONVENIO. The next run therefore writes
                ' the value plus one again.
                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & Convenio)
                ' Atualiza_Titulos_Gerados runs after the counter UPDATE, so an error raised
                ' inside it lands in the Catch with the counter already advanced.
                Atualiza_Titulos_Gerados()

                MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                frm_Principal.st_Status.Text = "Pronto."
            Catch ex As Exception
                ' The partial file is closed and kept on disk. The message passed to Trata_Erros
                ' adds this method's name as the nature of the event.
                Aquivo_Gerado_txt.Close()
                Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            End Try
        End If
    End Sub

End Class
