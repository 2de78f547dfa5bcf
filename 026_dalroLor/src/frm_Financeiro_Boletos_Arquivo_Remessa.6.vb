' Builds a fixed-width bank remittance text file for the convênio number typed in txt_Convenio and
' ends with a success message. The header comes from the convênio row in
' SRE_FINANCEIRO_BOLETOS_CONVENIO. Each row staged for the current user in
' SRE_TMP_FINANCEIRO_BOLETOS_REMESSA becomes one detail record, and a trailer closes the file. The
' counter Cont_Linha numbers the header, the details and the trailer in the order they are
' written. After the file is closed it increments NR_REMESSA for the convênio and calls
' Atualiza_Titulos_Gerados; any exception inside the Try closes the writer and is reported through
' Trata_Erros.
Imports ADODB
Imports System.IO
Imports Mivorio.Empresarial
Imports jalneMex
Imports nMivorio.Tools
Imports System.Linq

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the whole remittance in one pass with StreamWriter.Write calls, so field order and
    ''' width define the layout. Changing any literal or format string shifts every later column of
    ''' that record.
    ''' </summary>
    Private Sub Gera_Arquivo_CitiBank()

        Dim rst_Boleto, rst_Boleto_Temp As New ADODB.Recordset
        Dim rs As New ADODB.Recordset
        Dim Ds_SQL As String
        Dim SaveDialog As New SaveFileDialog
        ' Sequence number written at the end of each record. It starts at 1 for the header, so
        ' three staged rows give the header 000001, details 000002 to 000004 and the trailer
        ' 000005.
        Dim Cont_Linha As Integer = 1

        ' These strings are filled before the loop with convênio or entity settings. Inside the
        ' loop Pr_Multa is reused for the CEP, Pr_Juros for the city and Pr_Cidade for the street
        ' line, so the earlier values are replaced after the first row.
        Dim Pr_Juros_Diario As String = ""
        Dim Pr_Protesto As String = ""
        Dim Pr_Juros As String = ""
        Dim Pr_EndBairro As String = ""
        Dim Pr_Multa As String = ""
        Dim Pr_Cidade As String = ""
        Dim Pr_Estado As String = ""

        ' Implicit String-to-Long conversion. Text that is not a number throws here, before the
        ' Try, so the exception leaves the method without reaching Trata_Erros.
        Dim Cd_Convenio_Selecionado As Long = txt_Convenio.Text

        ' Copies the main form's session, connection and company state into a jalneMex.Conexao
        ' object. In this method it is used only to construct Arq_Boleto, whose CN_DV supplies the
        ' check digit of the nosso número.
        Dim _Conexao As New jalneMex.Conexao With {
            .Ds_Usuario = frm_Principal.st_Usuario.Text,
            .Ds_Periodo = frm_Principal.st_Periodo.Text,
            .Ds_UF = frm_Principal.st_UF.Text,
            .st_Status_Principal = frm_Principal.st_Status,
            .Tag_Exportacao = "",
            .frm_Pai_Principal = frm_Principal,
            .CnBanco_Principal = ConexaoBd.CnBanco,
            .CnBanco_Log_Principal = ConexaoBd.CnBanco_Log,
            .X_Database_Log_Principal = Variaveis.X_Database_Log,
            .Codigo_Empresa_Principal = Variaveis.Codigo_Empresa,
            .Codigo_Filial_Principal = Variaveis.Codigo_Filial,
            .Codigo_Usuario_Principal = Variaveis.Codigo_Usuario,
            .ErrorProvider_Principal = frm_Principal.ErrorProvider,
            .img_Menus_Principal = frm_Principal.img_Menus,
            .sta_Menu_Principal = frm_Principal.sta_Menu,
            .Loading_Principal = frm_Principal.Loading,
            .User_DB_Principal = ConexaoBd.User_DB,
            .Senha_DB_Principal = ConexaoBd.Senha_DB,
            .Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio,
            .Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio,
            .frm_Chamou_Principal = Variaveis.frm_Chamou
        }

        Dim Arq_Boleto As New jalneMex.Boleto(_Conexao)

        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then

            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")

        End If

        SaveDialog.Title = "Arquivo Texto"
        SaveDialog.FileName = "remessa.txt"
        SaveDialog.Filter = "Texto (*.txt) |*.txt"

        ' Reads the per-convênio output folder from TBL_FINANCEIRO_BOLETOS_CONVENIOS. A blank
        ' result, including all-space text, falls back to the application's Remessas folder.
        Dim Ds_Caminho_Remessa As String =
            Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                               "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS",
                               "CD_CONVENIO = " & Cd_Convenio_Selecionado, "", "")

        If Trim(Ds_Caminho_Remessa) <> "" Then

            ' A configured folder that does not exist yet is created, so the dialog never opens on
            ' a missing directory.
            If Not Directory.Exists(Ds_Caminho_Remessa) Then Directory.CreateDirectory(Ds_Caminho_Remessa)

            SaveDialog.InitialDirectory = Ds_Caminho_Remessa

        Else

            SaveDialog.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"

        End If

        If SaveDialog.ShowDialog() = DialogResult.OK Then

            ' An empty chosen name ends the method before any file is created.
            If Trim(SaveDialog.FileName) = "" Then Exit Sub

            Dim Arquivo_Boleto As StreamWriter
            ' Append is False, so an existing file with this name is overwritten. ASCII encoding
            ' writes '?' for any character outside ASCII, which is why address parts pass through
            ' RemoveAcentos below.
            Arquivo_Boleto = New StreamWriter(SaveDialog.FileName, False, System.Text.Encoding.ASCII)

            Try

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                ' DoEvents lets the status label repaint while the UI thread is busy with the
                ' export.
                Application.DoEvents()

                With rst_Boleto
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Ds_SQL = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO " _
                         & "WHERE CD_CONVENIO = " & Cd_Convenio_Selecionado

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Boleto, Ds_SQL)
                Ds_SQL = String.Empty

                ' With no matching convênio row, only the message is shown and no records are
                ' written. The steps after this If still close the file, increment NR_REMESSA and
                ' call Atualiza_Titulos_Gerados.
                If rst_Boleto.RecordCount = 0 Then

                    MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Else

                    frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                    Application.DoEvents()

                    ' Header record starts with fixed literals totalling 26 characters.
                    Arquivo_Boleto.Write("01" & "REMESSA" & "01" & "COBRANCA       ")

                    ' A numeric NR_PARTICIPANTE selects the participant layout: convênio twice,
                    ' participant, variation and carteira. Otherwise agency, convênio and account
                    ' are written. Each branch yields 20 characters when the check-digit fields
                    ' hold one character each.
                    If IsNumeric(rst_Boleto.Fields("NR_PARTICIPANTE").Value) Then

                        Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONVENIO").Value), "000000"))
                        Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONVENIO").Value), "000000"))
                        Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_PARTICIPANTE").Value), "0000"))
                        Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_VARIACAO").Value), "0"))
                        Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CARTEIRA").Value), "000"))

                    Else

                        Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_AGENCIA").Value), "0000"))
                        Arquivo_Boleto.Write(rst_Boleto.Fields("NR_AGENCIA_DV").Value)
                        ' Splits NR_CONVENIO into its body and last character. For "1234567", this
                        ' line writes "00123456" and the next line writes "7".
                        Arquivo_Boleto.Write(Format(CDbl(Mid(rst_Boleto.Fields("NR_CONVENIO").Value, 1, Len(rst_Boleto.Fields("NR_CONVENIO").Value.ToString()) - 1)), "00000000"))
                        Arquivo_Boleto.Write(Microsoft.VisualBasic.Right(rst_Boleto.Fields("NR_CONVENIO").Value.ToString(), 1))

                        ' For NR_MODALIDADE_COBRANCA, either 1 or any other value writes a
                        ' five-digit account plus its check digit. A null modality writes six
                        ' digits and no check digit, which keeps the width at six.
                        If Not IsDBNull(rst_Boleto.Fields("NR_MODALIDADE_COBRANCA").Value) Then

                            If rst_Boleto.Fields("NR_MODALIDADE_COBRANCA").Value = 1 Then

                                Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONTACORRENTE").Value), "00000"))
                                Arquivo_Boleto.Write(rst_Boleto.Fields("NR_CONTACORRENTE_DV").Value)

                            Else

                                Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONTACORRENTE").Value), "00000"))
                                Arquivo_Boleto.Write(rst_Boleto.Fields("NR_CONTACORRENTE_DV").Value)

                            End If

                        Else

                            Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONTACORRENTE").Value), "000000"))

                        End If

                    End If

                    ' Cuts DS_FILIAL to 30 characters or pads it with spaces to 30, so the
                    ' header's later columns stay fixed.
                    If Len(rst_Boleto.Fields("DS_FILIAL").Value) > 30 Then

                        Arquivo_Boleto.Write(Mid(rst_Boleto.Fields("DS_FILIAL").Value, 1, 30))
                    Else

                        Arquivo_Boleto.Write(rst_Boleto.Fields("DS_FILIAL").Value & Space(30 - Len(rst_Boleto.Fields("DS_FILIAL").Value)))

                    End If

                    ' Left-aligns the literal in an 18-character field, padding with spaces on the
                    ' right.
                    Arquivo_Boleto.Write(String.Format("{0,-18}", "745CITIBANK"))
                    ' The date comes from the database server rather than the local clock, written
                    ' as ddMMyy.
                    Arquivo_Boleto.Write(Format(Busca_DataHora_Servidor(1), "ddMMyy"))
                    Arquivo_Boleto.Write("01600")
                    Arquivo_Boleto.Write("BPI")
                    Arquivo_Boleto.Write(Space(6))
                    Arquivo_Boleto.Write(Space(280))

                    ' The header adds up to 394 characters plus the six-digit sequence, making 400
                    ' before the newline.
                    Arquivo_Boleto.Write(Format(Cont_Linha, "000000") & vbNewLine)

                    Cont_Linha += 1

                    With rst_Boleto_Temp
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' Staged rows are kept per user, so only the rows of Codigo_Usuario are
                    ' exported.
                    Ds_SQL = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA " & _
                    "WHERE CD_USUARIO = " & Codigo_Usuario

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Boleto_Temp, Ds_SQL)
                    Ds_SQL = String.Empty

                    Dim cnpj_empresa As String

                    ' Strips dots, slash and hyphen from the company document. It is read from the
                    ' first staged row and reused in every detail record.
                    cnpj_empresa = Replace(rst_Boleto_Temp.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", "")
                    cnpj_empresa = Replace(cnpj_empresa, "/", "")
                    cnpj_empresa = Replace(cnpj_empresa, "-", "")

                    Dim cnpj_cliente As String = ""

                    ' These rates and day counts are taken from the first staged row only, before
                    ' the loop. A positive entity value wins over the convênio default; zero falls
                    ' back to the convênio column.
                    If rst_Boleto_Temp.RecordCount > 0 Then

                        If rst_Boleto_Temp.Fields("PR_MULTA_BOLETO_ENTIDADE").Value > 0 Then
                            Pr_Multa = rst_Boleto_Temp.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                        Else
                            Pr_Multa = rst_Boleto.Fields("PR_MULTA_BOLETO").Value
                        End If

                        If rst_Boleto_Temp.Fields("PR_JUROS_BOLETO_ENTIDADE").Value > 0 Then
                            Pr_Juros_Diario = rst_Boleto_Temp.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                        Else
                            Pr_Juros_Diario = rst_Boleto.Fields("PR_JUROS_BOLETO").Value
                        End If

                        If rst_Boleto_Temp.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value > 0 Then
                            Pr_Protesto = rst_Boleto_Temp.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                        Else
                            Pr_Protesto = rst_Boleto.Fields("NR_DIAS_PROTESTO").Value
                        End If

                        If rst_Boleto_Temp.Fields("NR_DIAS_DESCONTO_BOLETO").Value > 0 Then
                            Pr_Juros = rst_Boleto_Temp.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                        Else
                            Pr_Juros = rst_Boleto.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                        End If

                        While Not rst_Boleto_Temp.EOF

                            ' A row flagged for a write-off or a due-date change gets an
                            ' occurrence record with zero-filled charge fields. Any other row gets
                            ' a full registration record in the Else branch.
                            If rst_Boleto_Temp.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" _
                            Or rst_Boleto_Temp.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then

                                Arquivo_Boleto.Write("1")

                                ' A 14-digit document is written with type "02" and any other
                                ' length with "01". For example, "12.345.678/0001-90" becomes
                                ' "12345678000190" and gets "02". The document is then left-padded
                                ' with zeros to 14.
                                If Len(cnpj_empresa) = 14 Then
                                    Arquivo_Boleto.Write("02")
                                Else
                                    Arquivo_Boleto.Write("01")
                                End If

                                Arquivo_Boleto.Write(cnpj_empresa.PadLeft(14, "0"c))

                                If IsNumeric(rst_Boleto.Fields("NR_PARTICIPANTE").Value) Then

                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONVENIO").Value), "000000"))
                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONVENIO").Value), "000000"))
                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_PARTICIPANTE").Value), "0000"))
                                    ' In this branch the variation comes from the staged row,
                                    ' while the header and the registration branch use the
                                    ' convênio row.
                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto_Temp.Fields("NR_VARIACAO").Value), "0"))
                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CARTEIRA").Value), "000"))

                                Else

                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_AGENCIA").Value), "0000"))
                                    Arquivo_Boleto.Write(rst_Boleto.Fields("NR_AGENCIA_DV").Value)
                                    ' Zeros replace the convênio body and its last digit that the
                                    ' registration branch writes.
                                    Arquivo_Boleto.Write("00000000")
                                    Arquivo_Boleto.Write("0")

                                    If Not IsDBNull(rst_Boleto.Fields("NR_MODALIDADE_COBRANCA").Value) Then

                                        If rst_Boleto.Fields("NR_MODALIDADE_COBRANCA").Value = 1 Then

                                            Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONTACORRENTE").Value), "00000"))
                                            Arquivo_Boleto.Write(rst_Boleto.Fields("NR_CONTACORRENTE_DV").Value)

                                        Else

                                            Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONTACORRENTE").Value), "00000"))
                                            Arquivo_Boleto.Write(rst_Boleto.Fields("NR_CONTACORRENTE_DV").Value)

                                        End If

                                    Else

                                        Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONTACORRENTE").Value), "000000"))

                                    End If

                                End If

                                ' Blank control code, 12 zeros and 11 spaces, where the
                                ' registration branch writes the CR reference.
                                Arquivo_Boleto.Write("  " _
                                    & "000000000000" + Space(11))

                                Arquivo_Boleto.Write("  ")

                                ' With nosso número generation on, writes the 11-digit number
                                ' followed by the CN_DV check digit. Otherwise 12 zeros fill the
                                ' same width.
                                If rst_Boleto.Fields("X_GERANOSSONUMERO").Value = True Then

                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto_Temp.Fields("NR_NOSSO_NUMERO").Value), "00000000000"))
                                    ' The check-digit input is agency (4 digits), convênio (10
                                    ' digits) and nosso número (7 digits) from the staged row. The
                                    ' remaining arguments are passed to CN_DV as they stand.
                                    Arquivo_Boleto.Write(Arq_Boleto.CN_DV(Format(CDbl(rst_Boleto_Temp.Fields("NR_AGENCIA").Value), "0000") & Format(CDbl(rst_Boleto_Temp.Fields("NR_CONVENIO").Value), "0000000000") & Format(CDbl(rst_Boleto_Temp.Fields("NR_NOSSO_NUMERO").Value), "0000000"), "745", False, 9))

                                Else

                                    Arquivo_Boleto.Write("000000000000")

                                End If

                                Arquivo_Boleto.Write(Space(6))
                                Arquivo_Boleto.Write("000000")
                                Arquivo_Boleto.Write("0000000000000")
                                Arquivo_Boleto.Write("000")
                                Arquivo_Boleto.Write("000")
                                Arquivo_Boleto.Write("0")
                                ' The occurrence code comes from GetCodigoOcorrencia, given the
                                ' write-off flag and the staged convênio.
                                Arquivo_Boleto.Write(GetCodigoOcorrencia(rst_Boleto_Temp.Fields("X_GERAR_OCORRENCIA_BAIXA").Value, rst_Boleto_Temp.Fields("NR_CONVENIO").Value))
                                Arquivo_Boleto.Write("0000000000")

                                ' A new due date is written only for a due-date change without a
                                ' write-off. If both flags are "1", zeros are written.
                                If rst_Boleto_Temp.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" _
                                AndAlso rst_Boleto_Temp.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then

                                    Arquivo_Boleto.Write(Format(CDate(rst_Boleto_Temp.Fields("DT_VENCIMENTO").Value), "ddMMyy"))

                                Else

                                    Arquivo_Boleto.Write("000000")

                                End If

                                ' Amounts are written in cents with the fraction dropped. A
                                ' write-off sends VL_PARCELA, for example 123.45 becomes
                                ' "0000000012345"; a due-date change sends VL_SALDO.
                                If rst_Boleto_Temp.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then

                                    Arquivo_Boleto.Write(Format(Int(rst_Boleto_Temp.Fields("VL_PARCELA").Value * 100), "0000000000000"))

                                Else

                                    Arquivo_Boleto.Write(Format(Int(rst_Boleto_Temp.Fields("VL_SALDO").Value * 100), "0000000000000"))

                                End If

                                ' The remaining charge fields are zero or blank in occurrence
                                ' records.
                                Arquivo_Boleto.Write("000")
                                Arquivo_Boleto.Write("00000")
                                Arquivo_Boleto.Write("00")
                                Arquivo_Boleto.Write(" ")
                                Arquivo_Boleto.Write("000000")
                                Arquivo_Boleto.Write("00")
                                Arquivo_Boleto.Write("00")
                                Arquivo_Boleto.Write("0000000000000")
                                Arquivo_Boleto.Write("000000")
                                Arquivo_Boleto.Write("0000000000000")
                                Arquivo_Boleto.Write("0000000000000")
                                Arquivo_Boleto.Write("0000000000000")

                            Else

                                Arquivo_Boleto.Write("1")

                                If Len(cnpj_empresa) = 14 Then
                                    Arquivo_Boleto.Write("02")
                                Else
                                    Arquivo_Boleto.Write("01")
                                End If

                                Arquivo_Boleto.Write(cnpj_empresa.PadLeft(14, "0"c))

                                If IsNumeric(rst_Boleto.Fields("NR_PARTICIPANTE").Value) Then

                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONVENIO").Value), "000000"))
                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONVENIO").Value), "000000"))
                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_PARTICIPANTE").Value), "0000"))
                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_VARIACAO").Value), "0"))
                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CARTEIRA").Value), "000"))

                                Else

                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_AGENCIA").Value), "0000"))
                                    Arquivo_Boleto.Write(rst_Boleto.Fields("NR_AGENCIA_DV").Value)
                                    Arquivo_Boleto.Write(Format(CDbl(Mid(rst_Boleto.Fields("NR_CONVENIO").Value, 1, Len(rst_Boleto.Fields("NR_CONVENIO").Value.ToString()) - 1)), "00000000"))
                                    Arquivo_Boleto.Write(Microsoft.VisualBasic.Right(rst_Boleto.Fields("NR_CONVENIO").Value.ToString(), 1))

                                    If Not IsDBNull(rst_Boleto.Fields("NR_MODALIDADE_COBRANCA").Value) Then

                                        If rst_Boleto.Fields("NR_MODALIDADE_COBRANCA").Value = 1 Then

                                            Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONTACORRENTE").Value), "00000"))
                                            Arquivo_Boleto.Write(rst_Boleto.Fields("NR_CONTACORRENTE_DV").Value)

                                        Else

                                            Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONTACORRENTE").Value), "00000"))
                                            Arquivo_Boleto.Write(rst_Boleto.Fields("NR_CONTACORRENTE_DV").Value)

                                        End If

                                    Else

                                        Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("NR_CONTACORRENTE").Value), "000000"))

                                    End If

                                End If

                                ' Builds the company reference from "CR", the six-digit launch
                                ' code, the six-digit installment and 11 spaces. Launch 4521,
                                ' installment 3 gives "CR004521000003".
                                Arquivo_Boleto.Write("CR" & Format(CDbl(rst_Boleto_Temp.Fields("CD_LANCAMENTO").Value), "000000") & Format(CDbl(rst_Boleto_Temp.Fields("NR_PARCELA").Value), "000000") + Space(11))

                                ' Takes the first two characters of DS_ABREVIATURA, padded with a
                                ' space when shorter.
                                Arquivo_Boleto.Write(String.Format("{0,-2}", Mid(rst_Boleto.Fields("DS_ABREVIATURA").Value, 1, 2)))

                                If rst_Boleto.Fields("X_GERANOSSONUMERO").Value = True Then

                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto_Temp.Fields("NR_NOSSO_NUMERO").Value), "00000000000"))
                                    Arquivo_Boleto.Write(Arq_Boleto.CN_DV(Format(CDbl(rst_Boleto_Temp.Fields("NR_AGENCIA").Value), "0000") & Format(CDbl(rst_Boleto_Temp.Fields("NR_CONVENIO").Value), "0000000000") & Format(CDbl(rst_Boleto_Temp.Fields("NR_NOSSO_NUMERO").Value), "0000000"), "745", False, 9))

                                Else

                                    Arquivo_Boleto.Write("000000000000")

                                End If

                                Arquivo_Boleto.Write(Space(6))
                                Arquivo_Boleto.Write("000000")
                                Arquivo_Boleto.Write("0000000000000")
                                Arquivo_Boleto.Write("000")
                                Arquivo_Boleto.Write("000")
                                ' The modality value is written as it is stored, without padding.
                                Arquivo_Boleto.Write(rst_Boleto.Fields("NR_MODALIDADE_COBRANCA").Value)
                                Arquivo_Boleto.Write("01")
                                ' Document number to eight digits followed by a two-digit
                                ' installment. Document 1234, installment 3 gives "0000123403".
                                Arquivo_Boleto.Write(Format(CDbl(rst_Boleto_Temp.Fields("NR_DOCUMENTO").Value), "00000000") & Format(CDbl(rst_Boleto_Temp.Fields("NR_PARCELA").Value), "00"))
                                Arquivo_Boleto.Write(Format(CDate(rst_Boleto_Temp.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                ' Face value in cents from VL_SALDO, truncated by Int before
                                ' formatting.
                                Arquivo_Boleto.Write(Format(Int(rst_Boleto_Temp.Fields("VL_SALDO").Value * 100), "0000000000000"))
                                Arquivo_Boleto.Write("745")
                                Arquivo_Boleto.Write("00000")

                                ' Writes "01" when the staged row says the bank issues the boleto,
                                ' otherwise "07".
                                If rst_Boleto_Temp.Fields("X_BANCO_EMITE_BOLETO").Value = True Then
                                    Arquivo_Boleto.Write("01")
                                Else
                                    Arquivo_Boleto.Write("07")
                                End If

                                Arquivo_Boleto.Write("N")
                                ' DT_EMISSAO is formatted directly as ddMMyy, without CDate as
                                ' used for DT_VENCIMENTO.
                                Arquivo_Boleto.Write(Format(rst_Boleto_Temp.Fields("DT_EMISSAO").Value, "ddMMyy"))

                                ' A non-numeric first instruction code becomes "00".
                                If IsNumeric(rst_Boleto.Fields("CD_PRIMEIRA_INSTRUCAO").Value) Then

                                    Arquivo_Boleto.Write(Format(CDbl(rst_Boleto.Fields("CD_PRIMEIRA_INSTRUCAO").Value), "00"))

                                Else

                                    Arquivo_Boleto.Write("00")

                                End If

                                ' Protest days are written only when DS_PROTESTAR is "S". They
                                ' come from the value resolved before the loop.
                                If rst_Boleto.Fields("DS_PROTESTAR").Value = "S" Then

                                    Arquivo_Boleto.Write(Format(CDbl(Pr_Protesto), "00"))

                                Else

                                    Arquivo_Boleto.Write("00")

                                End If

                                ' The string rate is compared and multiplied numerically through
                                ' VB conversion. The product is formatted with no decimals: a
                                ' saldo of 150 at rate 0.033 gives 4.95, written as
                                ' "0000000000005".
                                If Pr_Juros_Diario > 0 Then

                                    Arquivo_Boleto.Write(Format(rst_Boleto_Temp.Fields("VL_SALDO").Value * CDbl(Pr_Juros_Diario), "0000000000000"))

                                Else

                                    Arquivo_Boleto.Write("0000000000000")

                                End If

                                Arquivo_Boleto.Write("000000")
                                Arquivo_Boleto.Write("0000000000000")
                                Arquivo_Boleto.Write("0000000000000")
                                Arquivo_Boleto.Write("0000000000000")

                            End If

                            cnpj_cliente = Replace(rst_Boleto_Temp.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                            cnpj_cliente = Replace(cnpj_cliente, "/", "")
                            cnpj_cliente = Replace(cnpj_cliente, "-", "")

                            If Len(cnpj_cliente) = 14 Then
                                Arquivo_Boleto.Write("02")
                            Else
                                Arquivo_Boleto.Write("01")
                            End If

                            cnpj_cliente = cnpj_cliente.PadLeft(14, "0"c)
                            Arquivo_Boleto.Write(cnpj_cliente)

                            ' A non-null DS_ENDERECO_COBRANCA selects the billing address set;
                            ' otherwise the main address columns are used. Street, number, letter
                            ' and complement are joined with single spaces into Pr_Cidade.
                            If Not IsDBNull(rst_Boleto_Temp.Fields("DS_ENDERECO_COBRANCA").Value) Then

                                If Not IsDBNull(rst_Boleto_Temp.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                    Pr_Cidade = rst_Boleto_Temp.Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                                End If

                                If Not IsDBNull(rst_Boleto_Temp.Fields("NR_NUMERO_COBRANCA").Value) Then
                                    Pr_Cidade = Pr_Cidade & " " & rst_Boleto_Temp.Fields("NR_NUMERO_COBRANCA").Value
                                End If

                                If Not IsDBNull(rst_Boleto_Temp.Fields("DS_LETRA_COBRANCA").Value) Then
                                    Pr_Cidade = Pr_Cidade & " " & rst_Boleto_Temp.Fields("DS_LETRA_COBRANCA").Value
                                End If

                                If Not IsDBNull(rst_Boleto_Temp.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                    Pr_Cidade = Pr_Cidade & " " & rst_Boleto_Temp.Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                                End If

                                If Not IsDBNull(rst_Boleto_Temp.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                    Pr_EndBairro = rst_Boleto_Temp.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim.RemoveAcentos()
                                End If

                            Else

                                If Not IsDBNull(rst_Boleto_Temp.Fields("DS_ENDERECO").Value) Then
                                    Pr_Cidade = rst_Boleto_Temp.Fields("DS_ENDERECO").Value.ToString.Trim.RemoveAcentos()
                                End If

                                If Not IsDBNull(rst_Boleto_Temp.Fields("NR_NUMERO").Value) Then
                                    Pr_Cidade = Pr_Cidade & " " & rst_Boleto_Temp.Fields("NR_NUMERO").Value
                                End If

                                If Not IsDBNull(rst_Boleto_Temp.Fields("DS_LETRA").Value) Then
                                    Pr_Cidade = Pr_Cidade & " " & rst_Boleto_Temp.Fields("DS_LETRA").Value
                                End If

                                If Not IsDBNull(rst_Boleto_Temp.Fields("DS_COMPLEMENTO").Value) Then
                                    Pr_Cidade = Pr_Cidade & " " & rst_Boleto_Temp.Fields("DS_COMPLEMENTO").Value.ToString.Trim.RemoveAcentos()
                                End If

                                If Not IsDBNull(rst_Boleto_Temp.Fields("DS_BAIRRO").Value) Then
                                    Pr_EndBairro = rst_Boleto_Temp.Fields("DS_BAIRRO").Value.ToString.Trim.RemoveAcentos()
                                End If

                            End If

                            Pr_Cidade = Microsoft.VisualBasic.Left(Trim(Pr_Cidade), 40)

                            ' The billing city, CEP and UF are used only when both the billing
                            ' city and the billing CEP are non-null. Otherwise all three come from
                            ' the main columns.
                            If Not IsDBNull(rst_Boleto_Temp.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(rst_Boleto_Temp.Fields("NR_CEP_COBRANCA").Value) Then

                                ' Removes the CEP hyphen, so "01310-100" becomes "01310100",
                                ' fitting the 8-character field.
                                Pr_Multa = Replace(Trim(rst_Boleto_Temp.Fields("NR_CEP_COBRANCA").Value), "-", "")
                                Pr_Juros = Microsoft.VisualBasic.Left(Trim(rst_Boleto_Temp.Fields("DS_CIDADE_COBRANCA").Value), 15)
                                Pr_Estado = rst_Boleto_Temp.Fields("DS_UF_COBRANCA").Value

                            Else

                                Pr_Multa = Replace(Trim(rst_Boleto_Temp.Fields("NR_CEP").Value), "-", "")
                                Pr_Juros = Microsoft.VisualBasic.Left(Trim(rst_Boleto_Temp.Fields("DS_CIDADE").Value), 15)
                                Pr_Estado = rst_Boleto_Temp.Fields("DS_UF").Value

                            End If

                            ' Each payer field is cut with Mid and left-aligned with spaces to its
                            ' fixed width, so short or long values keep the columns aligned.
                            Arquivo_Boleto.Write(String.Format("{0,-40}", Mid(rst_Boleto_Temp.Fields("DS_ENTIDADE").Value, 1, 40))) 'Nome Sacado
                            Arquivo_Boleto.Write(String.Format("{0,-40}", Mid(Pr_Cidade, 1, 40))) 'Endereço 1
                            Arquivo_Boleto.Write(String.Format("{0,-12}", Mid(Pr_EndBairro, 1, 12))) 'Bairro
                            Arquivo_Boleto.Write(String.Format("{0,-8}", Mid(Pr_Multa, 1, 8))) 'Cep
                            Arquivo_Boleto.Write(String.Format("{0,-15}", Mid(Pr_Juros, 1, 15))) 'Cidade
                            Arquivo_Boleto.Write(String.Format("{0,-2}", Mid(Pr_Estado, 1, 2))) 'Estado
                            Arquivo_Boleto.Write(Space(40)) 'Mensagem 3
                            Arquivo_Boleto.Write(Space(2))
                            ' Literal "9" before the sequence number closes every detail record.
                            Arquivo_Boleto.Write("9")
                            Arquivo_Boleto.Write(Format(Cont_Linha, "000000") & vbNewLine)

                            Cont_Linha += 1

                            ' Advances to the next staged row; the loop ends at EOF.
                            rst_Boleto_Temp.MoveNext()

                        End While

                        rst_Boleto_Temp.Close()
                        rst_Boleto_Temp = Nothing

                    End If

                    rst_Boleto_Temp = Nothing

                    ' Trailer is "9", 393 spaces and the six-digit count, 400 characters in total.
                    ' No newline follows it, so the file ends on the trailer.
                    Arquivo_Boleto.Write("9")
                    Arquivo_Boleto.Write(Space(393))
                    Arquivo_Boleto.Write(Format(Cont_Linha, "000000"))

                End If

                rst_Boleto.Close()
                rst_Boleto = Nothing

                ' The file is closed before the database update, so the remittance is complete on
                ' disk before NR_REMESSA changes.
                Arquivo_Boleto.Close()

                frm_Principal.st_Status.Text = "Pronto."
                Application.DoEvents()

                ' Increments the convênio's remittance counter only after the file has been
                ' written. An exception in the steps above skips it.
                CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS " _
                                & "SET NR_REMESSA = NR_REMESSA + 1 " _
                                & "WHERE CD_CONVENIO = " & Cd_Convenio_Selecionado)

                Atualiza_Titulos_Gerados()

                MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

                frm_Principal.st_Status.Text = "Pronto."

            Catch Ex As Exception

                ' Closing here releases the file handle. Records already written stay in the file.
                Arquivo_Boleto.Close()

                ' Adds the method name to the error text so Trata_Erros can report where the
                ' failure happened.
                Trata_Erros(Ex.Message _
                            & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                            Me.Name, Nothing)

            End Try

        End If

    End Sub

End Class
