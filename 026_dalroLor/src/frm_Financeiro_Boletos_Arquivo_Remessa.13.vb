' Writes a fixed-width bank remittance file from the titles staged for the current user. The
' convênio row supplies the header, the trailer and default values, and each staged row becomes a
' detail record, optionally followed by a type 2 instruction record. The method first builds a
' suggested file name from the convênio number, a month code and the day, and lets the user choose
' the path. It then streams every record through one ASCII StreamWriter, and a single counter
' numbers the records in order. Only after the file is closed does it raise NR_REMESSA on the
' convênio and call Atualiza_Titulos_Gerados, so an exception while writing skips both.
Imports ADODB

Imports System.IO
Imports System.Text
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits Form


#Region "SICREDI"

    ''' <summary>
    ''' Reads txt_Convenio, txt_NrArquivo_Remessa and the rows of SRE_TMP_FINANCEIRO_BOLETOS_REMESSA
    ''' filtered by Codigo_Usuario. It returns without writing a file when the remittance number
    ''' exceeds 9, when the dialog is cancelled or when the convênio query returns no row.
    ''' </summary>
    Private Sub Gera_Arquivo_Sicredi()

        ' DECLARAÇÃO DE VARIÁVEIS
        Dim Rst_Convenio As New ADODB.Recordset
        Dim SQL As String
        Dim Rst As New ADODB.Recordset
        Dim clsDialogoPadrao As New SaveFileDialog

        ' Running record sequence that starts at 1 for the header and is incremented after every
        ' record, so the trailer carries the last number. With two titles and instruction records
        ' enabled the records are numbered header 1, detail 2, instruction 3, detail 4,
        ' instruction 5 and trailer 6.
        Dim X_PRIMEIRO_REGISTRO As Integer = 1
        ' These four hold either the title's own value or the convênio default, chosen again at
        ' the top of every loop pass, so nothing carries over from the previous row.
        Dim Pr_Juros_Boleto_Convenio As String = ""
        Dim Pr_Multa_Boleto_Convenio As String = ""
        Dim Nr_Dias_Protesto_Convenio As String = ""
        Dim Nr_Dia_Desconto As String = ""
        Dim Nr_Nosso_Numero As String = ""
        ' The text box is converted to Long implicitly here, before the Try block, so a
        ' non-numeric convênio code raises an exception that the Catch below does not handle.
        Dim Cd_Convenio As Long = txt_Convenio.Text
        ' Refilled from the convênio recordset on every title, so each instruction record receives
        ' the same names and codes.
        Dim Nm_Instrucao_Primaria As String = ""
        Dim Nm_Instrucao_Segundaria As String = ""
        Dim Cd_Instrucao_Primaria As String = ""
        Dim Cd_Instrucao_Segundaria As String = ""
        Dim Nr_Mes_Ardio As String = ""

        ' CRIANDO PASTA REMESSA CASO NÃO EXISTA PARA NÃO OCORRER ERRO DE EXPORTAR ARQUIVO
        If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Remessas") Then
            ' The default Remessas folder is created even when the convênio has its own path,
            ' because it is the dialog's fallback starting folder.
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Remessas")
        End If

        ' Months 1 to 9 become their single digit, and months 10, 11 and 12 become O, N and D, so
        ' the month always takes exactly one character of the file name. For example, month 11
        ' gives N.
        Select Case Month(Now())
            Case 1 To 9
                Nr_Mes_Ardio = Month(Now())
            Case 10
                Nr_Mes_Ardio = "O"
            Case 11
                Nr_Mes_Ardio = "N"
            Case 12
                Nr_Mes_Ardio = "D"
        End Select

        clsDialogoPadrao.Title = "Arquivo Remessa"

        ' The name is the convênio's NR_CONVENIO as five digits, then the month code, then the
        ' two-digit day of the month. Without a numeric remittance number it ends in .CRM, and
        ' with one it ends in .RM plus that number. For example, convênio 123 on day 5 of month 11
        ' with number 2 gives 00123N05.RM2.
        If Not IsNumeric(txt_NrArquivo_Remessa.Text) Then
            clsDialogoPadrao.FileName = Format(CDbl(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CONVENIO", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Cd_Convenio, "", "")), "00000") & Nr_Mes_Ardio & Format(DatePart("d", Now(), , FirstWeekOfYear.Jan1), "00") & ".CRM"
            clsDialogoPadrao.Filter = "Remessa (*.CRM) |*.CRM"
        Else
            ' Numbers above 9 are rejected with a message, which keeps the extension to .RM plus
            ' one digit. The method exits before any file is opened.
            If txt_NrArquivo_Remessa.Text > 9 Then
                MsgBox("NÚMERO DE REMESSAS NÃO PODE SER SUPERIOR A 9 (NOVE)!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If
            clsDialogoPadrao.FileName = Format(CDbl(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CONVENIO", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Cd_Convenio, "", "")), "00000") & Nr_Mes_Ardio & Format(DatePart("d", Now(), , FirstWeekOfYear.Jan1), "00") & ".RM" & txt_NrArquivo_Remessa.Text
            clsDialogoPadrao.Filter = "Remessa (*.RM" & txt_NrArquivo_Remessa.Text & ") |*.RM" & txt_NrArquivo_Remessa.Text
        End If

        ' A non-blank DS_CAMINHO_REMESSA on the convênio becomes the dialog's starting folder and
        ' is created first if it is missing. A blank value falls back to the Remessas folder under
        ' the application directory.
        Dim Ds_Caminho_Remessa As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & Cd_Convenio, "", "")

        If Not Trim(Ds_Caminho_Remessa) = "" Then

            ' CRIANDO PASTA REMESSA CASO NÃO EXISTA PARA NÃO OCORRER ERRO DE EXPORTAR ARQUIVO
            If Not System.IO.Directory.Exists(Ds_Caminho_Remessa) Then
                System.IO.Directory.CreateDirectory(Ds_Caminho_Remessa)
            End If

            clsDialogoPadrao.InitialDirectory = Ds_Caminho_Remessa
        Else
            clsDialogoPadrao.InitialDirectory = My.Application.Info.DirectoryPath & "\Remessas"
        End If

        ' Cancelling the dialog or leaving the name blank ends the method with no file written and
        ' no database change.
        If clsDialogoPadrao.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If Not Trim(clsDialogoPadrao.FileName) = "" Then

                ' ARQUIVO DE REMESSA
                Dim Arquivo_Exporta As New StreamWriter(clsDialogoPadrao.FileName, False, Encoding.ASCII)

                ' The writer opened above has append set to False, so an existing file with the
                ' chosen name is overwritten. It uses ASCII encoding, which writes non-ASCII
                ' characters as question marks, so names, addresses and instruction texts pass
                ' through accent-removal helpers before being written.
                Try

                    ' Each status message is followed by DoEvents so the main form's status bar
                    ' repaints while this long method runs on the UI thread.
                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    Application.DoEvents()

                    ' PESQUISANDO CONVÊNIO
                    Rst_Convenio.ActiveConnection = CnBanco
                    ' A client-side cursor gives an accurate RecordCount, which the emptiness
                    ' checks below depend on. ADO server-side forward-only cursors can report -1.
                    Rst_Convenio.CursorLocation = CursorLocationEnum.adUseClient

                    ' SQL
                    SQL = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO WHERE CD_CONVENIO = " & Cd_Convenio

                    ' Rst_Convenio stays open until the trailer is written, because the loop reads
                    ' convênio defaults from it for every title.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Convenio, SQL)

                    SQL = String.Empty

                    ' With no convênio row, the empty file the StreamWriter just created is closed
                    ' and deleted before returning, so no empty remittance file remains.
                    If Rst_Convenio.RecordCount = 0 Then
                        MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Rst_Convenio.Close()
                        Arquivo_Exporta.Close()
                        File.Delete(clsDialogoPadrao.FileName)
                        My.Forms.frm_Principal.st_Status.Text = "Pronto."
                        Exit Sub
                    Else

                        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                        Application.DoEvents()

                        ' ESCREVENDO NO ARQUIVO
                        Arquivo_Exporta.Write("0")                                                              ' ID REGISTRO HEADER de Lote (0 = Header de arquivo)
                        ' The header pieces sum to 400 characters
                        ' (1+1+7+2+15+5+14+31+3+15+8+8+7+273+4+6), the same width as the trailer.
                        Arquivo_Exporta.Write("1")                                                              ' ID REMESSA (1 = Remessa)
                        Arquivo_Exporta.Write("REMESSA")                                                        ' LITERAL REMESSA
                        Arquivo_Exporta.Write("01")                                                             ' CÓDIGO DO SERVIÇO
                        Arquivo_Exporta.Write("COBRANCA" & Space(7))                                            ' LITERAL SERVIÇO
                        Arquivo_Exporta.Write(Format(CDbl(Rst_Convenio.Fields("NR_CONVENIO").Value), "00000"))  ' CÓDIGO DA COOPERATIVA

                        ' PESQUISANDO EMPRESA
                        Rst.ActiveConnection = CnBanco
                        ' These are the rows staged for the current user. The first row supplies
                        ' the company document for the header, and then every row, including the
                        ' first, becomes a detail record.
                        Rst.CursorLocation = CursorLocationEnum.adUseClient

                        ' SQL
                        SQL = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

                        SQL = String.Empty

                        ' Reused on every title to hold the payer's CPF or CNPJ with its
                        ' punctuation stripped.
                        Dim Cd_Empresa As String = ""

                        If Rst.RecordCount > 0 Then
                            Dim wc As String = ""
                            ' The account's CPF or CNPJ takes precedence over the company's. Dots,
                            ' slashes and dashes are then removed, leaving only the digits that
                            ' were stored.
                            If Not IsDBNull(Rst.Fields("NR_CPFCNPJ_EMPRESA_CONTA_CORRENTE").Value) Then
                                wc = Replace(Rst.Fields("NR_CPFCNPJ_EMPRESA_CONTA_CORRENTE").Value, ".", "")
                            Else
                                wc = Replace(Rst.Fields("NR_CPFCNPJ_EMPRESA").Value, ".", "")
                            End If
                            wc = Replace(wc, "/", "")
                            wc = Replace(wc, "-", "")
                            ' Both branches pad to 14 characters with leading zeros. An 11-digit
                            ' CPF therefore gets three leading zeros, and a 14-digit CNPJ is
                            ' unchanged.
                            If Len(wc) = 14 Then
                                ' CNPJ
                                wc = wc.PadLeft(14, "0")

                            Else
                                ' CPF
                                wc = wc.PadLeft(14, "0")

                            End If

                            Arquivo_Exporta.Write(wc)                                                           ' Número de inscrição (CNPJ ou CPF)
                            Arquivo_Exporta.Write(Space(31))                                                    ' Brancos
                            Arquivo_Exporta.Write("748")                                                        ' Código do Banco na Compe
                            Arquivo_Exporta.Write("SICREDI" & Space(8))                                         ' Nome do Banco por Extenso
                            Arquivo_Exporta.Write(Format(Busca_DataHora_Servidor(1), "yyyyMMdd"))               ' Data de Geração do Arquivo
                            Arquivo_Exporta.Write(Space(8))                                                     ' Brancos
                            ' The file sequence is the stored NR_REMESSA plus one. The stored
                            ' value is only raised after the file is complete, so a run that
                            ' throws while writing leaves the counter where it was.
                            Arquivo_Exporta.Write(Format(CDbl(Rst_Convenio.Fields("NR_REMESSA").Value) + 1, "0000000"))  ' Seqüência N do arquivo no lote/dia
                            Arquivo_Exporta.Write(Space(273))                                                   ' Brancos
                            Arquivo_Exporta.Write("2.00")                                                       ' Número da Versão do Layout do Arquivo
                            Arquivo_Exporta.Write(Format(X_PRIMEIRO_REGISTRO, "000000") & vbNewLine)            ' Seqüência de Registro do Arquivo
                            X_PRIMEIRO_REGISTRO = X_PRIMEIRO_REGISTRO + 1

                            ' Both instruction codes are read once before the loop. The decision
                            ' to emit type 2 instruction records is therefore the same for every
                            ' title in the file.
                            Dim Cd_Instrucao_Primaria_Rst = retornarValorConsulta(Of Integer)($"SELECT CD_PRIMEIRA_INSTRUCAO FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {Cd_Convenio}", 0, False)
                            Dim Cd_Instrucao_Segundaria_Rst = retornarValorConsulta(Of Integer)($"SELECT CD_SEGUNDA_INSTRUCAO FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {Cd_Convenio}", 0, False)

                            ' PROCURANDO TODOS OS TITULOS PARA A REMESSA
                            While Not (Rst.EOF)

                                ' PEGANDO % DE MULTA DA EMPRESA
                                If CDbl(Rst.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                    ' A title value greater than zero overrides the convênio
                                    ' default, and zero falls back to it. The fine chosen here is
                                    ' later written with the pattern ##,#00.00 and commas removed,
                                    ' so under a culture whose decimal separator is a comma, 2
                                    ' becomes 02,00 and then 0200.
                                    Pr_Multa_Boleto_Convenio = Rst.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                Else
                                    Pr_Multa_Boleto_Convenio = Rst_Convenio.Fields("PR_MULTA_BOLETO").Value
                                End If

                                ' PEGANDO % DE JUROS DA EMPRESA
                                If CDbl(Rst.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                    ' Interest follows the same override rule. It is later
                                    ' formatted with #00000000000.00 and its comma removed, so
                                    ' under a comma-decimal culture 1 becomes 0000000000100,
                                    ' thirteen characters.
                                    Pr_Juros_Boleto_Convenio = Rst.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                Else
                                    Pr_Juros_Boleto_Convenio = Rst_Convenio.Fields("PR_JUROS_BOLETO").Value
                                End If

                                ' PEGANDO O NÚMERO DE DIAS PARA PROTESTO
                                If CDbl(Rst.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                    ' The protest days chosen here are written only when the
                                    ' convênio's DS_PROTESTAR is S, and then formatted to two
                                    ' digits.
                                    Nr_Dias_Protesto_Convenio = Rst.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                Else
                                    Nr_Dias_Protesto_Convenio = Rst_Convenio.Fields("NR_DIAS_PROTESTO").Value
                                End If

                                ' PEGANDO O NÚMERO DE DIAS PARA DESCONTO
                                If CDbl(Rst.Fields("NR_DIAS_DESCONTO_BOLETO").Value) > 0 Then
                                    Nr_Dia_Desconto = Rst.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                Else
                                    Nr_Dia_Desconto = Rst_Convenio.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                End If

                                ' Código de cadastro
                                Arquivo_Exporta.Write("1")

                                ' TIPO DE COOCOBRANÇA (A=Com registro, C=Sem registro)
                                If Not IsDBNull(Rst.Fields("NR_TIPO_DOCUMENTO").Value) Then
                                    ' Document type 1, or a null type, writes A, and any other
                                    ' type writes C.
                                    If Rst.Fields("NR_TIPO_DOCUMENTO").Value = 1 Then
                                        Arquivo_Exporta.Write("A")
                                    Else
                                        Arquivo_Exporta.Write("C")

                                    End If
                                Else
                                    Arquivo_Exporta.Write("A")

                                End If

                                ' Código da carteira A - >Simples | G- Caucionada | S -
                                Arquivo_Exporta.Write("A")

                                ' IDENTIFICAÇÃO O BLOQUETO É EMITIDO NO BANCO? ( A = EMITIDO PELO BANCO E B = EMITIDO PELA EMPRESA )

                                If Rst.Fields("X_BANCO_EMITE_BOLETO").Value = True Then
                                    ' When X_BANCO_EMITE_BOLETO is True this position gets B. The
                                    ' same flag also decides the protest indicator and whether the
                                    ' parcel numbers are written further on.
                                    Arquivo_Exporta.Write("B")
                                Else
                                    Arquivo_Exporta.Write("A")
                                End If

                                ' Brancos
                                Arquivo_Exporta.Write(Space(12))
                                ' Identificação da ocorrência
                                Arquivo_Exporta.Write("A")
                                ' TIPO DE COBRANÇA: ( B = BB / A = ALTERAÇÃO DE VENCIMENTO )
                                Arquivo_Exporta.Write("B")
                                ' B -> Sem Rateio de Crédito 0 -> Não Recebe Oferta de Desconto
                                Arquivo_Exporta.Write("B")
                                ' Brancos
                                Arquivo_Exporta.Write(Space(28))

                                ' ======================================================================================
                                '               PROCURANDO TODOS OS TITULOS PARA A REMESSA
                                ' ======================================================================================

                                ' CALCULANDO O NOSSO NÚMERO

                                ' BUSCANDO TABELAS PARA FUNÇÕES
                                Dim Conexao As New jalneMex.Conexao

                                ' A new Conexao is filled from the main form and the global
                                ' connection state on every title. The Boleto built from it is
                                ' used here only for the CN_DV call.
                                With Conexao
                                    ' VARIAVEIS PUBLICA DO ARQUIVO DE REMESSA
                                    .Ds_Usuario = My.Forms.frm_Principal.st_Usuario.Text
                                    .Ds_Periodo = My.Forms.frm_Principal.st_Periodo.Text
                                    .Ds_UF = My.Forms.frm_Principal.st_UF.Text
                                    .st_Status_Principal = My.Forms.frm_Principal.st_Status
                                    .Tag_Exportacao = ""
                                    .frm_Pai_Principal = My.Forms.frm_Principal

                                    ' VARIAVEIS PUBLICA DO SISTEMA PRINCIPAL
                                    .CnBanco_Principal = CnBanco
                                    .CnBanco_Log_Principal = CnBanco_Log
                                    .X_Database_Log_Principal = X_Database_Log
                                    .Codigo_Empresa_Principal = Codigo_Empresa
                                    .Codigo_Filial_Principal = Codigo_Filial
                                    .Codigo_Usuario_Principal = Codigo_Usuario
                                    .ErrorProvider_Principal = My.Forms.frm_Principal.ErrorProvider
                                    .img_Menus_Principal = My.Forms.frm_Principal.img_Menus
                                    .sta_Menu_Principal = My.Forms.frm_Principal.sta_Menu
                                    .Loading_Principal = My.Forms.frm_Principal.Loading

                                    ' CONEXÃO DAS TABELAS
                                    .User_DB_Principal = User_DB
                                    .Senha_DB_Principal = Senha_DB
                                    .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
                                    .Ds_Server_Name_Principal = Ds_ServerName_Relatorio
                                    .frm_Chamou_Principal = frm_Chamou
                                End With

                                Dim Boleto As New jalneMex.Boleto(Conexao)

                                ' NR_BYTE_NOSSO_NUMERO is used when it is numeric, and otherwise
                                ' the byte defaults to 2.
                                Dim CS_BYTE_NOSSO_NUMERO = If(IsNumeric(Rst.Fields("NR_BYTE_NOSSO_NUMERO").Value), Rst.Fields("NR_BYTE_NOSSO_NUMERO").Value, "2")

                                ' NOSSO NÚMERO
                                Nr_Nosso_Numero = Format(CDate(Rst.Fields("DT_EMISSAO").Value), "yy") & CS_BYTE_NOSSO_NUMERO & Format(CDbl(Rst.Fields("NR_NOSSO_NUMERO").Value), "00000")

                                ' CALCULO NÚMERO CONTA + NOSSO NUMERO + O BOLETO MÓDULO 11
                                Dim CS_CONTA_NOSSO_NUMERO_CALCULO As String = Format(CDbl(Rst_Convenio.Fields("NR_AGENCIA").Value), "0000") & Format(CDbl(Rst_Convenio.Fields("NR_POSTO").Value), "00") & Format(CDbl(Rst_Convenio.Fields("NR_CONVENIO").Value), "00000") & Format(Rst.Fields("DT_EMISSAO").Value, "yy") & CS_BYTE_NOSSO_NUMERO & Format(CDbl(Mid$(Nr_Nosso_Numero, 4, 5)), "00000")
                                ' When the byte is one digit, CN_DV receives 19 characters: agency
                                ' (4), posto (2), NR_CONVENIO (5), emission year (2), byte (1) and
                                ' the five digits at positions 4 to 8 of Nr_Nosso_Numero. Its
                                ' result is appended directly after the nosso número in both the
                                ' detail record and the instruction record.
                                Dim Nr_Nosso_Numero_Digito = Boleto.CN_DV(CS_CONTA_NOSSO_NUMERO_CALCULO, "748", False, 9)

                                ' The nosso número is the two-digit emission year, then the byte,
                                ' then NR_NOSSO_NUMERO as five digits. For example, byte 2 and
                                ' number 45 give yy200045, followed by the value CN_DV returned.
                                Arquivo_Exporta.Write(Nr_Nosso_Numero & Nr_Nosso_Numero_Digito)

                                ' Brancos
                                Arquivo_Exporta.Write(Space(6))

                                ' DATA LIMITE
                                Arquivo_Exporta.Write(Format(Busca_DataHora_Servidor(1), "yyyyMMdd"))

                                ' Brancos
                                Arquivo_Exporta.Write(" ")

                                'TIPO DE POSTAGEM?
                                If Rst.Fields("X_POSTAR_TITULO").Value = True Then
                                    Arquivo_Exporta.Write("S")
                                Else
                                    Arquivo_Exporta.Write("N")
                                End If

                                ' Regra de devolução
                                Arquivo_Exporta.Write(Space(1))

                                ' ENVIAR TITULO PARA PROTESTO?
                                If Rst.Fields("X_BANCO_EMITE_BOLETO").Value = True Then
                                    ' When the flag is True, the parcel number and the parcel
                                    ' count follow as two digits each, converted through
                                    ' Convert.ToUInt32, so a negative or non-numeric value throws
                                    ' into the Catch. When it is False, four spaces take their
                                    ' place.
                                    Arquivo_Exporta.Write("A")
                                Else
                                    Arquivo_Exporta.Write("B")
                                End If

                                ' NÚMERO DE PARCELAS
                                If Rst.Fields("X_BANCO_EMITE_BOLETO").Value = True Then
                                    ' PARCELA
                                    Arquivo_Exporta.Write(Format(Convert.ToUInt32(Rst.Fields("NR_PARCELA").Value), "00"))
                                    ' QUANTIDADE DE PARCELAS
                                    Arquivo_Exporta.Write(Format(Convert.ToUInt32(Rst.Fields("NR_PARCELAS").Value), "00"))
                                Else
                                    ' PARCELA
                                    Arquivo_Exporta.Write(Space(2))
                                    ' QUANTIDADE DE PARCELAS
                                    Arquivo_Exporta.Write(Space(2))
                                End If

                                ' Brancos
                                Arquivo_Exporta.Write(Space(4))
                                ' Valor do custo de emissão do boleto de responsabilidade da Cliente Emitente (Não utilizado)
                                Arquivo_Exporta.Write("0000000000")


                                ' VALOR DA MULTA
                                Arquivo_Exporta.Write(Replace(Format(CDbl(Pr_Multa_Boleto_Convenio), "##,#00.00"), ",", ""))

                                ' Brancos
                                Arquivo_Exporta.Write(Space(12))

                                'Instrução de Baixa/Devolução
                                If Rst.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                    ' The write-off command takes precedence over the
                                    ' due-date-change command. Each code is left-padded to two
                                    ' characters, so 2 becomes 02, and when neither flag is 1, 01
                                    ' is written.
                                    Arquivo_Exporta.Write(Rst.Fields("CD_COMANDO_BAIXA").Value.ToString.PadLeft(2, "0"))
                                ElseIf Rst.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" Then
                                    Arquivo_Exporta.Write(Rst.Fields("CD_COMANDO_ALTERACAO_VENCIMENTO").Value.ToString.PadLeft(2, "0"))
                                Else
                                    Arquivo_Exporta.Write("01")
                                End If

                                ' NÚMERO DO DOCUMENTO
                                If Len(CStr(Rst.Fields("NR_DOCUMENTO").Value)) > 8 Then
                                    ' Document numbers longer than 8 characters fill all ten
                                    ' digits. Shorter ones take 8 digits plus a two-digit parcel,
                                    ' so document 1234 with parcel 3 becomes 0000123403. The
                                    ' instruction record repeats the same rule.
                                    Arquivo_Exporta.Write(Format(CDbl(Rst.Fields("NR_DOCUMENTO").Value), "0000000000"))
                                Else
                                    'Parcela do documento completa. Tamanho de 10 dígitos ( 8 do número do documento + 2 da parcela do documento )
                                    Dim CS_COMP_PARCELA As String
                                    ' A parcel below 10 gets a leading zero, so the suffix is two
                                    ' characters for parcels 0 to 99.
                                    CS_COMP_PARCELA = If(Rst.Fields("NR_PARCELA").Value < 10, "0" & Rst.Fields("NR_PARCELA").Value.ToString, Rst.Fields("NR_PARCELA").Value.ToString)
                                    Arquivo_Exporta.Write(Format(CDbl(Rst.Fields("NR_DOCUMENTO").Value), "00000000") & CS_COMP_PARCELA)
                                End If

                                ' DATA DE VENCIMENTO
                                Arquivo_Exporta.Write(Format(CDate(Rst.Fields("DT_VENCIMENTO").Value), "ddMMyy"))
                                ' VALOR DO TITULO
                                Arquivo_Exporta.Write(Format(Int(If(Rst.Fields("VL_SALDO").Value = 0, Rst.Fields("VL_PARCELA").Value, Rst.Fields("VL_SALDO").Value) * 100), "0000000000000"))

                                ' Codigo do banco
                                Arquivo_Exporta.Write(Space(9))

                                ' ESPECIE
                                If Not IsDBNull(Rst_Convenio.Fields("DS_ESPECIAL").Value) Then
                                    ' Only the first character of the species text is written.
                                    ' DS_ESPECIAL is tried first, then DS_ABREVIATURA, and A is
                                    ' used when both are null.
                                    Arquivo_Exporta.Write(Mid$(Rst_Convenio.Fields("DS_ESPECIAL").Value, 1, 1))
                                ElseIf Not IsDBNull(Rst_Convenio.Fields("DS_ABREVIATURA").Value) Then
                                    Arquivo_Exporta.Write(Mid$(Rst_Convenio.Fields("DS_ABREVIATURA").Value, 1, 1))
                                Else
                                    Arquivo_Exporta.Write("A")
                                End If

                                ' TIPO DE ACEIT
                                If Rst_Convenio.Fields("DS_ACEITE").Value = "A" Then
                                    ' Acceptance is written as S only when DS_ACEITE equals A, and
                                    ' as N for any other value.
                                    Arquivo_Exporta.Write("S")
                                Else
                                    Arquivo_Exporta.Write("N")
                                End If

                                ' DATA DE EMISSÃO
                                Arquivo_Exporta.Write(Format(CDate(Rst.Fields("DT_EMISSAO").Value), "ddMMyy"))

                                ' VERIFICA SE A CONTA POSSUI PROTESTO
                                If (Rst_Convenio.Fields("DS_PROTESTAR").Value = "S") Then

                                    ' CODIGO DE INSTRUÇÃO
                                    Arquivo_Exporta.Write("06")

                                    ' NÚMERO DE DIAS PARA PROTESTAR
                                    Arquivo_Exporta.Write(Format(CDbl(Nr_Dias_Protesto_Convenio), "00"))

                                Else

                                    ' Codigo Instrução
                                    Arquivo_Exporta.Write("00")

                                    ' Brancos
                                    Arquivo_Exporta.Write("00")

                                End If

                                ' VALOR DE JUROS
                                Arquivo_Exporta.Write(Replace(Format(CDbl(Pr_Juros_Boleto_Convenio), "#00000000000.00"), ",", ""))

                                ' CÓDIGO DO DESCONTO DESCONTO
                                Arquivo_Exporta.Write(Format(CDate(Rst.Fields("DT_VENCIMENTO").Value), "ddMMyy"))

                                ' ESTA SENDO COBRADO DESCONTO NA NF?
                                Arquivo_Exporta.Write(ObterSomenteNumeros(Format(If(CDbl(Rst.Fields("PR_DESC_BOLETO").Value) = 0, CDbl(Rst_Convenio.Fields("PR_DESC_BOLETO").Value), CDbl(Rst.Fields("PR_DESC_BOLETO").Value)), "Standard")).PadLeft(13, "0"))


                                ' NEGATIVAÇÃO
                                If Not IsDBNull(Rst_Convenio.Fields("X_NEGATIVADO").Value) Then
                                    ' A True X_NEGATIVADO writes 06, then the NR_DIAS_NEGATIVAR
                                    ' days as two digits, then nine zeros, which makes 13
                                    ' characters. False or null writes thirteen zeros, so the
                                    ' field width does not change.
                                    If Rst_Convenio.Fields("X_NEGATIVADO").Value = True Then
                                        Arquivo_Exporta.Write($"06{Format(CDbl(Rst_Convenio.Fields("NR_DIAS_NEGATIVAR").Value.ToString), "00")}000000000")
                                    Else
                                        Arquivo_Exporta.Write("0000000000000")
                                    End If
                                Else
                                    Arquivo_Exporta.Write("0000000000000")
                                End If


                                ' PESSOA FÍSICA
                                Cd_Empresa = Replace(Rst.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                                ' The payer's document is stripped of dots, slashes and dashes
                                ' before its length decides the registration type.
                                Cd_Empresa = Replace(Cd_Empresa, "/", "")
                                Cd_Empresa = Replace(Cd_Empresa, "-", "")

                                ' Brancos
                                Arquivo_Exporta.Write("0000000000000")

                                ' TIPO DE INSCRIÇÃO
                                ' CNPJ
                                If Len(Cd_Empresa) = 14 Then
                                    ' A 14-character document is flagged 2, and any other length
                                    ' 1. The document is then zero-padded to 14 characters, so an
                                    ' 11-digit CPF gets three leading zeros.
                                    Arquivo_Exporta.Write("2")
                                Else
                                    Arquivo_Exporta.Write("1")
                                End If

                                Arquivo_Exporta.Write("0")

                                Dim Ds_Endereco_Pessoa_fisica As String = ""

                                ' NÚMERO DA INSCRIÇÃO
                                Arquivo_Exporta.Write(Cd_Empresa.PadLeft(14, "0"))

                                ' Nome do sacado
                                If Len(Rst.Fields("DS_ENTIDADE").Value) > 40 Then
                                    ' A name over 40 characters is trimmed, has its accents
                                    ' removed and is cut to 40. A shorter name is padded with
                                    ' spaces to 40 before its accents are removed.
                                    Arquivo_Exporta.Write(Mid(RemoveAcentos(Rst.Fields("DS_ENTIDADE").Value.ToString.Trim), 1, 40).PadRight(40))
                                Else
                                    Arquivo_Exporta.Write(RemoveAcentos((Rst.Fields("DS_ENTIDADE").Value & Space(40 - Len(Rst.Fields("DS_ENTIDADE").Value))).ToString))
                                End If

                                ' Endereço
                                If Not IsDBNull(Rst.Fields("DS_ENDERECO_COBRANCA").Value) Then

                                    ' The billing address fields are used whenever
                                    ' DS_ENDERECO_COBRANCA is not null, and otherwise every part
                                    ' comes from the regular address fields. Parts are joined with
                                    ' single spaces, and null parts are skipped.
                                    If Not IsDBNull(Rst.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                        Ds_Endereco_Pessoa_fisica = RemoveAcentos(Rst.Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim)
                                    End If

                                    If Not IsDBNull(Rst.Fields("NR_NUMERO_COBRANCA").Value) Then
                                        Ds_Endereco_Pessoa_fisica = Ds_Endereco_Pessoa_fisica & " " & Rst.Fields("NR_NUMERO_COBRANCA").Value
                                    End If

                                    If Not IsDBNull(Rst.Fields("DS_LETRA_COBRANCA").Value) Then
                                        Ds_Endereco_Pessoa_fisica = Ds_Endereco_Pessoa_fisica & " " & Rst.Fields("DS_LETRA_COBRANCA").Value
                                    End If

                                    If Not IsDBNull(Rst.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                        Ds_Endereco_Pessoa_fisica = Ds_Endereco_Pessoa_fisica & " " & RemoveAcentos(Rst.Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim)
                                    End If

                                    If Not IsDBNull(Rst.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                        Ds_Endereco_Pessoa_fisica = Ds_Endereco_Pessoa_fisica & " " & RemoveAcentos(Rst.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim)
                                    End If

                                    If Not IsDBNull(Rst.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                        RemoveAcentos(Rst.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim)
                                    End If

                                    ' ENDEREÇO NORMAL
                                Else
                                    If Not IsDBNull(Rst.Fields("DS_ENDERECO").Value) Then
                                        Ds_Endereco_Pessoa_fisica = RemoveAcentos(Rst.Fields("DS_ENDERECO").Value.ToString.Trim)
                                    End If

                                    If Not IsDBNull(Rst.Fields("NR_NUMERO").Value) Then
                                        Ds_Endereco_Pessoa_fisica = Ds_Endereco_Pessoa_fisica & " " & Rst.Fields("NR_NUMERO").Value
                                    End If

                                    If Not IsDBNull(Rst.Fields("DS_LETRA").Value) Then
                                        Ds_Endereco_Pessoa_fisica = Ds_Endereco_Pessoa_fisica & " " & Rst.Fields("DS_LETRA").Value
                                    End If

                                    If Not IsDBNull(Rst.Fields("DS_COMPLEMENTO").Value) Then
                                        Ds_Endereco_Pessoa_fisica = Ds_Endereco_Pessoa_fisica & " " & RemoveAcentos(Rst.Fields("DS_COMPLEMENTO").Value.ToString.Trim)
                                    End If

                                    If Not IsDBNull(Rst.Fields("DS_BAIRRO").Value) Then
                                        Ds_Endereco_Pessoa_fisica = Ds_Endereco_Pessoa_fisica & " " & RemoveAcentos(Rst.Fields("DS_BAIRRO").Value.ToString.Trim)
                                    End If

                                    If Not IsDBNull(Rst.Fields("DS_BAIRRO").Value) Then
                                        RemoveAcentos(Rst.Fields("DS_BAIRRO").Value.ToString.Trim)
                                    End If

                                End If

                                ' ENDEREÇO 1
                                Ds_Endereco_Pessoa_fisica = Strings.Left(Trim(Ds_Endereco_Pessoa_fisica), 40)
                                ' The joined address is trimmed, cut to 40 characters and
                                ' left-aligned in a 40-character field, so a short address ends in
                                ' trailing spaces.
                                Arquivo_Exporta.Write(String.Format("{0,-40}", Mid$(Ds_Endereco_Pessoa_fisica, 1, 40)))
                                Dim Ds_Endereco_Pessoa_fisica_2 As String = ""

                                ' CEP
                                If Not IsDBNull(Rst.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(Rst.Fields("NR_CEP_COBRANCA").Value) Then
                                    ' The billing CEP is used only when both the billing city and
                                    ' the billing CEP are present, and otherwise the regular CEP
                                    ' is used. Dashes and dots are removed, so 12.345-678 becomes
                                    ' 12345678.
                                    Ds_Endereco_Pessoa_fisica_2 = Replace(Trim(Rst.Fields("NR_CEP_COBRANCA").Value), "-", "")
                                    Ds_Endereco_Pessoa_fisica_2 = Replace(Ds_Endereco_Pessoa_fisica_2, ".", "")
                                Else
                                    Ds_Endereco_Pessoa_fisica_2 = Replace(Trim(Rst.Fields("NR_CEP").Value), "-", "")
                                    Ds_Endereco_Pessoa_fisica_2 = Replace(Ds_Endereco_Pessoa_fisica_2, ".", "")
                                End If

                                ' Brancos
                                Arquivo_Exporta.Write("00000")

                                ' PRAÇA DO PAGAMENTO
                                If Not IsDBNull(Rst.Fields("DS_PRACA").Value) Then
                                    ' DS_PRACA is written exactly as stored, without padding or
                                    ' trimming. Six zeros are written when it is null.
                                    Arquivo_Exporta.Write(Rst.Fields("DS_PRACA").Value)
                                Else
                                    Arquivo_Exporta.Write("000000")
                                End If

                                ' Brancos
                                Arquivo_Exporta.Write(Space(1))
                                ' CEP
                                Arquivo_Exporta.Write(Ds_Endereco_Pessoa_fisica_2)
                                ' Código do banco corresponsável
                                Arquivo_Exporta.Write("00000")
                                ' Brancos
                                Arquivo_Exporta.Write(Space(14))
                                ' Brancos
                                Arquivo_Exporta.Write(Space(41))
                                'NÚMERO SEQÜENCIAL DO REGISTRO NO ARQUIVO
                                Arquivo_Exporta.Write(Format(X_PRIMEIRO_REGISTRO, "000000") & vbNewLine)
                                ' The detail record takes the next sequence number. An instruction
                                ' record for the same title, if written, gets the number after it.
                                X_PRIMEIRO_REGISTRO = X_PRIMEIRO_REGISTRO + 1

                                ' The instruction codes and texts are read from the convênio
                                ' recordset, so every title in the file carries identical
                                ' instruction text.
                                Cd_Instrucao_Primaria = Rst_Convenio.Fields("CD_PRIMEIRA_INSTRUCAO").Value.ToString
                                Nm_Instrucao_Primaria = Rst_Convenio.Fields("DS_PRIMEIRA_INSTRUCAO").Value.ToString
                                Cd_Instrucao_Segundaria = Rst_Convenio.Fields("CD_SEGUNDA_INSTRUCAO").Value.ToString
                                Nm_Instrucao_Segundaria = Rst_Convenio.Fields("DS_SEGUNDA_INSTRUCAO").Value.ToString

                                ' INSTRUÇÃO PRIMÁRIA
                                If Cd_Instrucao_Primaria_Rst <> 0 OrElse Cd_Instrucao_Segundaria_Rst <> 0 Then
                                    ' A type 2 record follows the detail whenever either
                                    ' instruction code read before the loop is non-zero. Its fixed
                                    ' parts sum to 391 characters, so with an eight-character
                                    ' nosso número and a one-character digit it is 400 wide like
                                    ' the header.
                                    Arquivo_Exporta.Write("2")
                                    Arquivo_Exporta.Write(Space(11))
                                    Arquivo_Exporta.Write(Nr_Nosso_Numero & Nr_Nosso_Numero_Digito)

                                    ' An instruction code of 0 blanks its 80-character slot.
                                    ' Otherwise the text is padded to 80, cut to 80 and passed
                                    ' through RemoveAcentosECaracteresEspeciais.
                                    Arquivo_Exporta.Write(If(Cd_Instrucao_Primaria = "0", "".PadRight(80, " "), jalneMex.Funcoes.RemoveAcentosECaracteresEspeciais(Mid$(Nm_Instrucao_Primaria.PadRight(80, " "), 1, 80))))
                                    Arquivo_Exporta.Write(If(Cd_Instrucao_Segundaria = "0", "".PadRight(80, " "), jalneMex.Funcoes.RemoveAcentosECaracteresEspeciais(Mid$(Nm_Instrucao_Segundaria.PadRight(80, " "), 1, 80))))
                                    ' The third and fourth 80-character message slots are always
                                    ' blank.
                                    Arquivo_Exporta.Write("".PadRight(80, " "))
                                    Arquivo_Exporta.Write("".PadRight(80, " "))

                                    ' The same ten-character document number as the detail record,
                                    ' built by the same length rule, so both records identify the
                                    ' title alike.
                                    If Len(CStr(Rst.Fields("NR_DOCUMENTO").Value)) > 8 Then
                                        Arquivo_Exporta.Write(Format(CDbl(Rst.Fields("NR_DOCUMENTO").Value), "0000000000"))
                                    Else
                                        'Parcela do documento completa. Tamanho de 10 dígitos ( 8 do número do documento + 2 da parcela do documento )
                                        Dim CS_COMP_PARCELA As String
                                        CS_COMP_PARCELA = If(Rst.Fields("NR_PARCELA").Value < 10, "0" & Rst.Fields("NR_PARCELA").Value.ToString, Rst.Fields("NR_PARCELA").Value.ToString)
                                        Arquivo_Exporta.Write(Format(CDbl(Rst.Fields("NR_DOCUMENTO").Value), "00000000") & CS_COMP_PARCELA)
                                    End If

                                    Arquivo_Exporta.Write(Space(43))

                                    'NÚMERO SEQÜENCIAL DO REGISTRO NO ARQUIVO
                                    Arquivo_Exporta.Write(Format(X_PRIMEIRO_REGISTRO, "000000") & vbNewLine)
                                    ' Counted like the other records, so the trailer's sequence
                                    ' includes the instruction records.
                                    X_PRIMEIRO_REGISTRO = X_PRIMEIRO_REGISTRO + 1
                                End If

                                ' Próximo Registro
                                Rst.MoveNext()

                            End While

                            ' FECHA RECORDSET
                            Rst.Close()
                            ' The staged recordset is released here. Only the convênio recordset
                            ' stays open for the trailer.
                            Rst = Nothing

                        End If

                        ' ESCREVENDO TRAILLER DO ARQUIVO
                        Arquivo_Exporta.Write("9")                                                              ' Identificação do registro TRAILER de Arquivo
                        ' Like the header, the trailer sums to 400 characters (1+1+3+5+384+6). Its
                        ' sequence number is the total count of records in the file.
                        Arquivo_Exporta.Write("1")                                                              ' Identificação do arquivo remessa
                        Arquivo_Exporta.Write("748")                                                            ' Código do Banco na Compe
                        Arquivo_Exporta.Write(Format(CDbl(Rst_Convenio.Fields("NR_CONVENIO").Value), "00000"))  ' Código da Conta com o digito
                        Arquivo_Exporta.Write(Space(384))                                                       ' Brancos
                        Arquivo_Exporta.Write(Format(X_PRIMEIRO_REGISTRO, "000000") & vbNewLine)                ' Número Seqüencial do Registro no Arquivo
                        X_PRIMEIRO_REGISTRO = X_PRIMEIRO_REGISTRO + 1

                    End If

                    ' FECHA RECORDSET
                    Rst_Convenio.Close()
                    ' Closing the convênio recordset before the writer ends the reads, leaving
                    ' only file and database updates.
                    Rst_Convenio = Nothing

                    ' ArQUIVO DE REMESSA
                    Arquivo_Exporta.Close()

                    ' The counter update and Atualiza_Titulos_Gerados that follow run only on this
                    ' path, after the file is closed. NR_REMESSA therefore rises by one per
                    ' finished file, matching the plus one written in the header.
                    My.Forms.frm_Principal.st_Status.Text = "Pronto."
                    Application.DoEvents()

                    ' INCREMENTANDO O NÚMERO DA REMESSA PARA O PROXIMO ARQUIVO
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & Cd_Convenio)

                    'Marcando Titulos para ser enviado
                    Atualiza_Titulos_Gerados()

                    ' FINALIZOU ARQUIVO
                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                    My.Forms.frm_Principal.st_Status.Text = "Pronto."

                Catch ex As Exception
                    ' FECHA ARQUIVO DE REMESSA
                    Arquivo_Exporta.Close()
                    ' On any exception the writer and both recordsets are closed, with
                    ' Fechar_Recordset handling the recordsets, and the message goes to
                    ' Trata_Erros. In this path neither the counter nor the titles are updated.
                    Fechar_Recordset(Rst)
                    Fechar_Recordset(Rst_Convenio)
                    Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If
        End If
    End Sub

#End Region

End Class
