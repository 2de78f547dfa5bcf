' Builds a fixed-width CNAB 240 collection remittance file for the convênio typed on the form,
' using the titles staged for the current user. A single method does the whole job in a fixed
' order. It asks for the output path and reads the convênio row, then writes the file header and
' the batch header. For each staged title it writes a P segment, chosen by the title's flags,
' followed by Q and R segments, and it ends with the batch and file trailers. The record sequence
' number and three per-title counters are local and only feed the trailer totals. Only after the
' file is closed does it raise the convênio's NR_REMESSA, which both headers already wrote as the
' next number, and then call Atualiza_Titulos_Gerados.
Imports System.IO
Imports nMivorio.Tools.Utilidades
Imports dalroLor.ConexaoBd
Imports Mivorio.Empresarial.Entities.Financeiro
Imports nMivorio.Tools

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "Geração Arquivo Remessa Banco Brasil"

    ''' <summary>
    ''' Needs txt_Convenio to hold a numeric convênio code and the staging table to hold rows for
    ''' Codigo_Usuario. It shows dialogs, message boxes and status text, so it must run on the UI
    ''' thread.
    ''' </summary>
    Private Sub Gera_Arquivo_BB_240()
        ' Rst_Convenio holds the one convênio row that every header, detail and trailer record
        ' reads. Rst_Titulos walks the staged titles one at a time.
        Dim Rst_Titulos As New ADODB.Recordset
        Dim Rst_Convenio As New ADODB.Recordset
        Dim Rst_Instrucoes As New ADODB.Recordset
        Dim Arquivo As SaveFileDialog = New SaveFileDialog
        ' Lote is the sequence number inside the batch. It starts at 1 and advances once after
        ' each of the P, Q and R positions, so the first title's segments are numbered 1, 2 and 3
        ' and the second title's 4, 5 and 6. cont_documentos, Qtd_Registro and
        ' Qtde_Codigo_Desconto each grow by one per title and are summed in the trailers.
        Dim Lote As Integer = 1
        Dim cont_documentos As Integer = 0
        Dim Qtd_Registro As Integer = 0
        ' qtd_descontos, cod_Juros and cod_protesto hold text read from the current title or from
        ' the convênio. They are declared outside the loop but are reassigned for every title
        ' before they are used.
        Dim qtd_descontos As String = ""
        Dim cod_Juros As String = ""
        Dim cod_multa As String = ""
        Dim cod_protesto As String = ""
        Dim Estrutura_Query As String
        Dim Qtde_Codigo_Desconto As Integer = 0
        ' endereco and arquivoQuatroPS collect the payer's street line and district for segment Q
        ' and are reset for each title. The CEP, city and UF variables are overwritten on every
        ' title.
        Dim arquivoQuatroPS As String = ""
        Dim endereco As String = ""
        Dim cep_Cliente As String = ""
        Dim cidade_Cliente As String = ""
        Dim uf_Cliente As String = ""
        Dim cpf_cnpj_Cliente As String = ""
        Dim Codigo_Convenio As Long
        ' Assigning the text box to a Long converts it implicitly, so non-numeric text throws
        ' here, before the Try, and the handler below never sees it. Because the value is a Long,
        ' only its digits are concatenated into the two queries and the final UPDATE.
        Codigo_Convenio = txt_Convenio.Text

        ' The default Remessas folder under the executable's folder is created up front, so the
        ' dialog can fall back to it when the convênio has no configured remittance path.
        If System.IO.Directory.Exists(My.Application.Info.DirectoryPath + "\Remessas") = False Then
            System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath + "\Remessas")
        End If

        Arquivo.Title = "Arquivo Texto"
        Arquivo.FileName = "remessa.txt"
        Arquivo.Filter = "Texto (*.txt) |*.txt"

        ' DS_CAMINHO_REMESSA of the chosen convênio decides where the save dialog opens. A blank
        ' or whitespace value keeps the default folder.
        Dim Diretorio_Remessa As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, _
                                                              "DS_CAMINHO_REMESSA", "TBL_FINANCEIRO_BOLETOS_CONVENIOS", _
                                                              "CD_CONVENIO = " & Codigo_Convenio, "", "")

        If Trim(Diretorio_Remessa) <> "" Then

            ' A configured folder that does not exist yet is created so the dialog can open inside
            ' it.
            If Not System.IO.Directory.Exists(Diretorio_Remessa) Then
                System.IO.Directory.CreateDirectory(Diretorio_Remessa)
            End If
            Arquivo.InitialDirectory = Diretorio_Remessa
        Else
            Arquivo.InitialDirectory = My.Application.Info.DirectoryPath + "\Remessas"
        End If

        ' Cancelling the dialog ends the method with nothing written and NR_REMESSA left
        ' unchanged.
        If Arquivo.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If Not (Trim(Arquivo.FileName)) = "" Then

                ' The writer is opened outside the Try, so a path that cannot be opened throws
                ' without reaching Trata_Erros. False overwrites any existing file. With ASCII
                ' encoding every character takes exactly one byte and one column, and any
                ' character outside ASCII is written as '?'. Payer names and addresses are
                ' therefore passed through RemoveAcentos first.
                Dim Arq_Saida As StreamWriter = New StreamWriter(Arquivo.FileName, False, System.Text.Encoding.ASCII)
                Try
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                    ' DoEvents lets the status bar repaint while the UI thread is busy writing. It
                    ' also processes any other pending window messages at that point.
                    System.Windows.Forms.Application.DoEvents()

                    With Rst_Convenio
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount return the real row count, which
                        ' the zero checks below rely on. A server-side forward-only cursor can
                        ' report -1 instead.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ' The convênio is read from SRE_FINANCEIRO_BOLETOS_CONVENIO, while the counter
                    ' is raised later in TBL_FINANCEIRO_BOLETOS_CONVENIOS. Both are keyed by the
                    ' same CD_CONVENIO.
                    Estrutura_Query = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_CONVENIO" & _
                                      " WHERE CD_CONVENIO = " & Codigo_Convenio

                    Abrir_Recordset(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Convenio, Estrutura_Query)
                    Estrutura_Query = String.Empty

                    ' Without a convênio row nothing can be written. The writer is closed first
                    ' because the open stream holds the file, and only then is the empty file
                    ' deleted, so no empty remittance is left behind.
                    If Rst_Convenio.RecordCount = 0 Then
                        MsgBox("Nenhum Boleto à Gerar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Rst_Convenio.Close()
                        Arq_Saida.Close()
                        System.IO.File.Delete(Arquivo.FileName)
                        frm_Principal.st_Status.Text = "Pronto."
                        Exit Sub
                    Else

                        frm_Principal.st_Status.Text = "Aguarde... Exportando Cabeçalho."
                        System.Windows.Forms.Application.DoEvents()

                        ' Dots, slashes and dashes are stripped from the branch's CPF/CNPJ so that
                        ' its length tells the type. A 14-digit value is written as a CNPJ (2) and
                        ' any other length as a CPF (1).
                        cpf_cnpj_Cliente = Replace(Rst_Convenio.Fields("NR_CPFCNPJ_FILIAL").Value, ".", "")
                        cpf_cnpj_Cliente = Replace(cpf_cnpj_Cliente, "/", "")
                        cpf_cnpj_Cliente = Replace(cpf_cnpj_Cliente, "-", "")

                        ' File header record. Every field is written back to back with no
                        ' separator, so each value must come out at exactly its width. A single
                        ' wider value shifts every later column of the line.
                        Arq_Saida.Write("001") 'Codigo Banco
                        Arq_Saida.Write("0000") 'Lote de Serviço
                        Arq_Saida.Write("0") 'Registro de Header de Arquivo
                        Arq_Saida.Write(Space(9)) 'Uso CNAB
                        If Len(cpf_cnpj_Cliente) = 14 Then
                            Arq_Saida.Write("2") 'Tipo de Inscrição da Empresa = 2-CNPJ
                        Else
                            Arq_Saida.Write("1") 'Tipo de Inscrição da Empresa = 1-CPF
                        End If
                        ' PadLeft adds zeros but never truncates, so this fills 14 columns only
                        ' when the document has at most 14 digits.
                        Arq_Saida.Write(cpf_cnpj_Cliente.PadLeft(14, "0")) 'Número de Inscrição da Empresa
                        Arq_Saida.Write(Preencher(Rst_Convenio.Fields("NR_CONVENIO").Value, 9, False, False)) 'Convenio
                        Arq_Saida.Write(Format("0014", "")) 'Uso Reservado
                        Arq_Saida.Write(Preencher(CDbl(Rst_Convenio.Fields("NR_CARTEIRA").Value), 2, False, False)) 'Carteira
                        Arq_Saida.Write(Preencher(Rst_Convenio.Fields("NR_VARIACAO").Value, 3, False, False)) 'Variação

                        Arq_Saida.Write(Space(2)) 'Código de Movimento Remessa
                        Arq_Saida.Write(Preencher(Rst_Convenio.Fields("NR_AGENCIA").Value, 5, False, False)) 'Código de Agência (03.1-P)
                        ' The agency and account check digits are written as stored, with no
                        ' padding or cutting, so their stored length decides how many columns they
                        ' take.
                        Arq_Saida.Write(Rst_Convenio.Fields("NR_AGENCIA_DV").Value) 'Dígito Verificador da Agência (03.2-P)
                        Arq_Saida.Write(Preencher(Rst_Convenio.Fields("NR_CONTACORRENTE").Value, 12, False, False)) 'Número da Conta (04.1-P)
                        Arq_Saida.Write(Rst_Convenio.Fields("NR_CONTACORRENTE_DV").Value) 'Dígito Verificador da Conta (04.2-P)
                        Arq_Saida.Write(Space(1)) 'Dígito Verificador da Agência / Conta = Espaco em Branco
                        ' Mid takes at most 30 characters and the {0,-30} format pads with spaces
                        ' on the right, so a non-null company name fills exactly 30 columns.
                        Arq_Saida.Write(String.Format("{0,-30}", Mid(Rst_Convenio.Fields("DS_FILIAL").Value, 1, 30))) 'Nome da Empresa (06.1-P)
                        ' The 30-column bank-name slot takes DS_COOPERATIVA_BANCARIA when it holds
                        ' a value and otherwise falls back to DS_CONVENIO.
                        If Not IsDBNull(Rst_Convenio.Fields("DS_COOPERATIVA_BANCARIA").Value) Then
                            Arq_Saida.Write(String.Format("{0,-30}", Mid(Rst_Convenio.Fields("DS_COOPERATIVA_BANCARIA").Value, 1, 30))) 'Nome do Banco (07.1-P)
                        Else
                            Arq_Saida.Write(String.Format("{0,-30}", Mid(Rst_Convenio.Fields("DS_CONVENIO").Value, 1, 30)))
                        End If
                        Arq_Saida.Write(Space(10)) 'Uso exclusivo FEBRABAN/CNAB
                        Arq_Saida.Write("1") 'Codigo Remessa OU Retorno (08.1-P) 1-Remessa(Cliente->Banco) / 2-Retorno (Banco->Cliente)
                        ' The value Busca_DataHora_Servidor returns for argument 1 is formatted as
                        ' ddMMyyyy, and the value for argument 3 as HHmmss.
                        Arq_Saida.Write(Format(Busca_DataHora_Servidor(1), "ddMMyyyy")) 'Data de Geração do Arquivo (09.1-P)
                        Arq_Saida.Write(Format(Busca_DataHora_Servidor(3), "HHmmss")) 'Hora de Geração do Arquivo (10.1-P)
                        ' The sequence number is the stored NR_REMESSA plus one, padded to 6
                        ' digits, so a stored 41 writes "000042". The stored counter is raised
                        ' only after the whole file is closed, so a run that fails before the
                        ' UPDATE writes the same number again next time.
                        Arq_Saida.Write(Format(CDbl(Rst_Convenio.Fields("NR_REMESSA").Value) + 1, "000000")) 'Número Sequencial do Arquivo (11.1-P)
                        Arq_Saida.Write("083")
                        Arq_Saida.Write("00000")

                        Arq_Saida.Write(Space(20)) 'Uso Reservado Banco
                        Arq_Saida.Write(Space(20)) 'Uso Reservado Banco

                        Arq_Saida.Write(Space(29) & vbNewLine)

                        '=================================================================================================================================

                        Arq_Saida.Write("001") 'Código Banco
                        ' Batch header. It uses lote 0001 and record type 1, and repeats the
                        ' company, convênio, carteira and account fields of the file header in
                        ' this record's own layout.
                        Arq_Saida.Write("0001") 'Lote de Serviço
                        Arq_Saida.Write("1") 'Registro Tipo de Registro Header de Lote
                        Arq_Saida.Write("R") 'Tipo de Operação
                        Arq_Saida.Write("01") 'Tipo de Serviço (Cobrança)
                        Arq_Saida.Write(Space(2)) ' Uso Exclusivo FEBRABAN/CNAB
                        Arq_Saida.Write("042") ' Numero da Versão (03.6-P)

                        Arq_Saida.Write(Space(1)) 'Uso Exclusivo FEBRABAN/CNAB

                        If Len(cpf_cnpj_Cliente) = 14 Then
                            Arq_Saida.Write("2") 'Tipo de Inscrição da Empresa = 2-CNPJ
                        Else
                            Arq_Saida.Write("1") 'Tipo de Inscrição da Empresa = 1-CPF
                        End If

                        Arq_Saida.Write(cpf_cnpj_Cliente.PadLeft(15, "0")) 'Número de Inscrição da Empresa
                        Arq_Saida.Write(Preencher(Rst_Convenio.Fields("NR_CONVENIO").Value, 9, False, False)) 'Convenio
                        Arq_Saida.Write(Format("0014", "")) 'Uso Reservado
                        Arq_Saida.Write(Preencher(CDbl(Rst_Convenio.Fields("NR_CARTEIRA").Value), 2, False, False)) 'Carteira
                        Arq_Saida.Write(Preencher(Rst_Convenio.Fields("NR_VARIACAO").Value, 3, False, False)) 'Variação

                        Arq_Saida.Write(Space(2)) 'Uso Exclusivo FEBRABAN/CNAB

                        ' Unlike the file header, the agency here goes through CDbl and a 00000
                        ' format. This zero-pads a numeric agency to five digits and throws on
                        ' non-numeric text.
                        Arq_Saida.Write(Format(CDbl(Rst_Convenio.Fields("NR_AGENCIA").Value), "00000")) 'Código de Agência  (04.1)
                        Arq_Saida.Write(Rst_Convenio.Fields("NR_AGENCIA_DV").Value) 'Dígito Verificador da Agência  (04.2)
                        Arq_Saida.Write(Preencher(Rst_Convenio.Fields("NR_CONTACORRENTE").Value, 12, False, False)) 'Número da Conta (05.1)
                        Arq_Saida.Write(Rst_Convenio.Fields("NR_CONTACORRENTE_DV").Value) 'Dígito Verificador da Conta (05.2)
                        Arq_Saida.Write(Space(1)) 'Dígito Verificador da Ag/Cta  (06.3)
                        Arq_Saida.Write(String.Format("{0,-30}", Mid(Rst_Convenio.Fields("DS_FILIAL").Value, 1, 30))) 'Nome da Empresa

                        ' Both 40-column message slots are left blank.
                        Arq_Saida.Write(Space(40)) 'Mensagem 1... (11.1)
                        Arq_Saida.Write(Space(40)) 'Mensagem 2... (11.2)
                        ' This is the same NR_REMESSA + 1 as in the file header, written with 8
                        ' digits, so a stored 41 writes "00000042".
                        Arq_Saida.Write(Format(CDbl(Rst_Convenio.Fields("NR_REMESSA").Value) + 1, "00000000")) 'Número da Remessa (11.3)
                        Arq_Saida.Write(Format(Busca_DataHora_Servidor(1), "ddMMyyyy")) 'Data de Geração  (11.4)
                        ' Both the generation date and the credit date are the server value for
                        ' argument 1.
                        Arq_Saida.Write(Format(Busca_DataHora_Servidor(1), "ddMMyyyy")) 'Data do Crédito  (11.5)

                        Arq_Saida.Write(Space(33) & vbNewLine) ' Uso Exclusivo FEBRABAN/CNAB

                        '=================================================================================================================================
                        With Rst_Titulos
                            .ActiveConnection = CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With
                        ' The staged titles are filtered only on CD_USUARIO. Each title's own
                        ' CD_CONVENIO is used later to load the Convenio object for segment R.
                        Estrutura_Query = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_BOLETOS_REMESSA WHERE CD_USUARIO = " & Codigo_Usuario

                        Abrir_Recordset(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Titulos, Estrutura_Query)
                        Estrutura_Query = String.Empty

                        ' Cleared because the same variable is reused for each payer's document in
                        ' segment Q.
                        cpf_cnpj_Cliente = String.Empty

                        ' With no staged titles the loop is skipped and only the two trailers
                        ' follow, with record counts of 2 for the batch and 4 for the file.
                        If Rst_Titulos.RecordCount > 0 Then

                            While Not Rst_Titulos.EOF

                                ' Fine, interest and protest days each prefer the title's
                                ' entity-level value when it is greater than zero and otherwise
                                ' take the convênio default. A zero or negative entity value
                                ' counts as not set. CDbl throws on a DBNull entity field.
                                If CDbl(Rst_Titulos.Fields("PR_MULTA_BOLETO_ENTIDADE").Value) > 0 Then
                                    cod_multa = Rst_Titulos.Fields("PR_MULTA_BOLETO_ENTIDADE").Value
                                Else
                                    cod_multa = Rst_Convenio.Fields("PR_MULTA_BOLETO").Value ' percentual de multa
                                End If
                                cod_multa = Format(CDbl(cod_multa), "Standard")

                                If CDbl(Rst_Titulos.Fields("PR_JUROS_BOLETO_ENTIDADE").Value) > 0 Then
                                    cod_Juros = Rst_Titulos.Fields("PR_JUROS_BOLETO_ENTIDADE").Value
                                Else
                                    cod_Juros = Rst_Convenio.Fields("PR_JUROS_BOLETO").Value
                                End If

                                If CDbl(Rst_Titulos.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value) > 0 Then
                                    cod_protesto = Rst_Titulos.Fields("NR_DIAS_PROTESTO_ENTIDADE").Value
                                Else
                                    cod_protesto = Rst_Convenio.Fields("NR_DIAS_PROTESTO").Value
                                End If

                                ' The status text shows the document number as 8 digits, so 1234
                                ' is shown as 00001234.
                                frm_Principal.st_Status.Text = "Aguarde... Gerando Documento Número " & Format(CDbl(Rst_Titulos.Fields("NR_DOCUMENTO").Value), "00000000") & "."
                                System.Windows.Forms.Application.DoEvents()

                                ' percentual_Desconto and qtd_descontos are taken as a pair from
                                ' the same source. When the entity's discount percentage is above
                                ' zero they hold the entity percentage and days; otherwise they
                                ' hold the account's percentage and days. Both stay as text and
                                ' are converted with CDbl where they are used.
                                Dim percentual_Desconto As String = ""

                                If CDbl(Rst_Titulos.Fields("PR_DESC_BOLETO_ENTIDADE").Value) > 0 Then
                                    percentual_Desconto = Rst_Titulos.Fields("PR_DESC_BOLETO_ENTIDADE").Value
                                    qtd_descontos = Rst_Titulos.Fields("NR_DIAS_DESCONTO_BOLETO_ENTIDADE").Value
                                Else
                                    percentual_Desconto = Rst_Titulos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value
                                    qtd_descontos = Rst_Titulos.Fields("NR_DIAS_DESCONTO_BOLETO").Value
                                End If

                                ' First P branch, for titles flagged for a write-off or a due-date
                                ' change. When a flag holds the Boolean True, CInt gives -1 and
                                ' the product with -1 is 1, so either set flag enters here. The
                                ' branch below takes titles whose two flags add up to zero.
                                ' Segments Q and R follow for every title after both branches.
                                If CInt(Rst_Titulos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value) * -1 > 0 OrElse CInt(Rst_Titulos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value) * -1 > 0 Then

                                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                                    'Registro Detalhe Segmento P                                                                            ' Posição '
                                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                                    Arq_Saida.Write("001") ' Código do Banco na Compensação            '  001 a  003 '
                                    Arq_Saida.Write("0001") ' Número do Lote Remessa                   '  004 a  007 '
                                    Arq_Saida.Write("3") ' Tipo de Registro. Igual a 3                 '  008        '
                                    Arq_Saida.Write(Format(Lote, "00000")) ' Número Sequencial do Registro no Lote '  009 a  013 '
                                    Arq_Saida.Write("P") ' Código do Segmento do Registro Detalhe      '  014        '
                                    Arq_Saida.Write(Space(1)) ' Uso Exclusivo FEBRABAN/CNAB            '  015        '
                                    ' GetCodigoOcorrencia picks the movement code from the
                                    ' write-off flag and the title's NR_CONVENIO. The new-entry
                                    ' branch below writes "01" instead.
                                    Arq_Saida.Write(GetCodigoOcorrencia(CBool(Rst_Titulos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value), Rst_Titulos.Fields("NR_CONVENIO").Value)) ' Código de Movimento Remessa '  016 a  017 '
                                    ' The agency is zero-padded to 5 digits and the account to 12
                                    ' through CDbl, so both must be numeric text.
                                    Arq_Saida.Write(Format(CDbl(Rst_Convenio.Fields("NR_AGENCIA").Value), "00000")) ' Agencia '  018 a  022 '
                                    Arq_Saida.Write(Rst_Convenio.Fields("NR_AGENCIA_DV").Value) ' Dígito Verificador de Agência '  023        '
                                    Arq_Saida.Write(Format(CDbl(Rst_Convenio.Fields("NR_CONTACORRENTE").Value), "000000000000")) ' Número da Conta Corrente '  024 a  035 '
                                    Arq_Saida.Write(Rst_Convenio.Fields("NR_CONTACORRENTE_DV").Value) ' Dígito Verificador da Conta '  036        '
                                    Arq_Saida.Write(Space(1)) ' Dígito Verificador da Agência / Conta = Espaço em Branco '  037        '

                                    ' Nosso número field, 20 columns in every case. When
                                    ' X_GERANOSSONUMERO is set, the value is built from the
                                    ' convênio number, and its digit count picks the layout.
                                    ' Otherwise 20 zeros are written.
                                    If CBool(Rst_Convenio.Fields("X_GERANOSSONUMERO").Value) = True Then
                                        Dim sb As New System.Text.StringBuilder
                                        ' Four-digit convênio: the convênio, then cont_documentos
                                        ' padded to 7, then the agency check digit, right-aligned
                                        ' in 17 columns and followed by 3 spaces. Convênio 1234,
                                        ' counter 5 and digit 7 give "123400000057" after 5
                                        ' leading spaces. cont_documentos starts at 0 and only
                                        ' rises after this segment, so the first title uses 0.
                                        If (Rst_Convenio.Fields("NR_CONVENIO").Value).ToString().Length = 4 Then
                                            sb.Append(Rst_Convenio.Fields("NR_CONVENIO").Value)
                                            sb.Append(cont_documentos.ToString().PadLeft(7, "0"))
                                            sb.Append(Rst_Convenio.Fields("NR_AGENCIA_DV").Value)
                                            Arq_Saida.Write(sb.ToString().PadLeft(17, " "))
                                            Arq_Saida.Write(Space(3))

                                        ElseIf (Rst_Convenio.Fields("NR_CONVENIO").Value).ToString().Length = 6 Then
                                            sb.Append(Rst_Convenio.Fields("NR_CONVENIO").Value)
                                            sb.Append(cont_documentos.ToString().PadLeft(5, "0"))
                                            sb.Append(Rst_Convenio.Fields("NR_AGENCIA_DV").Value)
                                            Arq_Saida.Write(sb.ToString().PadLeft(17, " "))
                                            Arq_Saida.Write(Space(3))

                                        ElseIf (Rst_Convenio.Fields("NR_CONVENIO").Value).ToString().Length = 7 Then
                                            sb.Append(Rst_Convenio.Fields("NR_CONVENIO").Value)
                                            Dim nossoNumero As Object = Rst_Titulos.Fields("NR_NOSSO_NUMERO").Value

                                            sb.Append("".PadLeft(10 - nossoNumero.ToString().Length, "0"))
                                            sb.Append(nossoNumero)
                                            Arq_Saida.Write(sb.ToString().PadLeft(17, " "))
                                            Arq_Saida.Write(Space(3))
                                        Else
                                            sb.Append(Rst_Convenio.Fields("NR_CONVENIO").Value)
                                            sb.Append(cont_documentos.ToString().PadLeft(10, "0"))
                                            Arq_Saida.Write(sb.ToString().PadLeft(17, " ").PadRight(20, " "))
                                        End If

                                    Else
                                        Arq_Saida.Write("00000000000000000000")
                                    End If

                                    ' Modality digit. A stored 2 or 4, as tested by estaContido,
                                    ' is written as is. A stored -1 derives the digit from the
                                    ' carteira: 17 gives 7 and any other carteira gives 1.
                                    ' Carteira 17 with modality 3 writes 3, and every other case
                                    ' writes 1. The implicit conversion into NrCarteira throws if
                                    ' NR_CARTEIRA is not numeric.
                                    Dim NrCarteira As Integer
                                    NrCarteira = Rst_Convenio.Fields("NR_CARTEIRA").Value
                                    If estaContido(Rst_Convenio.Fields("NR_MODALIDADE_COBRANCA").Value, {2, 4}) Then
                                        Arq_Saida.Write(Rst_Convenio.Fields("NR_MODALIDADE_COBRANCA").Value) '7.3.2 8.3 Modalidade
                                    ElseIf Rst_Convenio.Fields("NR_MODALIDADE_COBRANCA").Value = -1 Then
                                        If Rst_Convenio.Fields("NR_CARTEIRA").Value = 11 Then
                                            Arq_Saida.Write(1)
                                        ElseIf Rst_Convenio.Fields("NR_CARTEIRA").Value = 17 Then
                                            Arq_Saida.Write(7)
                                        Else
                                            Arq_Saida.Write(1)
                                        End If
                                    ElseIf ((NrCarteira = 17) And (Rst_Convenio.Fields("NR_MODALIDADE_COBRANCA").Value = 3)) Then
                                        Arq_Saida.Write(Rst_Convenio.Fields("NR_MODALIDADE_COBRANCA").Value)
                                    Else
                                        Arq_Saida.Write(1)
                                    End If
                                    ' Four single spaces follow. In the new-entry branch, the
                                    ' fourth of these positions holds the issuer indicator for
                                    ' carteira 17.
                                    Arq_Saida.Write(Space(1)) ' Modalidade
                                    Arq_Saida.Write(Space(1)) ' Nao usado
                                    Arq_Saida.Write(Space(1)) ' Nao usado
                                    Arq_Saida.Write(Space(1)) ' Uso Exclusivo FEBRABAN/CNAB
                                    Arq_Saida.Write("000000000000000") ' Não há mais comissão de permanência.
                                    'Inclusao do xCase para nao gerar dt de vencim. para Alt. Vencim.
                                    If Rst_Titulos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso Rst_Titulos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                        Arq_Saida.Write(Format(CDate(Rst_Titulos.Fields("DT_VENCIMENTO").Value), "ddMMyyyy"))
                                    Else
                                        Arq_Saida.Write("00000000") ' Não há mais comissão de permanência.
                                    End If

                                    ' Title value in cents, truncated by Int. A due-date change
                                    ' alone writes zero, a write-off writes the parcel value, and
                                    ' anything else writes the open balance. A value of 123.456
                                    ' becomes 12345 and is written as "000000000012345".
                                    If Rst_Titulos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value = "1" AndAlso Rst_Titulos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "0" Then
                                        Arq_Saida.Write("000000000000000")
                                    ElseIf Rst_Titulos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value = "1" Then
                                        Arq_Saida.Write(Format(Int(Rst_Titulos.Fields("VL_PARCELA").Value * 100), "000000000000000")) 'Valor Titulo ** NAO DA PRA EXPORTAR NO ARQ OCOR.
                                    Else
                                        Arq_Saida.Write(Format(Int(Rst_Titulos.Fields("VL_SALDO").Value * 100), "000000000000000")) 'Valor Titulo ** NAO DA PRA EXPORTAR NO ARQ OCOR.
                                    End If

                                    ' The fields up to the interest value are constant zeros or
                                    ' blanks in this branch. The new-entry branch fills the
                                    ' emission date and interest from the title.
                                    Arq_Saida.Write("00000") ' qtd. Moeda
                                    Arq_Saida.Write(Space(1)) ' uso exclusivo FEBRABAN/CNAB
                                    Arq_Saida.Write("00") 'Outra moeda
                                    Arq_Saida.Write(Space(1)) ' uso exclusivo FEBRABAN/CNAB
                                    Arq_Saida.Write("00000000") 'Data de Emissao da Cobrança
                                    Arq_Saida.Write("0") ' Sem extensão
                                    Arq_Saida.Write("00000000") 'Data de Juros
                                    Arq_Saida.Write("000000000000000") 'Valor de Juros de 1 dia

                                    ' valor_Desconto keeps the fractional product. It is only
                                    ' compared with zero to choose the discount code. Parcel 8.00
                                    ' at 5% gives 0.40, so a discount code is written.
                                    Dim valor_Desconto As Double = 0
                                    ' This discount value is calculated from VL_PARCELA, while the
                                    ' amount written further on uses VL_SALDO.
                                    If Rst_Titulos.Fields("PR_DESC_BOLETO_ENTIDADE").Value > 0 Then
                                        valor_Desconto = Rst_Titulos.Fields("VL_PARCELA").Value * (Rst_Titulos.Fields("PR_DESC_BOLETO_ENTIDADE").Value / 100) ' VALOR
                                    Else
                                        If Rst_Titulos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value > 0 Then
                                            valor_Desconto = Rst_Titulos.Fields("VL_PARCELA").Value * (Rst_Titulos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value / 100) ' VALOR
                                        End If
                                    End If

                                    ' Discount code: a zero value writes "0". Otherwise it writes
                                    ' "1" when the discount days are above zero and "3" when they
                                    ' are not. And evaluates both sides, so CDbl(qtd_descontos)
                                    ' runs even when the value test alone would decide the result.
                                    If valor_Desconto = 0 Then
                                        Arq_Saida.Write("0") 'Demais descontos por ano
                                    Else
                                        Arq_Saida.Write(If(valor_Desconto > 0 And CDbl(qtd_descontos) > 0, "1", "3")) 'Demais descontos por ano
                                    End If

                                    ' The discount limit date is the due date moved back by the
                                    ' discount days, so 5 days writes the date five days before
                                    ' the due date. It is written only when the days are above
                                    ' zero and the percentage text is not "0,00". That test
                                    ' compares text, so it depends on how the percentage field
                                    ' turned into a string.
                                    If CDbl(qtd_descontos) > 0 AndAlso percentual_Desconto <> "0,00" Then
                                        Arq_Saida.Write(CDate(Rst_Titulos.Fields("DT_VENCIMENTO").Value).AddDays(CDbl(qtd_descontos) * -1).ToString("ddMMyyyy"))
                                    Else
                                        Arq_Saida.Write("00000000")
                                    End If

                                    '============================================================================================================
                                    'Utilizando o VL_SALDO ao ínves do da parcela

                                    If Not percentual_Desconto = "" Then
                                        ' The discount amount is VL_SALDO times the percentage,
                                        ' rounded by Format to a whole number, which equals the
                                        ' discount in cents. A balance of 200.00 at 5 gives 1000,
                                        ' i.e. 10.00, written as "000000000001000". An empty
                                        ' percentage is skipped because CDbl("") would throw.
                                        Arq_Saida.Write(Format(Rst_Titulos.Fields("VL_SALDO").Value * CDbl(percentual_Desconto), "000000000000000"))
                                    Else
                                        Arq_Saida.Write("000000000000000")
                                    End If
                                    '============================================================================================================

                                    Arq_Saida.Write("000000000000000") 'Valor IOF
                                    Arq_Saida.Write("000000000000000") 'Valor Abatimento
                                    ' In this branch the company's title number is a fixed
                                    ' 25-column placeholder: two spaces, twelve zeros and eleven
                                    ' spaces.
                                    Arq_Saida.Write("  000000000000" & Space(11)) 'Numero do Título da Empresa
                                    ' DS_PROTESTAR "S" writes code 1 and the protest days as two
                                    ' digits, so cod_protesto 5 gives "05" and a value of 100 or
                                    ' more widens the field. Any other value writes code 3 and
                                    ' "00".
                                    If CBool(Rst_Convenio.Fields("DS_PROTESTAR").Value = "S") Then
                                        Arq_Saida.Write("1") 'Código para Protesto
                                        Arq_Saida.Write(Format(CDbl(cod_protesto), "00")) ' Número de dias Para Protesto
                                    Else
                                        Arq_Saida.Write("3") 'Código para Protesto
                                        Arq_Saida.Write("00") 'Número de dias Para Protesto
                                    End If
                                    Arq_Saida.Write("0") 'Uso Exclusivo Febraban
                                    Arq_Saida.Write("000") 'Código da Moeda

                                    Arq_Saida.Write("00") 'Códido da Inscrição(04.2-PB)
                                    Arq_Saida.Write("0000000000") 'Número de Inscrição(04.3-PB)
                                    ' One space and the line break close this P segment.
                                    Arq_Saida.Write(Space(1) & vbNewLine) ' Uso Exclusivo FEBRABAN/CNAB(05.1-PB)
                                End If

                                ' Second P branch, for titles whose two flags converted by CInt
                                ' add up to zero, as when both are False. It registers the title
                                ' as a new entry with the fixed movement code "01".
                                If CInt(Rst_Titulos.Fields("X_GERAR_OCORRENCIA_BAIXA").Value) + CInt(Rst_Titulos.Fields("X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO").Value) = 0 Then
                                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                                    '' Reg. Detalhe Segmento P
                                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                                    Arq_Saida.Write("001") ' Código do Banco na Compensação            '  001 a  003 '
                                    Arq_Saida.Write("0001") ' Número do Lote Remessa                   '  004 a  007 '
                                    Arq_Saida.Write("3") ' Tipo de Registro. Igual a 3                 '  008        '
                                    Arq_Saida.Write(Format(Lote, "00000")) ' Número Sequencial do Registro no Lote '  009 a  013 '
                                    Arq_Saida.Write("P") ' Código do Segmento do Registro Detalhe      '  014        '
                                    Arq_Saida.Write(Space(1)) ' Uso Exclusivo FEBRABAN/CNAB            '  015        '
                                    ' Fixar aqui a Entrada de Novo Título - Cliente Emite e Visualiza o Boleto CEVB
                                    Arq_Saida.Write("01") ' Código de Movimento Remessa                '  016 a  017 '
                                    Arq_Saida.Write(Format(CDbl(Rst_Convenio.Fields("NR_AGENCIA").Value), "00000")) ' Agencia '  018 a  022 '
                                    Arq_Saida.Write(Rst_Convenio.Fields("NR_AGENCIA_DV").Value) ' Dígito Verificador de Agência '  023        '
                                    Arq_Saida.Write(Format(CDbl(Rst_Convenio.Fields("NR_CONTACORRENTE").Value), "000000000000")) ' Número da Conta Corrente '  024 a  035 '
                                    Arq_Saida.Write(Rst_Convenio.Fields("NR_CONTACORRENTE_DV").Value) ' Dígito Verificador da Conta '  036        '
                                    Arq_Saida.Write(Space(1)) ' Dígito Verificador da Agência / Conta = Espaço em Branco '  037        '
                                    ' The same 20-column nosso número rules apply as in the first
                                    ' branch: the convênio number's length decides whether
                                    ' cont_documentos or NR_NOSSO_NUMERO is used.
                                    If CBool(Rst_Convenio.Fields("X_GERANOSSONUMERO").Value) = True Then
                                        Dim sb As New System.Text.StringBuilder
                                        If (Rst_Convenio.Fields("NR_CONVENIO").Value).ToString().Length = 4 Then
                                            sb.Append(Rst_Convenio.Fields("NR_CONVENIO").Value)
                                            sb.Append(cont_documentos.ToString().PadLeft(7, "0"))
                                            sb.Append(Rst_Convenio.Fields("NR_AGENCIA_DV").Value)
                                            Arq_Saida.Write(sb.ToString().PadLeft(17, " "))
                                            Arq_Saida.Write(Space(3))

                                        ElseIf (Rst_Convenio.Fields("NR_CONVENIO").Value).ToString().Length = 6 Then
                                            sb.Append(Rst_Convenio.Fields("NR_CONVENIO").Value)
                                            sb.Append(cont_documentos.ToString().PadLeft(5, "0"))
                                            sb.Append(Rst_Convenio.Fields("NR_AGENCIA_DV").Value)
                                            Arq_Saida.Write(sb.ToString().PadLeft(17, " "))
                                            Arq_Saida.Write(Space(3))

                                        ElseIf (Rst_Convenio.Fields("NR_CONVENIO").Value).ToString().Length = 7 Then
                                            sb.Append(Rst_Convenio.Fields("NR_CONVENIO").Value)
                                            Dim nossoNumero As Object = Rst_Titulos.Fields("NR_NOSSO_NUMERO").Value

                                            sb.Append("".PadLeft(10 - nossoNumero.ToString().Length, "0"))
                                            sb.Append(nossoNumero)
                                            Arq_Saida.Write(sb.ToString().PadLeft(17, " "))
                                            Arq_Saida.Write(Space(3))
                                        Else
                                            sb.Append(Rst_Convenio.Fields("NR_CONVENIO").Value)
                                            sb.Append(cont_documentos.ToString().PadLeft(10, "0"))
                                            Arq_Saida.Write(sb.ToString().PadLeft(17, " ").PadRight(20, " "))
                                        End If
                                    Else
                                        Arq_Saida.Write("00000000000000000000")
                                    End If
                                    Dim NrCarteira As Integer
                                    NrCarteira = Rst_Convenio.Fields("NR_CARTEIRA").Value
                                    ' Same modality selection as in the first branch.
                                    If estaContido(Rst_Convenio.Fields("NR_MODALIDADE_COBRANCA").Value, {2, 4}) Then
                                        Arq_Saida.Write(Rst_Convenio.Fields("NR_MODALIDADE_COBRANCA").Value) '7.3.2 8.3 Modalidade
                                    ElseIf Rst_Convenio.Fields("NR_MODALIDADE_COBRANCA").Value = -1 Then
                                        If Rst_Convenio.Fields("NR_CARTEIRA").Value = 11 Then
                                            Arq_Saida.Write(1)
                                        ElseIf Rst_Convenio.Fields("NR_CARTEIRA").Value = 17 Then
                                            Arq_Saida.Write(7)
                                        Else
                                            Arq_Saida.Write(1)
                                        End If
                                    ElseIf ((NrCarteira = 17) And (Rst_Convenio.Fields("NR_MODALIDADE_COBRANCA").Value = 3)) Then
                                        Arq_Saida.Write(Rst_Convenio.Fields("NR_MODALIDADE_COBRANCA").Value)
                                    Else
                                        Arq_Saida.Write(1)
                                    End If
                                    Arq_Saida.Write(Space(1)) ' Modalidade
                                    Arq_Saida.Write(Space(1)) ' Nao usado
                                    Arq_Saida.Write(Space(1)) ' Nao usado

                                    ' For carteira 17 this position says who issues the slip: "1"
                                    ' when X_BANCO_EMITE_BOLETO is True and "2" otherwise. Other
                                    ' carteiras leave it blank.
                                    If Rst_Convenio.Fields("NR_CARTEIRA").Value = 17 Then
                                        If Rst_Convenio.Fields("X_BANCO_EMITE_BOLETO").Value = True Then
                                            Arq_Saida.Write("1") ' BANCO EMITE E ENVIA
                                        Else
                                            Arq_Saida.Write("2") ' CLIENTE EMITE E ENVIA
                                        End If
                                    Else
                                        Arq_Saida.Write(Space(1))
                                    End If

                                    ' The document number and the parcel are concatenated and
                                    ' padded on the right to 15 columns, without cutting. Document
                                    ' 1234 with parcel 2 gives "12342" followed by 10 spaces.
                                    Arq_Saida.Write((Rst_Titulos.Fields("NR_DOCUMENTO").Value & Rst_Titulos.Fields("NR_PARCELA").Value).ToString.PadRight(15)) 'Número do Título da Empresa
                                    Arq_Saida.Write(Format(CDate(Rst_Titulos.Fields("DT_VENCIMENTO").Value), "ddMMyyyy")) 'Data de Vencimento
                                    ' The face value is the open balance in truncated cents,
                                    ' unlike the write-off case in the first branch, which uses
                                    ' the parcel value.
                                    Arq_Saida.Write(Format(Int(Rst_Titulos.Fields("VL_SALDO").Value * 100), "000000000000000")) 'Valor do Titulo
                                    Arq_Saida.Write("00000") 'Número Banco
                                    Arq_Saida.Write(Space(1)) ' Uso Exclusivo FEBRABAN/CNAB
                                    ' The species code is zero-padded to two digits. DS_ACEITE is
                                    ' written as stored, so its stored length sets its width.
                                    Arq_Saida.Write(Format(CDbl(Rst_Convenio.Fields("CD_ESPECIE").Value), "00")) ' Codigo Espécie Titulo
                                    Arq_Saida.Write(Rst_Convenio.Fields("DS_ACEITE").Value)
                                    Arq_Saida.Write(Format(Rst_Titulos.Fields("DT_EMISSAO").Value, "ddMMyyyy")) 'Data de Emissao

                                    Arq_Saida.Write("1") ' Instruções (1-> Cobrar Juros, 2-> Protege Juros cfe. manual)
                                    ' Interest starts the day after the due date. Its amount is
                                    ' VL_SALDO times the interest rate, which Format rounds to
                                    ' whole cents. A balance of 150.00 at 1 gives 150, i.e. 1.50,
                                    ' written as "000000000000150".
                                    Arq_Saida.Write(Format(CDate(Rst_Titulos.Fields("DT_VENCIMENTO").Value).AddDays(1), "ddMMyyyy")) 'Data de Juros
                                    Arq_Saida.Write(Format(Rst_Titulos.Fields("VL_SALDO").Value * CDbl(cod_Juros), "000000000000000")) ' Valor de Juros
                                    Dim valor_Desconto As Double = 0
                                    ' Same discount value as in the first branch, from VL_PARCELA
                                    ' and whichever percentage is set.
                                    If Rst_Titulos.Fields("PR_DESC_BOLETO_ENTIDADE").Value > 0 Then
                                        valor_Desconto = Rst_Titulos.Fields("VL_PARCELA").Value * (Rst_Titulos.Fields("PR_DESC_BOLETO_ENTIDADE").Value / 100) ' VALOR
                                    Else
                                        If Rst_Titulos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value > 0 Then
                                            valor_Desconto = Rst_Titulos.Fields("VL_PARCELA").Value * (Rst_Titulos.Fields("PR_DESC_BOLETO_CONTA_CORRENTE").Value / 100) ' VALOR
                                        End If
                                    End If

                                    If valor_Desconto = 0 Then
                                        Arq_Saida.Write("0") 'Demais descontos por ano
                                    Else
                                        ' When ValidarPercentualDiaDescontoBoleto returns True for
                                        ' the title's entity and convênio, code "1" is forced.
                                        ' Otherwise the days rule of the first branch applies.
                                        If ValidarPercentualDiaDescontoBoleto(Rst_Titulos.Fields("CD_ENTIDADE").Value, Rst_Titulos.Fields("NR_CONVENIO").Value) Then
                                            Arq_Saida.Write("1") 'Demais descontos por ano
                                        Else
                                            Arq_Saida.Write(If(valor_Desconto > 0 And CDbl(qtd_descontos) > 0, "1", "3")) 'Demais descontos por ano
                                        End If
                                    End If

                                    ' Unlike the first branch, zero discount days still writes a
                                    ' date here, and that date is the due date itself.
                                    If CDbl(qtd_descontos) >= 0 AndAlso percentual_Desconto <> "0,00" Then
                                        Arq_Saida.Write(CDate(Rst_Titulos.Fields("DT_VENCIMENTO").Value).AddDays(CDbl(qtd_descontos) * -1).ToString("ddMMyyyy"))
                                    Else
                                        Arq_Saida.Write("00000000")
                                    End If
                                    '============================================================================================================
                                    'Utilizando o VL_SALDO ao ínves do da parcela

                                    If Not percentual_Desconto = "" Then
                                        ' Discount amount as in the first branch: the balance
                                        ' times the percentage, rounded to whole cents.
                                        Arq_Saida.Write(Format(Rst_Titulos.Fields("VL_SALDO").Value * CDbl(percentual_Desconto), "000000000000000"))
                                    Else
                                        Arq_Saida.Write("000000000000000")
                                    End If

                                    '============================================================================================================
                                    Arq_Saida.Write("000000000000000") ' Valor IOF
                                    Arq_Saida.Write("000000000000000") ' Valor Abatimento
                                    ' Company title number, 25 columns: "CR", then CD_LANCAMENTO
                                    ' and the parcel each zero-padded to 6, then 11 spaces.
                                    ' CD_LANCAMENTO 4521 with parcel 3 gives "CR004521000003".
                                    Arq_Saida.Write("CR" & Format(CDbl(Rst_Titulos.Fields("CD_LANCAMENTO").Value), "000000") & Format(CDbl(Rst_Titulos.Fields("NR_PARCELA").Value), "000000") & Space(11)) 'Número do Título da Empresa
                                    ' Same protest rule as in the first branch.
                                    If CBool(Rst_Convenio.Fields("DS_PROTESTAR").Value = "S") Then
                                        Arq_Saida.Write("1") 'Código para Protesto
                                        Arq_Saida.Write(Format(CDbl(cod_protesto), "00")) ' Número de dias Para Protesto
                                    Else
                                        Arq_Saida.Write("3") 'Código para Protesto
                                        Arq_Saida.Write("00") 'Número de dias Para Protesto
                                    End If
                                    Arq_Saida.Write("0") 'Uso Exclusivo Febraban
                                    Arq_Saida.Write("000") 'Código da Moeda
                                    Arq_Saida.Write("09") 'Códido da Inscrição(04.2-PB)
                                    Arq_Saida.Write("0000000000") 'Número de Inscrição(04.3-PB)

                                    ' Closes the new-entry P segment.
                                    Arq_Saida.Write(Space(1) & vbNewLine) ' Uso Exclusivo FEBRABAN/CNAB(05.1-PB)
                                End If

                                ' These run after both branches, so Lote and cont_documentos
                                ' advance once per title whichever P branch ran.
                                Lote += 1
                                cont_documentos += 1

                                '''''''''''''''''''''''''''''''
                                '' Reg. Detalhe Segmento Q
                                Arq_Saida.Write("001") ' Código do Banco na Compensação            '  001 a  003 '
                                ' Segment Q carries the payer: document, name, address, CEP, city,
                                ' UF and an optional guarantor. It is written for every title,
                                ' with movement code "01".
                                Arq_Saida.Write("0001") ' Número do Lote Remessa                   '  004 a  007 '
                                Arq_Saida.Write("3") ' Tipo de Registro. Igual a 3                 '  008        '
                                Arq_Saida.Write(Format(Lote, "00000")) ' Número Sequencial do Registro no Lote '  009 a  013 '
                                Arq_Saida.Write("Q") ' Código do Segmento do Registro Detalhe      '  014        '
                                Arq_Saida.Write(Space(1)) ' Uso Exclusivo FEBRABAN/CNAB            '  015        '
                                Arq_Saida.Write("01") ' Código de Movimento Remessa                '  016 a  017 '

                                ' Dots, slashes and dashes are stripped from the payer's document.
                                ' A 14-digit value is written as type 2 and any other length as
                                ' type 1, then the document is zero-padded to 15.
                                cpf_cnpj_Cliente = Replace(Rst_Titulos.Fields("NR_CPFCNPJ_CLIENTE").Value, ".", "")
                                cpf_cnpj_Cliente = Replace(cpf_cnpj_Cliente, "/", "")
                                cpf_cnpj_Cliente = Replace(cpf_cnpj_Cliente, "-", "")

                                If Len(cpf_cnpj_Cliente) = 14 Then
                                    Arq_Saida.Write("2") 'Tipo de Inscrição do Pagador = 2-CNPJ
                                Else
                                    Arq_Saida.Write("1") 'Tipo de Inscrição do Pagador = 1-CPF
                                End If

                                Arq_Saida.Write(cpf_cnpj_Cliente.PadLeft(15, "0")) ' Número de Inscrição do Pagador
                                ' The payer name loses its accents, is cut to 40 characters by Mid
                                ' and is padded on the right to exactly 40 columns.
                                Arq_Saida.Write(String.Format("{0,-40}", Mid(Rst_Titulos.Fields("DS_ENTIDADE").Value.ToString().RemoveAcentos(), 1, 40))) ' Nome do Pagador
                                ' Reset here so that a title without address parts does not
                                ' inherit the previous title's text.
                                endereco = ""
                                arquivoQuatroPS = ""
                                ' Endereco do Cliente ou SAC
                                If Not IsDBNull(Rst_Titulos.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                    ' The billing address is used whenever DS_ENDERECO_COBRANCA is
                                    ' not null; otherwise the main address fields are used. Each
                                    ' non-null part is appended after a single space.
                                    If Not IsDBNull(Rst_Titulos.Fields("DS_ENDERECO_COBRANCA").Value) Then
                                        endereco = MetodosExtensao.RemoveAcentos(Rst_Titulos.Fields("DS_ENDERECO_COBRANCA").Value.ToString.Trim())
                                    End If

                                    If Not IsDBNull(Rst_Titulos.Fields("NR_NUMERO_COBRANCA").Value) Then
                                        endereco = endereco & " " & Rst_Titulos.Fields("NR_NUMERO_COBRANCA").Value
                                    End If

                                    If Not IsDBNull(Rst_Titulos.Fields("DS_LETRA_COBRANCA").Value) Then
                                        endereco = endereco & " " & Rst_Titulos.Fields("DS_LETRA_COBRANCA").Value
                                    End If

                                    If Not IsDBNull(Rst_Titulos.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                                        endereco = endereco & " " & MetodosExtensao.RemoveAcentos(Rst_Titulos.Fields("DS_COMPLEMENTO_COBRANCA").Value.ToString.Trim())
                                    End If

                                    ' The district is appended to the street line and is also kept
                                    ' alone in arquivoQuatroPS, which fills the separate 15-column
                                    ' district field.
                                    If Not IsDBNull(Rst_Titulos.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                        endereco = endereco & " " & MetodosExtensao.RemoveAcentos(Rst_Titulos.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim())
                                    End If

                                    If Not IsDBNull(Rst_Titulos.Fields("DS_BAIRRO_COBRANCA").Value) Then
                                        arquivoQuatroPS = MetodosExtensao.RemoveAcentos(Rst_Titulos.Fields("DS_BAIRRO_COBRANCA").Value.ToString.Trim())
                                    End If
                                Else
                                    'Endereco Principal
                                    If Not IsDBNull(Rst_Titulos.Fields("DS_ENDERECO").Value) Then
                                        endereco = MetodosExtensao.RemoveAcentos(Rst_Titulos.Fields("DS_ENDERECO").Value.ToString.Trim())
                                    End If

                                    If Not IsDBNull(Rst_Titulos.Fields("NR_NUMERO").Value) Then
                                        endereco = endereco & " " & Rst_Titulos.Fields("NR_NUMERO").Value
                                    End If

                                    If Not IsDBNull(Rst_Titulos.Fields("DS_LETRA").Value) Then
                                        endereco = endereco & " " & Rst_Titulos.Fields("DS_LETRA").Value
                                    End If

                                    If Not IsDBNull(Rst_Titulos.Fields("DS_COMPLEMENTO").Value) Then
                                        endereco = endereco & " " & MetodosExtensao.RemoveAcentos(Rst_Titulos.Fields("DS_COMPLEMENTO").Value.ToString.Trim())
                                    End If

                                    If Not IsDBNull(Rst_Titulos.Fields("DS_BAIRRO").Value) Then
                                        endereco = endereco & " " & MetodosExtensao.RemoveAcentos(Rst_Titulos.Fields("DS_BAIRRO").Value.ToString.Trim())
                                    End If

                                    If Not IsDBNull(Rst_Titulos.Fields("DS_BAIRRO").Value) Then
                                        arquivoQuatroPS = MetodosExtensao.RemoveAcentos(Rst_Titulos.Fields("DS_BAIRRO").Value.ToString.Trim())
                                    End If

                                End If

                                ' Mid cuts the street line and the district and String.Format pads
                                ' them with spaces, so they take exactly 40 and 15 columns.
                                Arq_Saida.Write(String.Format("{0,-40}", Mid(endereco, 1, 40))) ' Endereço Título
                                Arq_Saida.Write(String.Format("{0,-15}", Mid(arquivoQuatroPS, 1, 15))) ' Bairro Título

                                ' City, CEP and UF come from the billing fields only when both the
                                ' billing city and the billing CEP are non-null; otherwise all
                                ' three come from the main address. The CEP loses dashes and dots,
                                ' so "12345-678" becomes "12345678", and it is written unpadded,
                                ' as is the UF. The city is trimmed, stripped of accents and cut
                                ' to 15 characters.
                                If Not IsDBNull(Rst_Titulos.Fields("DS_CIDADE_COBRANCA").Value) AndAlso Not IsDBNull(Rst_Titulos.Fields("NR_CEP_COBRANCA").Value) Then
                                    cep_Cliente = Replace(Trim(Rst_Titulos.Fields("NR_CEP_COBRANCA").Value), "-", "")
                                    cep_Cliente = Replace(cep_Cliente, ".", "")
                                    cidade_Cliente = Strings.Left(Trim(Rst_Titulos.Fields("DS_CIDADE_COBRANCA").Value).RemoveAcentos(), 15)
                                    uf_Cliente = Rst_Titulos.Fields("DS_UF_COBRANCA").Value
                                Else
                                    cep_Cliente = Replace(Trim(Rst_Titulos.Fields("NR_CEP").Value), "-", "")
                                    cep_Cliente = Replace(cep_Cliente, ".", "")
                                    cidade_Cliente = Strings.Left(Trim(Rst_Titulos.Fields("DS_CIDADE").Value).RemoveAcentos(), 15)
                                    uf_Cliente = Rst_Titulos.Fields("DS_UF").Value
                                End If

                                Arq_Saida.Write(cep_Cliente) ' CEP Pagador
                                Arq_Saida.Write(String.Format("{0,-15}", Mid(cidade_Cliente, 1, 15))) ' Cidade
                                Arq_Saida.Write(uf_Cliente) ' UF
                                '==============================================================================================
                                ' Verificacao de nome do Avalista
                                '==============================================================================================

                                If IsNumeric(Rst_Titulos.Fields("CD_AVALISTA").Value) Then
                                    ' A guarantor is written only when CD_AVALISTA is numeric. A
                                    ' null or non-numeric code writes type 0, fifteen zeros and
                                    ' forty spaces. The guarantor's document uses the same
                                    ' 14-digit test as the payer's to choose between CNPJ and CPF.
                                    Dim gempresadoc As String

                                    gempresadoc = Replace(Rst_Titulos.Fields("NR_CPFCNPJ_AVALISTA").Value, ".", "")
                                    gempresadoc = Replace(gempresadoc, "/", "")
                                    gempresadoc = Replace(gempresadoc, "-", "")

                                    If Len(gempresadoc) = 14 Then
                                        Arq_Saida.Write("2") 'Tipo de Inscrição - Avalista = 2-CNPJ
                                    Else
                                        Arq_Saida.Write("1") 'Tipo de Inscrição - Avalista = 1-CPF
                                    End If

                                    Arq_Saida.Write(gempresadoc.PadLeft(15, "0")) ' Número de Inscrição do Avalista
                                    Arq_Saida.Write(String.Format("{0,-40}", Mid(Rst_Titulos.Fields("DS_AVALISTA").Value, 1, 40))) ' Nome do Avalista
                                Else
                                    Arq_Saida.Write("0") 'Tipo de Inscrição - Sem Avalista
                                    Arq_Saida.Write("000000000000000") ' Número de Inscrição do Avalista
                                    Arq_Saida.Write(Space(40)) ' Nome do Avalista
                                End If

                                ' The Q segment ends with zeros for the correspondent bank, 20
                                ' spaces for its nosso número and 8 reserved spaces.
                                Arq_Saida.Write("000") 'Código Banco Corresp. na compensação
                                Arq_Saida.Write(Space(20)) 'Nosso Número do Banco
                                Arq_Saida.Write(Space(8)) 'Reservado Uso Futuro
                                Arq_Saida.Write(vbNewLine)

                                ' Qtd_Registro counts Q segments, one per title.
                                Lote += 1
                                Qtd_Registro += 1

                                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                                '' Reg. Detalhe Segmento R
                                Arq_Saida.Write("001") ' Código do Banco na Compensação            '  001 a  003 '
                                ' Segment R carries the second and third discounts and the fine.
                                Arq_Saida.Write("0001") ' Número do Lote Remessa                   '  004 a  007 '
                                Arq_Saida.Write("3") ' Tipo de Registro. Igual a 3                 '  008        '
                                Arq_Saida.Write(Format(Lote, "00000")) ' Número Sequencial do Registro no Lote '  009 a  013 '
                                Arq_Saida.Write("R") ' Código do Segmento do Registro Detalhe      '  014        '
                                Arq_Saida.Write(" ") ' Uso Exclusivo FEBRABAN/CNAB                 '  015        '
                                Arq_Saida.Write("01") ' Código de Movimento Remessa                '  016 a  017 '
                                '===============================================================================================================
                                Arq_Saida.Write(ObterCodigoDescontoSegmentoPBB(Rst_Titulos, qtd_descontos)) ' Código de Desconto 2
                                Arq_Saida.Write(Format(0, "00000000")) ' Data de desconto 2
                                Arq_Saida.Write(Format(0, "000000000000000")) ' VALOR/PERCENTUAL a ser concedido
                                '===============================================================================================================
                                Arq_Saida.Write(ObterCodigoDescontoSegmentoPBB(Rst_Titulos, qtd_descontos)) ' Código de Desconto 3
                                Arq_Saida.Write(Format(0, "00000000")) ' Data de desconto 3
                                Arq_Saida.Write(Format(0, "000000000000000")) ' VALOR/PERCENTUAL a ser concedido
                                '***************************************************************************************************
                                Dim conv As Convenio
                                ' The Convenio object is loaded for every title from the title's
                                ' own CD_CONVENIO through _financeiroRepositorio. It supplies how
                                ' the fine is shown and how many days after the due date the fine
                                ' starts.
                                conv = _financeiroRepositorio.ObterConvenio(Rst_Titulos.Fields("CD_CONVENIO").Value)

                                ' The fine test reads the title's PR_MULTA_BOLETO, not cod_multa.
                                ' Zero writes code "0" and eight zeros in place of the date.
                                ' Otherwise MostrarValorMulta 0 writes code "2" (percentage) and
                                ' any other value writes "1" (fixed value), followed by the due
                                ' date plus NumeroDiasCobrarMultaAposVencimento, so 2 days writes
                                ' the date two days after the due date.
                                If Rst_Titulos.Fields("PR_MULTA_BOLETO").Value = 0 Then
                                    Arq_Saida.Write("0") 'Código da Multa = sem multa
                                    Arq_Saida.Write("0".PadLeft(8, "0"))
                                Else
                                    If conv.MostrarValorMulta = 0 Then
                                        Arq_Saida.Write("2") 'Código da Multa = percentual
                                    Else
                                        Arq_Saida.Write("1") 'Código da Multa = valor fixo
                                    End If
                                    Dim dataMulta As DateTime = Convert.ToDateTime(Rst_Titulos.Fields("DT_VENCIMENTO").Value)
                                    dataMulta = dataMulta.AddDays(conv.NumeroDiasCobrarMultaAposVencimento)
                                    Arq_Saida.Write(dataMulta.ToString("ddMMyyyy")) 'Data da Multa
                                End If

                                ' The 15-column fine value also depends on MostrarValorMulta. A
                                ' value of 0 writes the stored percentage after
                                ' RemoveCaracteresDeNumeros, left-padded with zeros. Any other
                                ' value writes the computed fixed amount, treated the same way.
                                ' This field is written even when the fine is zero.
                                If conv.MostrarValorMulta = 0 Then
                                    Arq_Saida.Write(Rst_Titulos.Fields("PR_MULTA_BOLETO").Value.ToString().RemoveCaracteresDeNumeros().PadLeft(15, "0")) ' Multa cadastro Convenio
                                Else
                                    ' The fixed fine is the parcel value times the percentage,
                                    ' divided by 100, to 2 decimals.
                                    ' Parcel 350.00 at 2 gives 7.00.
                                    Arq_Saida.Write(Math.Round(Decimal.Divide(Decimal.Multiply(Convert.ToDecimal(Rst_Titulos.Fields("VL_PARCELA").Value), Convert.ToDecimal(Rst_Titulos.Fields("PR_MULTA_BOLETO").Value)), 100), 2).ToString().RemoveCaracteresDeNumeros().PadLeft(15, "0"))
                                End If

                                '***************************************************************************************************
                                Arq_Saida.Write(Format(0, "0000000000")) ' Identificador Titulo
                                ' The rest of segment R is constant: blank information lines, a
                                ' zero fine date and currency, and zeroed correspondent-bank
                                ' fields, ending with 9 spaces and the line break.
                                Arq_Saida.Write(Space(40)) ' Informação 1
                                Arq_Saida.Write(Space(40)) ' Informação 2
                                Arq_Saida.Write(Space(20)) ' Uso exclusivo FEBRABAN/CNAB
                                Arq_Saida.Write(Format(0, "00000000")) ' Data da Multa
                                Arq_Saida.Write(Format(0, "000")) ' Código da Moeda
                                '***************************************************************************************************
                                Arq_Saida.Write(Format(0, "00000")) ' Número do Banco (Correspondente)
                                Arq_Saida.Write(Format(0, "0")) ' Uso Exclusivo FEBRABAN/CNAB
                                Arq_Saida.Write(Format(0, "000000000000")) ' Nosso Número correspondente
                                Arq_Saida.Write(Format(0, "0")) ' DV do Nosso Número
                                Arq_Saida.Write(Format(0, "0")) ' Ocorrências do Banco
                                Arq_Saida.Write(Format(0, "0")) ' Código do Erro
                                Arq_Saida.Write(Space(9)) ' Uso Exclusivo FEBRABAN/CNAB
                                Arq_Saida.Write(vbNewLine)

                                ' Qtde_Codigo_Desconto counts R segments, one per title. MoveNext
                                ' then advances to the next staged title.
                                Lote += 1
                                Qtde_Codigo_Desconto += 1

                                Rst_Titulos.MoveNext()
                            End While
                            Rst_Titulos.Close()
                            Rst_Titulos = Nothing

                        End If

                        Rst_Titulos = Nothing
                        '=================================================================================================================================

                        'FIM do lote

                        '=================================================================================================================================

                        'Registro Trailer do Lote
                        Arq_Saida.Write("001") 'Código do Banco na Compensação
                        ' Batch trailer, closing lote 0001. The value totals and the other
                        ' quantity and value pairs are written as zeros.
                        Arq_Saida.Write("0001") 'Número do Lote Remessa
                        Arq_Saida.Write("5") 'Tipo de Registro
                        Arq_Saida.Write(Space(9)) 'Uso Exclusivo FEBRABAN/CNAB
                        ' The three segments per title plus the batch header and this trailer make
                        ' up the count, so 4 titles give 4 + 4 + 4 + 1 + 1 = 14, written as
                        ' "000014".
                        Arq_Saida.Write(Format((cont_documentos + Qtd_Registro + Qtde_Codigo_Desconto + 1 + 1), "000000")) 'Qtde Registros no Lote
                        ' The number of titles in collection is cont_documentos, one per staged
                        ' title.
                        Arq_Saida.Write(Format(cont_documentos, "000000")) 'Qtde Títulos em Cobrança
                        Arq_Saida.Write("00000000000000000") 'Valor Total dos Títulos em Cobrança
                        Arq_Saida.Write("000000")
                        Arq_Saida.Write("00000000000000000")
                        Arq_Saida.Write("000000")
                        Arq_Saida.Write("00000000000000000")
                        Arq_Saida.Write("000000")
                        Arq_Saida.Write("00000000000000000")
                        Arq_Saida.Write(Space(8)) ' Aviso de Lançamento
                        Arq_Saida.Write(Space(117)) ' Uso Exclusivo FEBRABAN/CNAB
                        Arq_Saida.Write(vbNewLine)

                        'Registro Trailer do Arquivo
                        Arq_Saida.Write("001") 'Código do Banco na Compensação
                        ' File trailer for a file with a single batch.
                        Arq_Saida.Write("9999") 'Lote de Serviço
                        Arq_Saida.Write("9") 'Tipo de Registro
                        Arq_Saida.Write(Space(9)) 'Uso Exclusivo FEBRABAN/CNAB
                        Arq_Saida.Write("000001") 'Quantidade de Lotes do Arquivo
                        ' The file record count adds the file header and file trailer to the batch
                        ' count, so 4 titles give 16 and no titles give 4.
                        Arq_Saida.Write(Format((cont_documentos + Qtd_Registro + Qtde_Codigo_Desconto + 1 + 1 + 1 + 1), "000000")) 'Quantidade de Registros do Arquivo
                        Arq_Saida.Write("000000")
                        Arq_Saida.Write(Space(205)) 'Uso Exclusivo FEBRABAN/CNAB
                        Arq_Saida.Write(vbNewLine)
                    End If

                    ' The convênio recordset stays open through the whole loop because every
                    ' detail line reads it. It is closed only after both trailers.
                    Rst_Convenio.Close()
                    Rst_Convenio = Nothing

                    ' The writer is closed before the counter is updated, so the file is complete
                    ' on disk before NR_REMESSA changes.
                    Arq_Saida.Close()

                    frm_Principal.st_Status.Text = "Pronto."
                    System.Windows.Forms.Application.DoEvents()

                    ' Atualiza Numero sequencial Banco
                    CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS SET NR_REMESSA = NR_REMESSA + 1 WHERE CD_CONVENIO = " & Codigo_Convenio)

                    ' Atualiza_Titulos_Gerados runs after NR_REMESSA has been raised by one, so
                    ' the next run writes the following sequence number. A failure in either step
                    ' reaches the Catch with the file already written.
                    Atualiza_Titulos_Gerados()
                    MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

                    frm_Principal.st_Status.Text = "Pronto."
                Catch ex As Exception
                    ' On any failure inside the Try, the writer and both recordsets are closed and
                    ' the message, together with the method name, goes to Trata_Erros. The output
                    ' file keeps whatever was written so far, and NR_REMESSA has changed only if
                    ' the UPDATE had already run.
                    Arq_Saida.Close()
                    Fechar_Recordset(Rst_Titulos)
                    Fechar_Recordset(Rst_Convenio)
                    Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If
        End If

    End Sub

#End Region

End Class
